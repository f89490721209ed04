''' <summary>
''' An MDI child form lists receipt templates returned by the stored procedure
''' usp_GetReceiptTemplates and lets the user create, edit, clone or delete them from a context
''' menu. Load registers the form and disables the main-menu entry that opens it, and FormClosing
''' reverses both. Create and edit reuse the shared designer form when one exists and build it
''' otherwise. Every database step uses the shared command, adapter and connection objects and the
''' shared Exc string, opening and closing the connection itself, and reports any error only after
''' the connection is closed.
''' </summary>
Public Class frmReceipTemplates
    Private Sub frmReceipTemplates_Activated(ByVal sender As Object,ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub
    Private Sub frmReceipTemplates_FormClosing(ByVal sender As Object,ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        ' The key matches the one passed to LoadedForms.Add in Load.
        RemoveForm("fReceipTemplates")
        Deactivating()

        ' Re-enables the menu entry that Load disabled, and clears the shared reference so it no
        ' longer points at the closing form.
        fMain.mnuReceiptTemplates.Enabled = True
        fReceipTemplates = Nothing
    End Sub
    Private Sub frmReceipTemplates_Load(ByVal sender As System.Object,ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Υποδείγματα αποδείξεων είσπραξης"
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fReceipTemplates")

        fMain.mnuReceiptTemplates.Enabled = False

        Init()
        LoadTemplates()
    End Sub
    ''' <summary>
    ''' Column order matters: Delete reads SubItems(1) and SubItems(2) as the title and subcategory
    ''' columns.
    ''' </summary>
    Private Sub Init()
        With lstTemplates
            .View = View.Details
            .GridLines = True
            .MultiSelect = False
            .FullRowSelect = True
            .HideSelection = False
            .Columns.Add("Ομάδα",80,HorizontalAlignment.Left)
            .Columns.Add("Τίτλος",220,HorizontalAlignment.Left)
            .Columns.Add("Υποκατηγορία",220,HorizontalAlignment.Left)
            .Columns.Add("Ενεργό",80,HorizontalAlignment.Left)

        End With
    End Sub
    Public Sub LoadTemplates()
        Dim NewRow As DataRow = Nothing

        ' Reset so the check after the Try block sees only this call's error; CloneTemplate also
        ' relies on this reset.
        Exc = ""
        Try
            lstTemplates.Items.Clear()
            ClearDataset()
            cmdSP.CommandText = "usp_GetReceiptTemplates"
            adGen.SelectCommand = cmdSP

            Conn.Open()
            adGen.Fill(dsGen, "templates")
            For Each NewRow In dsGen.Tables("templates").Rows
                ' Each row becomes a clsReceiptTemplate, which is added straight to the list, so
                ' it serves as the list item that Delete and the menu handlers read back.
                lstTemplates.Items.Add(New clsReceiptTemplate(NewRow))
            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs even when Open or Fill throws; the parameter collection of the shared cmdSP is
            ' emptied for the next caller.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(),Me.Name,Exc,"")
            MsgBox(Exc,MsgBoxStyle.Critical,MSGError)
        End If
    End Sub
    ''' <summary>
    ''' With no designer open, a new one starts in CreateNew state with id 0; otherwise the open
    ''' designer is reset and brought forward.
    ''' </summary>
    Public Sub CreateNew()
        If fReceptDesigner Is Nothing Then
            fReceptDesigner = New frmReceptDesigner(FormStates.CreateNew,0)
            fReceptDesigner.StartPosition = FormStartPosition.CenterScreen
            fReceptDesigner.MdiParent = fMain
            fReceptDesigner.Show()
        Else
            fReceptDesigner.CreateNew()
            fReceptDesigner.Activate()
        End If

    End Sub
    Public Sub Delete()
        Dim Template As clsReceiptTemplate

        ' With nothing selected, the method returns without any message.
        If lstTemplates.SelectedItems.Count = 0 Then Exit Sub

        Template = lstTemplates.SelectedItems(0)
        ' Templates with Used above zero are never deleted.
        If Template.Used > 0 Then
            MsgBox("Η διαγραφή του επιλεγμένου υποδείγματος ακυρώθηκε επειδή χρησιμοποιείται σε κινήσεις.",MsgBoxStyle.Exclamation,MSGActCancel)
            Exit Sub
        End If

        If MsgBox("Πρόκειται να διαγραψετε το επιλεγμένο υπόδειγμα απόδειξης είσπραξης." & vbCrLf & _
            MSGSure,MsgBoxStyle.YesNo,MSGActConfirm) = MsgBoxResult.No Then
            Exit Sub
        End If


        Exc = ""
        Try
            Conn.Open()

            ' Removes the template row, then its fields and member fields by the same id; CInt
            ' ensures only an integer is concatenated into the SQL.
            cmdTXT.CommandText = "DELETE FROM ReceiptTemplates WHERE idTemplate = " & CInt(Template.Tag)
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "DELETE FROM ReceiptFields WHERE idTemplate = " & CInt(Template.Tag)
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "DELETE FROM ReceiptMemberFields WHERE idTemplate = " & CInt(Template.Tag)
            cmdTXT.ExecuteNonQuery()

            ' Logs the id, title and subcategory; for example, Tag 12 with an empty subcategory
            ' gives "12, " plus the title, since Trim drops the trailing space.
            LogUserAction(UserActions.DeleteReceiptTemplate,Template.Tag & ", " & _
                Trim(Template.SubItems(1).Text & " " & Template.SubItems(2).Text),False)
            ' Reached only if all three deletes succeeded, because any exception jumps to Catch.
            lstTemplates.Items.Remove(Template)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(),Me.Name,Exc,"")
            MsgBox(Exc,MsgBoxStyle.Critical,MSGError)
        End If
    End Sub
    Private Sub CloneTemplate()
        Dim Template As clsReceiptTemplate

        If MsgBox("Πρόκειται να δημιουργηθεί αντίγραφο του επιλεγμένου υποδείγματος απόδειξης είσπραξης. " & _
            "Το αντίγραφο θα ανίκει στην ίδια ομάδα με το επιλεγμένο. " & _
            "Κατά κανόνα, δημιουργούμε αντίγραφα, όταν θέλουμε διαφορετικές εκδόσεις ενός υποδείγματος, " & _
            "όπου οι διαφορές είναι μόνο στην υποκατηγορία και στα αρχικά χρηματικά ποσά." & vbCrLf & _
            "Να δημιουργηθεί το αντίγραφο τώρα;", _
            MsgBoxStyle.YesNo,MSGActConfirm) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The size and initial value are placeholders; Value is replaced with the selected
        ' template's Tag below.
        Dim prmTemplate As New VistaDB.Provider.VistaDBParameter("@idTemplate",VistaDB.VistaDBType.Int,4,"1")

        Exc = ""
        Try
            ' Reading the selection inside Try means an empty selection is caught and reported
            ' like a database error.
            Template = lstTemplates.SelectedItems(0)
            prmTemplate.Value = Template.Tag

            cmdSP.CommandText = "usp_CloneReceipTemplate"
            cmdSP.Parameters.Add(prmTemplate)

            Conn.Open()
            cmdSP.ExecuteNonQuery()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            cmdSP.Parameters.Clear()
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(),Me.Name,Exc,"")
            MsgBox(Exc,MsgBoxStyle.Critical,MSGError)
        Else
            ' Reloads the list so the copy appears; LoadTemplates resets Exc, so the success
            ' message shows only when the reload also succeeded.
            LoadTemplates()
            If Exc.Length = 0 Then
                MsgBox("Το αντίγραφο υποδείγματος δημιουργήθηκε με επιτυχία." & _
                    " Προχωρήστε στην επεξεργασία ώστε να αλλάξετε την υποκατηγορία και τα αρχικά χρηματικά ποσά.", _
                    MsgBoxStyle.Information, "Επιτυχία")
            End If
        End If
    End Sub
    Private Sub MNU_Opening(ByVal sender As Object,ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Clone, Delete and Edit need exactly one selected row, and mnuEdit_Click reads
        ' SelectedItems(0) without its own check.
        mnuClone.Enabled = lstTemplates.SelectedItems.Count = 1
        mnuDelete.Enabled = lstTemplates.SelectedItems.Count = 1
        mnuEdit.Enabled = lstTemplates.SelectedItems.Count = 1
    End Sub
    Private Sub mnuNew_Click(ByVal sender As System.Object,ByVal e As System.EventArgs) Handles mnuNew.Click
        CreateNew()
    End Sub
    Private Sub mnuEdit_Click(ByVal sender As System.Object,ByVal e As System.EventArgs) Handles mnuEdit.Click
        ' Same reuse pattern as CreateNew, but in Edit state with the selected template's id, or
        ' LoadTemplate on the already open designer.
        If fReceptDesigner Is Nothing Then
            fReceptDesigner = New frmReceptDesigner(FormStates.Edit,CInt(lstTemplates.SelectedItems(0).Tag))
            fReceptDesigner.StartPosition = FormStartPosition.CenterScreen
            fReceptDesigner.MdiParent = fMain
            fReceptDesigner.Show()
        Else
            fReceptDesigner.LoadTemplate(CInt(lstTemplates.SelectedItems(0).Tag))
            fReceptDesigner.Activate()
        End If
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As System.Object,ByVal e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub
    Private Sub mnuClone_Click(ByVal sender As System.Object,ByVal e As System.EventArgs) Handles mnuClone.Click
        CloneTemplate()
    End Sub
    Private Sub lstTemplates_SelectedIndexChanged(ByVal sender As Object,ByVal e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged
        ' Keeps the main window's delete button in step with a single selection.
        fMain.btnDelete.Enabled = (lstTemplates.SelectedItems.Count = 1)
    End Sub
End Class
