' Edits the rows of tblAPDReasons, each pairing a category name with a reason text, in an MDI
' child of fMain. On load, the category combo is filled with a blank entry of ID 0 plus one entry
' per stored row, and the form is then put into the new-record state. Choosing a category runs
' GetReason, which loads that row's reason and switches mFormState between CreateNew and Edit.
' Save and Delete use mFormState and SelItem, and keep the combo entries in step with the table.
' Every query opens the shared Conn and closes it in Finally, collects any failure message in Exc,
' and logs and shows that message only after the connection is closed.
Imports VistaDB
Imports VistaDB.Provider
Imports VistaDB.Engine
Imports VistaDB.Diagnostic
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Windows.Forms
Imports System.Diagnostics
Public Class frmDefaultReason
    ''' <summary>
    ''' Decides whether Save runs an INSERT or an UPDATE; set by CreateNew, GetReason and Save.
    ''' </summary>
    Dim mFormState As FormStates
    ''' <summary>
    ''' The combo entry being edited. ID 0 marks the blank entry, which has no stored row, so Delete
    ''' ignores it and the duplicate check in Save treats it as new.
    ''' </summary>
    Dim SelItem As cComboItem

    ''' <summary>
    ''' Activated fires on every return to this form, not only the first, so the shared active-form
    ''' state is refreshed each time.
    ''' </summary>
    Private Sub frmDefaultReason_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        Call ButtonStates()

    End Sub

    ''' <summary>
    ''' Reverses the steps taken in Load, so the menu item can open a fresh instance later.
    ''' </summary>
    Private Sub frmDefaultReason_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Επαναφορά της κεντρικής φόρμας
        'Ενεργοποίηση του μενού της κεντρικής φόρμας
        fMain.mnuDefaultReason.Enabled = True
        'Αφαίρεση της φόρμας από την FormCollection
        RemoveForm("fDefaultReason")
        'Τερματισμός της τρέχουσας ενεργής φόρμας
        Deactivating()
        'Αποδέσμευση της φόρμας από την μνήμη
        fDefaultReason = Nothing
    End Sub

    ''' <summary>
    ''' GetCategories must run before CreateNew, because CreateNew selects index 0, which exists
    ''' only once the blank entry has been added.
    ''' </summary>
    Private Sub frmDefaultReason_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Ορισμός της επικεφαλίδας της φόρμας
        Me.Text = "Αιτιολογία απόδειξης δαπανών"
        'Ορισμός της γονικής φόρμας
        Me.MdiParent = fMain
        'Απενεργοποίηση του μενού της γονικής φόρμας
        fMain.mnuDefaultReason.Enabled = False
        'Προσθήκη της φόρμας στην FormCollection
        LoadedForms.Add(Me, "fDefaultReason")
        'Φόρτωση των κατηγοριών                
        Call GetCategories()
        'Δημιουργία νέου πεδίου
        Call CreateNew()
    End Sub

    Sub CreateNew()
        txtReason.Text = ""
        ' If the index actually changes, this raises SelectedIndexChanged and GetReason runs for
        ' the blank entry. The lines below set the new-record state again, which also covers the
        ' case where index 0 was already selected and no event fires.
        cboCategory.SelectedIndex = 0
        SelItem = CType(cboCategory.SelectedItem, cComboItem)
        mFormState = FormStates.CreateNew
        fMain.btnDelete.Enabled = False
        Text = "Αιτιολογία απόδειξης δαπανών (νέα εγγραφή)"
    End Sub

    Private Sub GetCategories()
        Dim dr As DataRow = Nothing
        ' Exc is cleared first so that text left over from an earlier call does not trigger the
        ' error message below.
        Exc = ""
        Try
            cboCategory.Items.Clear()
            ' The blank entry always sits at index 0 with ID 0, ahead of the rows sorted by
            ' Category.
            cboCategory.Items.Add(New cComboItem("", 0))
            Call ClearDataset()
            cmdTXT.CommandText = "SELECT idReason,Category FROM tblAPDReasons ORDER BY Category"
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "categories")
            For Each dr In dsGen.Tables("categories").Rows
                cboCategory.Items.Add(New cComboItem(CStr(dr("Category")), CInt(dr("idReason"))))
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        'Έλεγχος για σφάλματα 
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' The query runs even for the blank entry, but its result is used only when the ID is above 0.
    ''' Any other outcome falls back to the new-record state with Delete disabled.
    ''' </summary>
    Private Sub GetReason()
        Dim dr As DataRow = Nothing
        Dim Reason As String = Nothing
        Exc = ""
        Try
            ' Clearing the text first means a failed query leaves the box empty rather than
            ' showing the previous category's reason.
            txtReason.Text = ""
            SelItem = CType(cboCategory.SelectedItem, cComboItem)
            cmdTXT.CommandText = "SELECT Reason FROM tblAPDReasons WHERE idReason=" & SelItem.ID
            Conn.Open()
            Reason = CStr(cmdTXT.ExecuteScalar)
            If SelItem.ID > 0 Then
                If Reason IsNot Nothing Then
                    txtReason.Text = Reason
                    mFormState = FormStates.Edit
                    fMain.btnDelete.Enabled = True
                    Text = "Αιτιολογία απόδειξης δαπανών (επεξεργασία)"
                Else
                    mFormState = FormStates.CreateNew
                    fMain.btnDelete.Enabled = False
                    Text = "Αιτιολογία απόδειξης δαπανών (νέα εγγραφή)"
                End If
            Else
                mFormState = FormStates.CreateNew
                fMain.btnDelete.Enabled = False
                Text = "Αιτιολογία απόδειξης δαπανών (νέα εγγραφή)"
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        'Έλεγχος για σφάλματα 
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Sub Delete()
        ' ID 0 is the blank entry and has no row to delete.
        If SelItem.ID = 0 Then
            Exit Sub
        End If
        'Ερώτηση επιβεβαίωσης 
        If MsgBox("Προκειται να διαγραφεί η επιλεγμένη αιτιολογία." & vbCrLf & _
            "Είσαστε βάβαιοι;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim rowsAffected As Integer = 0
        Exc = ""
        Try
            cmdTXT.CommandText = "DELETE FROM tblAPDReasons WHERE idReason=" & SelItem.ID
            Conn.Open()
            rowsAffected = cmdTXT.ExecuteNonQuery
            ' The entry leaves the combo only if a row was really removed. For example, deleting
            ' ID 7 drops row 7 and its entry, and CreateNew then returns the combo to the blank
            ' entry.
            If rowsAffected > 0 Then
                cboCategory.Items.Remove(SelItem)
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            CreateNew()
        End If
    End Sub

    Sub Save()
        'Έλεγχος για το αν το πεδίο της κατηγορίας είναι κενό
        If Trim(cboCategory.Text).Length = 0 Then
            MsgBox("Η κατηγορία είναι κενή!", MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If
        'Έλεγχος για το αν το κείμενο της αιτιολογίας είναι κενό
        If Trim(txtReason.Text).Length = 0 Then
            MsgBox("Το κείμενο της αιτιολογίας είναι κενό!", MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If

        'Ελεγχος για το αν υπάρχει ήδη η κατηγορία
        If cboCategory.Items.Count > 1 Then
            For Each Item As cComboItem In cboCategory.Items
                If Item.Text = cboCategory.Text And Item.ID <> SelItem.ID Then
                    MsgBox("Η κατηγορία έχει ήδη καταχωρηθεί!", MsgBoxStyle.Exclamation, MSGActCancel)
                    Exit Sub
                End If
            Next
        End If
        If mFormState = FormStates.CreateNew Then 'Αν είναι νέα εγγραφή
            'Ερώτηση επιβεβαίωσης πριν την καταχώρηση
            If MsgBox("Πρόκειται να καταχωρηθεί μία νέα αιτιολογία " & _
                "για τις νέες αποδείξεις δαπανών." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else 'Αν γίνονται αλλαγές σε υπάρχουσα εγγραφή
            'Ερώτηση επιβεβαίωσης πριν την επεξεργασία
            If MsgBox("Πρόκειται να ενημερωθεί η επιλεγμένη αιτιολογία " & _
                "για τις νέες αποδείξεις δαπανών." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If


        Dim intresult As Integer = 0
        Exc = ""
        Try
            ' Clears any parameters left on the shared command from an earlier use before this
            ' statement adds its own.
            cmdTXT.Parameters.Clear()
            If mFormState = FormStates.CreateNew Then
                'Δήλωση του βασικού SQL insert statement
                cmdTXT.CommandText = "INSERT INTO tblAPDReasons (Category,Reason)" & _
                                    " VALUES (@Category,@Reason)"
            Else
                ' Holds the ID of the row being updated; the combo entry is rebuilt with the same
                ' ID afterwards.
                intresult = SelItem.ID
                'Δήλωση του βασικού SQL update statement
                cmdTXT.CommandText = "UPDATE tblAPDReasons SET Category=@Category" & _
                    ",Reason=@Reason" & _
                    " WHERE idReason=" & CStr(intresult)
            End If
            cmdTXT.Parameters.AddWithValue("@Category", Trim(cboCategory.Text))
            cmdTXT.Parameters.AddWithValue("@Reason", Trim(txtReason.Text))
            Conn.Open()
            cmdTXT.ExecuteNonQuery()
            cmdTXT.Parameters.Clear()
            If mFormState = FormStates.CreateNew Then
                ' The new row's ID is taken as the largest idReason. The entry is appended at the
                ' end, not in sorted order.
                cmdTXT.CommandText = "SELECT MAX(idReason) FROM tblAPDReasons"
                intresult = CType(cmdTXT.ExecuteScalar, Integer)
                SelItem = New cComboItem(Trim(cboCategory.Text), intresult)
                cboCategory.Items.Add(SelItem)
                ' Conn is closed before selecting the new entry, because the selection raises
                ' SelectedIndexChanged, and GetReason then opens Conn itself to read the reason
                ' back.
                Conn.Close()
                cboCategory.SelectedItem = SelItem
                mFormState = FormStates.Edit
                Text = "Αιτιολογία απόδειξης δαπανών (επεξεργασία)"
            Else
                Conn.Close()
                Dim idx As Integer = cboCategory.Items.IndexOf(SelItem)
                ' The entry is replaced at the same index so its position is kept, and SelItem
                ' points to the new object so later IndexOf and Remove calls find it.
                SelItem = New cComboItem(Trim(cboCategory.Text), intresult)
                cboCategory.Items(idx) = SelItem
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs again here in case an exception skipped the earlier clear and close.
            cmdTXT.Parameters.Clear()
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            'Ανανέωση του combo κατηγοριών αποδείξεων
            If fAPD IsNot Nothing Then
                fAPD.PopulateReasons()
            End If
        End If
    End Sub

    Private Sub cboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategory.SelectedIndexChanged
        'Προβολή της αιτιολογίας της επιλεγμένης κατηγορίας
        If cboCategory.SelectedItem Is Nothing Then Exit Sub
        Call GetReason()
    End Sub

End Class
