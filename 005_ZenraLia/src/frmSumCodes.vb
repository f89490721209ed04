' Lets the user tick which budget codes from tblBudgetDrawing count toward the supplier and
' customer summary statements, with income and expense codes in two checkable lists. Load sets up
' the lists and then LoadCodes fills them from the database. Save, which is public and also runs
' on Ctrl+S, writes each item's tick back to UsedInSums. The form uses the shared connection,
' command, adapter, dataset and Exc error string, and keeps its main-menu entry disabled while it
' is open.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Diagnostics

Public Class frmSumCodes


    ''' <summary>
    ''' Marks this form as the active one each time it gains focus, then refreshes the button
    ''' states.
    ''' </summary>
    Private Sub frmSumCodes_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes what Load did: re-enables the menu entry, removes the form from the registry and
    ''' clears the global fSumCodes reference.
    ''' </summary>
    Private Sub frmSumCodes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuSumCustSupCodes.Enabled = True
        RemoveForm("fSumCodes")

        Deactivating()
        fSumCodes = Nothing
    End Sub

    Private Sub frmSumCodes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' KeyCode 83 is Keys.S, so Ctrl+S saves, but only while the main form's save button is
        ' enabled.
        If e.Control = True AndAlso e.KeyCode = 83 AndAlso fMain.btnSave.Enabled = True Then
            Save()
        End If
    End Sub

    Private Sub frmSumCodes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Κωδικοί συγκεντρωτικών καταστάσεων"

        lblInfo.Text = "Τσεκάρετε τους κωδικούς εξόδων που θέλετε να συμπεριλάβετε στη συγκεντρωτική κατάσταση προμηθευτών."
        ' Tab 0 holds the expense list, which matches the expense hint just set in lblInfo.
        tbDrawing.TabPages(0).Select()
        MdiParent = fMain
        fMain.mnuSumCustSupCodes.Enabled = False

        LoadedForms.Add(Me, "fSumCodes", Nothing, Nothing)

        ' The columns must exist before LoadCodes adds rows with a description subitem.
        Init()
        LoadCodes()
    End Sub

    ''' <summary>
    ''' Gives both lists the same setup: single selection, check boxes, details view and
    ''' Code/Description columns.
    ''' </summary>
    Private Sub Init()
        lstIncomes.MultiSelect = False
        lstIncomes.HideSelection = False
        lstIncomes.View = View.Details
        lstIncomes.FullRowSelect = True
        lstIncomes.CheckBoxes = True
        lstIncomes.GridLines = True

        ' Columns init
        lstIncomes.Columns.Add("Κωδικός", 150, HorizontalAlignment.Left)
        lstIncomes.Columns.Add("Περιγραφή", 350, HorizontalAlignment.Left)

        lstOutcomes.MultiSelect = False
        lstOutcomes.HideSelection = False
        lstOutcomes.View = View.Details
        lstOutcomes.FullRowSelect = True
        lstOutcomes.CheckBoxes = True
        lstOutcomes.GridLines = True

        ' Columns init
        lstOutcomes.Columns.Add("Κωδικός", 150, HorizontalAlignment.Left)
        lstOutcomes.Columns.Add("Περιγραφή", 350, HorizontalAlignment.Left)
    End Sub

    ''' <summary>
    ''' Runs two queries on one open connection: non-cumulator codes sorted by BudgetCode, and all
    ''' cumulator codes. Each code's title then gets its cumulator's title as a prefix, so cumulator
    ''' "A" and code "B" show as "A / B".
    ''' </summary>
    Private Sub LoadCodes()
        Dim Item As ListViewItem = Nothing
        Dim codes, cum As DataTable
        Dim drs(), dr As DataRow
        Dim Obj As Object

        codes = Nothing : cum = Nothing : drs = Nothing

        Exc = ""

        Try
            lstIncomes.Items.Clear()
            lstOutcomes.Items.Clear()

            ClearDataset()

            cmdTXT.CommandText = "SELECT idDrawingBudget,BudgetCode,isOutcome,Title,UsedInSums,CumulateTo FROM tblBudgetDrawing " & _
                                 "WHERE isCumulator = 0 ORDER BY BudgetCode"
            adGen.SelectCommand = cmdTXT

            ' Finally closes the connection even when a fill fails.
            Conn.Open()

            adGen.Fill(dsGen, "codes")
            codes = dsGen.Tables("codes")

            cmdTXT.CommandText = "SELECT idDrawingBudget,Title " & _
                                 "FROM tblBudgetDrawing WHERE isCumulator = 1"

            adGen.Fill(dsGen, "cum")
            cum = dsGen.Tables("cum")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        ' A load failure skips list building, since codes or cum may then be Nothing.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            Try
                For Each Obj In codes.Rows
                    ' The title is prefixed only when exactly one cumulator matches CumulateTo;
                    ' otherwise it stays as it is.
                    drs = cum.Select("idDrawingBudget = " & Obj.Item("CumulateTo"))
                    If drs.Length = 1 Then
                        Obj.Item("Title") = drs(0).Item("Title") & " / " & Obj.Item("Title")
                    End If
                Next

                ' isOutcome 0 goes to the income list and 1 to the expense list. The row id kept
                ' in Tag is what Save uses to target the UPDATE.
                For Each dr In codes.Select("isOutcome=0")
                    Item = lstIncomes.Items.Add(dr.Item("BudgetCode"))

                    Item.Tag = dr.Item("idDrawingBudget")
                    Item.SubItems.Add(dr.Item("Title"))

                    ' A null UsedInSums shows as unchecked, and Save later writes an explicit
                    ' value for it.
                    If dr.Item("UsedInSums") IsNot DBNull.Value Then
                        Item.Checked = dr.Item("UsedInSums")
                    Else
                        Item.Checked = False
                    End If
                Next

                For Each dr In codes.Select("isOutcome=1")
                    Item = lstOutcomes.Items.Add(dr.Item("BudgetCode"))

                    Item.Tag = dr.Item("idDrawingBudget")
                    Item.SubItems.Add(dr.Item("Title"))

                    If dr.Item("UsedInSums") IsNot DBNull.Value Then
                        Item.Checked = dr.Item("UsedInSums")
                    Else
                        Item.Checked = False
                    End If
                Next
            Catch ex As Exception
                Exc = ex.Message
            End Try

            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation first, and answering No changes nothing. Then it runs one UPDATE per
    ''' listed item, expenses before incomes. The first exception stops the loop, and updates
    ''' already executed stay in effect.
    ''' </summary>
    Public Sub Save()
        Dim Item As ListViewItem = Nothing

        If MsgBox("Πρόκειται να αποθηκευτούν οι επιλογές σας για τους κωδικούς εξόδων και εσόδων που θα " & _
                  "συνμπεριληφθούν, για τη σύνταξη των συγκεντρωτικών καταστάσεων προμηθευτών και πελατών." & vbCrLf & MSGSure, _
                  MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Exc = ""

        Try
            Conn.Open()

            For Each Item In lstOutcomes.Items
                ' The item's checked state goes through ToByte before being built into the SQL.
                cmdTXT.CommandText = "UPDATE tblBudgetDrawing SET UsedInSums = " & ToByte(Item.Checked) & " WHERE idDrawingBudget=" & Item.Tag
                cmdTXT.ExecuteNonQuery()
            Next

            For Each Item In lstIncomes.Items
                cmdTXT.CommandText = "UPDATE tblBudgetDrawing SET UsedInSums = " & ToByte(Item.Checked) & " WHERE idDrawingBudget=" & Item.Tag
                cmdTXT.ExecuteNonQuery()
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        ' The success message appears only when every UPDATE ran without an exception.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        Else
            MsgBox("Η αποθήκευση ολοκληρώθηκε με επιτυχία", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is the expense tab; any other index shows the income hint.
    ''' </summary>
    Private Sub tbDrawing_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDrawing.SelectedIndexChanged
        If tbDrawing.SelectedIndex = 0 Then
            lblInfo.Text = "Τσεκάρετε τους κωδικούς εξόδων που θέλετε να συμπεριλάβετε στη συγκεντρωτική κατάσταση προμηθευτών."
        Else
            lblInfo.Text = "Τσεκάρετε τους κωδικούς εσόδων που θέλετε να συμπεριλάβετε στη συγκεντρωτική κατάσταση πελατών."
        End If

    End Sub

End Class
