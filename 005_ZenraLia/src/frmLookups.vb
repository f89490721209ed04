' The form lists and edits the entries of one lookup table, chosen by the LookupUses value passed
' to the constructor, which also indexes the parallel FormKeys, Titles and Menus arrays. On load
' it registers itself in LoadedForms, disables its menu item, builds the list view columns and
' fills the rows through usp_GetLookUp. On closing it undoes those steps and clears the matching
' global form variable. Income and outcome types are created and edited through a dialog, while
' other lookups get a placeholder row whose label is edited in place and then saved by
' ChangeTitle. Every database call shares the global cmdSP command and Conn connection, and errors
' are collected in the shared Exc string, then logged and shown after the Try block.
Option Explicit On
Imports System.Windows.Forms.ListView
Imports System.Data.SqlClient
Imports VistaDB
Imports VistaDB.Provider
Imports System.Diagnostics
Imports myMod.LookupUses
Imports System.ComponentModel

Public Class frmLookups
    Private mLookupUse As LookupUses

    ''' <summary>
    ''' Key under which this form is added to LoadedForms in Load and removed again in FormClosing,
    ''' so both calls must pick the same entry.
    ''' </summary>
    Private FormKeys() As String = {"fLookupSupplierCategories",
                                    "fLookupFundSources",
                                    "fLookupIncomeSources",
                                    "fLookupIncomeTypes",
                                    "fLookupOutcomeType",
                                    "fLookupInvoiceTypes",
                                    "fLookupBankAccounts",
                                    "fLookupAssetStates",
                                    "fLookupAssetSources",
                                    "fLookupAssetCategories",
                                    "fLookupAuthors",
                                    "fLookupTags"
                          }

    ''' <summary>
    ''' Window caption for each lookup, chosen by mLookupUse in the constructor.
    ''' </summary>
    Private Titles() As String = {"Κατάλογος επαγγελμάτων",
                                  "Κατάλογος ονομασιών χρηματικού υπολοίπου",
                                  "Κατάλογος ονομασιών προέλευσης εσόδων",
                                  "Κατάλογος αιτιολογιών ενταλμάτων είσπραξης",
                                  "Κατάλογος αιτιολογιών ενταλμάτων πληρωμής",
                                  "Κατάλογος ειδών παραστατικού",
                                  "Κατάλογος τραπεζικών λογαριασμών",
                                  "Κατάλογος καταστάσεων παγίου",
                                  "Κατάλογος προέλευσης παγίου",
                                  "Κατάλογος κατηγοριών παγίου",
                                  "Κατάλογος συγγραφέων",
                                  "Κατάλογος λέξεων κλειδιά (tags)"
                          }

    ''' <summary>
    ''' The main-form menu item that opens each lookup. The array is filled when this form is
    ''' constructed, so fMain's menu items must already exist by then. The chosen item stays
    ''' disabled from Load until FormClosing.
    ''' </summary>
    Private Menus() As ToolStripMenuItem = {fMain.mnuSupplierCategories,
                                   fMain.mnuFundSources,
                                   fMain.mnuIncomeSources,
                                   fMain.mnuIncomeTypes,
                                   fMain.mnuOutcomeTypes,
                                   fMain.mnuInvoiceTypes,
                                   fMain.mnuBankAccounts,
                                   fMain.mnuAssetStates,
                                   fMain.mnuAssetSources,
                                   fMain.mnuAssetCategories,
                                   fMain.mnuAuthors,
                                   fMain.mnuTags}

    ''' <summary>
    ''' Currently selected row, set by selection changes and by CreateNew. A Tag of 0 marks a
    ''' placeholder not yet saved, and any other Tag is the database ID used by Delete and
    ''' ChangeTitle.
    ''' </summary>
    Private SelItem As cLookupItem

    ''' <summary>
    ''' Placeholder text for a new row. CreateNew refuses to add a second row with this text, and
    ''' AfterLabelEdit treats a label equal to it, ignoring case, as no change.
    ''' </summary>
    Private NewLookupItemTitle As String = "Νέο είδος! Παρακαλώ μετονομάστε..."

    Public Sub New(ByVal LookupUse As myMod.LookupUses)

        ' This call is required by the designer.
        mLookupUse = LookupUse
        InitializeComponent()

        ' The hint is created hidden here and is only made visible by GetItems when the form edits
        ' income types.
        lblHint.Text = "Οι αιτιολογίες με μπλε γράμματα χρησιμοποιούνται σε τιμοκατάλογο εισφορών"
        lblHint.Visible = False

        ' The use is also kept in Tag, and the window caption is taken from Titles at the same
        ' index.
        Me.Tag = LookupUse
        Me.Text = Titles(mLookupUse)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Records this form as the active one and refreshes the main toolbar. A selected row can be
    ''' deleted only if its Used count is 0.
    ''' </summary>
    Private Sub frmLookups_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
        If Not SelItem Is Nothing Then
            fMain.btnDelete.Enabled = (SelItem.Used = 0)
        End If
    End Sub
    Private Sub frmLookups_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The Count check guards the keyed removal when nothing is registered.
        If LoadedForms.Count > 0 Then
            LoadedForms.Remove(FormKeys(mLookupUse))
        End If
        Deactivating()
        ' Re-enables the menu item disabled in Load, so the lookup can be opened again from the
        ' main menu.
        Menus(mLookupUse).Enabled = True
        ' Clears the global variable for this lookup, so the next menu use builds a new form
        ' instead of reusing this closing one.
        Select Case mLookupUse
            Case LookupUses.SupplierCategories
                fLookupSupplierCategories = Nothing
            Case LookupUses.FundSources
                fLookupFundSources = Nothing
            Case LookupUses.IncomeSources
                fLookupIncomeSources = Nothing
            Case LookupUses.IncomeTypes
                fLookupIncomeTypes = Nothing
            Case LookupUses.OutcomeTypes
                fLookupOutcomeTypes = Nothing
            Case LookupUses.InvoiceTypes
                fLookupInvoiceTypes = Nothing
            Case LookupUses.BankAccounts
                fLookupBankAccounts = Nothing
            Case LookupUses.AssetStates
                fLookupAssetStates = Nothing
            Case LookupUses.AssetSources
                fLookupAssetSources = Nothing
            Case LookupUses.AssetCategories
                fLookupAssetCategories = Nothing
            Case LookupUses.Authors
                fLookupAuthors = Nothing
            Case LookupUses.Tags
                fLookupTags = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Inserts an income type through usp_CreateLookupItem with six parameters. The three Boolean
    ''' flags are turned into Bit values by ToByte. The shared command's parameters are cleared in
    ''' Finally whether or not the call fails. On success the whole list is reloaded by GetItems
    ''' instead of inserting one row.
    ''' </summary>
    Private Sub CreateNewIncomeType(ByVal TypeTitle As String, ByVal ReqMemberID As Boolean, ByVal ReqFriendID As Boolean, ByVal ReqSupplierID As Boolean, ByVal IdDrawingBudget As Integer)
        Dim param1 As New VistaDBParameter("@LookupUse", VistaDBType.Int, 4, 1)
        Dim param2 As New VistaDBParameter("@Title", VistaDBType.NVarChar, 100, 1)
        Dim param3 As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim param4 As New VistaDBParameter("@ReqMemberID", VistaDBType.Bit, 1, 1)
        Dim param5 As New VistaDBParameter("@ReqFriendID", VistaDBType.Bit, 1, 1)
        Dim param6 As New VistaDBParameter("@ReqSupplierID", VistaDBType.Bit, 1, 1)
        Dim Retval As Integer = 0
        Dim row As DataRow, r0, r1 As cComboItem
        row = Nothing
        r0 = Nothing
        r1 = Nothing
        Exc = ""
        Try
            param1.Value = LookupUses.IncomeTypes
            param2.Value = TypeTitle
            param3.Value = IdDrawingBudget
            param4.Value = ToByte(ReqMemberID)
            param5.Value = ToByte(ReqFriendID)
            param6.Value = ToByte(ReqSupplierID)
            cmdSP.CommandText = "usp_CreateLookupItem"
            cmdSP.Parameters.Add(param1)
            cmdSP.Parameters.Add(param2)
            cmdSP.Parameters.Add(param3)
            cmdSP.Parameters.Add(param4)
            cmdSP.Parameters.Add(param5)
            cmdSP.Parameters.Add(param6)
            ' The connection is opened only after all parameters are attached, and it is closed in
            ' Finally.
            Conn.Open()
            Retval = cmdSP.ExecuteScalar
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' A failure is logged and shown, then Exc is reset so the next caller starts clean.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exc = ""
        Else
            GetItems() 'Tha ginei kai zwntani emfanish
        End If
    End Sub

    ''' <summary>
    ''' Same stored procedure as CreateNewIncomeType, but for outcome types, so the three
    ''' requirement flags are always sent as 0.
    ''' </summary>
    Private Sub CreateNewOutcomeType(ByVal TypeTitle As String, ByVal IdDrawingBudget As Integer)
        Dim param1 As New VistaDBParameter("@LookupUse", VistaDBType.Int, 4, 1)
        Dim param2 As New VistaDBParameter("@Title", VistaDBType.NVarChar, 100, 1)
        Dim param3 As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim param4 As New VistaDBParameter("@ReqMemberID", VistaDBType.Bit, 1, 1)
        Dim param5 As New VistaDBParameter("@ReqFriendID", VistaDBType.Bit, 1, 1)
        Dim param6 As New VistaDBParameter("@ReqSupplierID", VistaDBType.Bit, 1, 1)
        Dim Retval As Integer = 0
        Dim row As DataRow, r0, r1 As cComboItem
        row = Nothing
        r0 = Nothing
        r1 = Nothing
        Exc = ""
        Try
            param1.Value = LookupUses.OutcomeTypes
            param2.Value = TypeTitle
            param3.Value = IdDrawingBudget
            param4.Value = 0
            param5.Value = 0
            param6.Value = 0
            cmdSP.CommandText = "usp_CreateLookupItem"
            cmdSP.Parameters.Add(param1)
            cmdSP.Parameters.Add(param2)
            cmdSP.Parameters.Add(param3)
            cmdSP.Parameters.Add(param4)
            cmdSP.Parameters.Add(param5)
            cmdSP.Parameters.Add(param6)
            Conn.Open()
            Retval = cmdSP.ExecuteScalar
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exc = ""
        Else
            GetItems() 'Tha ginei kai zwntani emfanish
        End If
    End Sub

    ''' <summary>
    ''' Creates a new entry. For income and outcome types a modal dialog collects the data, and the
    ''' item is stored only if the dialog reports Saving. For every other lookup a placeholder row
    ''' is inserted and renamed in place, and AfterLabelEdit with ChangeTitle then writes it to the
    ''' database.
    ''' </summary>
    Public Sub CreateNew()
        Dim I As cLookupItem = Nothing
        Exc = ""
        Try
            If mLookupUse = LookupUses.IncomeTypes Then
                fIncomeReason = New frmIncomeReason(New cLookupItem)
                fIncomeReason.StartPosition = FormStartPosition.Manual
                fIncomeReason.Top = Me.Top + 40 * DPIFactor
                fIncomeReason.Left = Me.Left + 140 * DPIFactor
                fIncomeReason.ShowDialog()
                If fIncomeReason.Saving Then
                    ' When the chosen budget code is a cumulator, the ID comes from the child
                    ' combo instead. For example, a cumulator code with child item 12 selected
                    ' stores 12 as idDrawingBudget, while a plain code with ID 7 stores 7.
                    If CType(fIncomeReason.cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                        CreateNewIncomeType(Trim(fIncomeReason.txtTitle.Text), fIncomeReason.chkReqMemberID.Checked, fIncomeReason.chkReqFriendID.Checked, fIncomeReason.chkReqSupplierID.Checked, CType(fIncomeReason.cboChild.SelectedItem, cComboItem).ID)
                    Else
                        CreateNewIncomeType(Trim(fIncomeReason.txtTitle.Text), fIncomeReason.chkReqMemberID.Checked, fIncomeReason.chkReqFriendID.Checked, fIncomeReason.chkReqSupplierID.Checked, CType(fIncomeReason.cboBudgetCodes.SelectedItem, cComboItem).ID)
                    End If
                End If
                ' The global dialog reference is released once the modal dialog has returned.
                fIncomeReason = Nothing
            ElseIf mLookupUse = LookupUses.OutcomeTypes Then
                fOutcomeReason = New frmOutcomeReason(New cLookupItem)
                fOutcomeReason.StartPosition = FormStartPosition.Manual
                fOutcomeReason.Top = Me.Top + 40 * DPIFactor
                fOutcomeReason.Left = Me.Left + 140 * DPIFactor
                fOutcomeReason.ShowDialog()
                If fOutcomeReason.Saving Then
                    ' Same budget-code choice as for income types: a cumulator code takes its ID
                    ' from the child combo.
                    If CType(fOutcomeReason.cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                        CreateNewOutcomeType(Trim(fOutcomeReason.txtTitle.Text), CType(fOutcomeReason.cboChild.SelectedItem, cComboItem).ID)
                    Else
                        CreateNewOutcomeType(Trim(fOutcomeReason.txtTitle.Text), CType(fOutcomeReason.cboBudgetCodes.SelectedItem, cComboItem).ID)
                    End If
                End If
                fOutcomeReason = Nothing
            Else
                'If it exists, do not add another one!
                For Each I In lstItems.Items
                    If I.Text.Equals(NewLookupItemTitle) Then
                        Exit Sub
                    End If
                Next
                SelItem = New cLookupItem
                SelItem.Text = NewLookupItemTitle
                SelItem.Tag = 0 'Different from Nothing, refers to CreateNew
                SelItem.Used = 0
                SelItem.ForeColor = Color.DarkRed
                ' The placeholder goes at the top and is scrolled into view. Label editing is
                ' switched on just for this edit, and the edit is completed in AfterLabelEdit.
                lstItems.Items.Insert(0, SelItem)
                lstItems.EnsureVisible(0)
                lstItems.LabelEdit = True
                SelItem.BeginEdit()
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the columns from BuildList must exist before GetItems adds rows, including
    ''' the second column used for income types.
    ''' </summary>
    Private Sub frmLookups_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = fMain
        'Add to LoadedForms
        LoadedForms.Add(Me, FormKeys(mLookupUse), Nothing, Nothing)
        'Lock incoming menu
        Menus(mLookupUse).Enabled = False
        BuildList()
        GetItems()

    End Sub

    ''' <summary>
    ''' Sets up a single-selection, full-row detail view. In-place editing stays off until CreateNew
    ''' or mnuEdit turns it on for one item.
    ''' </summary>
    Private Sub BuildList()
        lstItems.View = View.Details
        lstItems.MultiSelect = False
        lstItems.HideSelection = False
        lstItems.FullRowSelect = True
        lstItems.LabelEdit = False
        lstItems.GridLines = True
        lstItems.Columns.Add("Ονομασία", 400, HorizontalAlignment.Left)
        lstItems.SmallImageList = fMain.IML
        If mLookupUse = LookupUses.IncomeTypes Then lstItems.Columns.Add("Απαιτεί...", 200, HorizontalAlignment.Left)
    End Sub
    ''' <summary>
    ''' Reloads every row of this lookup from usp_GetLookUp. The existing rows are cleared first,
    ''' ClearDataset empties the shared dataset, and the adapter fills its data table. One
    ''' cLookupItem is built per row.
    ''' </summary>
    Public Sub GetItems()
        Dim param1 As New VistaDBParameter("@LookupUse", VistaDBType.Int, 4, 1)
        Dim row As DataRow = Nothing
        Dim LI As cLookupItem = Nothing
        Exc = ""
        Try
            ' Once made visible here, the hint is not hidden again while the form is open.
            If mLookupUse = LookupUses.IncomeTypes Then lblHint.Visible = True
            lstItems.Items.Clear()
            param1.Value = mLookupUse
            cmdSP.Parameters.Add(param1)
            cmdSP.CommandText = "usp_GetLookUp"
            ClearDataset()
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "data")
            For Each row In dsGen.Tables("data").Rows
                LI = New cLookupItem(row)
                ' For income types the second column names the first required registry among
                ' ReqMemberID, ReqFriendID and reqSupplierID, in that order. For example, a row
                ' with only ReqFriendID true shows the second label. A row with none set shows
                ' dashes.
                If mLookupUse = LookupUses.IncomeTypes Then
                    LI.InPriceLists = row("InPriceLists")
                    If CBool(row("ReqMemberID")) Then
                        LI.SubItems.Add("Μητρώο Μελών")
                    ElseIf CBool(row("ReqFriendID")) Then
                        LI.SubItems.Add("Κατάλογο Φίλων")
                    ElseIf CBool(row("reqSupplierID")) Then
                        LI.SubItems.Add("Κατάλογο Προμηθευτών - Πελατών")
                    Else
                        LI.SubItems.Add("-- --")
                    End If
                End If
                lstItems.Items.Add(LI)
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected entry. It does nothing when no row is selected or when the entry is in
    ''' use or flagged IsForAPD or IsForCashier, and it asks the user to confirm before
    ''' usp_DeleteLookupItem runs. The row is removed from the list only if the call did not throw.
    ''' </summary>
    Public Sub Delete()
        Dim Reply As MsgBoxResult
        If SelItem Is Nothing Then Exit Sub
        If SelItem.Used > 0 Or SelItem.IsForAPD Or SelItem.IsForCashier Then Exit Sub

        Reply = MsgBox("Πρόκειται να διαγράψετε την επιλεγμένη ονομασία." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm)
        If Reply = MsgBoxResult.No Then Exit Sub

        Dim param2 As New VistaDBParameter("@LookupUse", VistaDBType.Int, 4, 1)
        Dim param1 As New VistaDBParameter("@ID", VistaDBType.Int, 4, 1)
        Dim ID As Integer = 0
        Exc = ""
        Try
            ' The ID is copied before SelItem is cleared, because the open forms below still need
            ' it to drop their combo entries.
            ID = SelItem.Tag
            param1.Value = SelItem.Tag
            param2.Value = mLookupUse
            cmdSP.Parameters.Add(param1)
            cmdSP.Parameters.Add(param2)
            cmdSP.CommandText = "usp_DeleteLookupItem"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            cmdSP.ExecuteNonQuery()
            lstItems.Items.Remove(SelItem)
            SelItem = Nothing
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else

            ' After a successful delete, the entry is also removed from the combos of whichever
            ' related forms are open. Invoice types appear in both fOutcome and fBill.
            If mLookupUse = LookupUses.IncomeSources Then
                If Not fIncome Is Nothing Then fIncome.RemoveComboItem(fIncome.cboIncomeSource, ID)
            ElseIf mLookupUse = LookupUses.IncomeTypes Then
                If Not fIncome Is Nothing Then fIncome.RemoveComboItem(fIncome.cboIncomeType, ID)
            ElseIf mLookupUse = LookupUses.OutcomeTypes Then
                If Not fOutcome Is Nothing Then fOutcome.RemoveComboItem(fOutcome.cboOutcomeType, ID)
            ElseIf mLookupUse = LookupUses.InvoiceTypes Then
                If Not fOutcome Is Nothing Then fOutcome.RemoveComboItem(fOutcome.cboInvoiceType, ID)
                If Not fBill Is Nothing Then fBill.RemoveComboItem(fBill.cboInvoiceType, ID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves a renamed or new entry. Both the row text and the label are cut to 100 characters to
    ''' fit the NVarChar(100) parameter, so a 120-character label keeps only its first 100. A Tag of
    ''' 0 creates the entry and any other Tag updates the title. The row turns black once saved.
    ''' </summary>
    Private Sub ChangeTitle(ByVal ItemLabel As String)
        Dim row As DataRow = Nothing
        Dim LI As cLookupItem = Nothing
        Dim IsNew As Boolean = False
        Dim param0 As New VistaDBParameter("@LookupUse", VistaDBType.Int, 4, 1)
        Dim param1 As New VistaDBParameter("@ID", VistaDBType.Int, 4, 1)
        Dim param2 As New VistaDBParameter("@Title", VistaDBType.NVarChar, 100, 1)
        Exc = ""
        Try
            If SelItem.Text.Length > 100 Then SelItem.Text = SelItem.Text.Substring(0, 100) 'In case Length > Max
            If ItemLabel.Length > 100 Then ItemLabel = ItemLabel.Substring(0, 100)
            For Each LI In lstItems.Items
                ' The duplicate check ignores case and the row itself. It only warns, once, and
                ' the save still goes ahead.
                If LI.Tag <> SelItem.Tag AndAlso LCase(LI.Text).Equals(LCase(SelItem.Text)) Then
                    MsgBox("ΠΡΟΣΟΧΗ! Αυτή η ονομασία υπάρχει ήδη." & vbCrLf & _
                           "Προτείνεται η αλλαγή της ονομασίας ώστε να αποφεύγεται η διπλοεγγραφή.", MsgBoxStyle.Exclamation, "ΠΡΟΣΟΧΗ! Επανάληψη ονομασίας")
                    Exit For
                End If
            Next
            Conn.Open()
            ' The ID returned by usp_CreateLookupItem replaces the 0 in Tag, so later renames of
            ' this row take the update path.
            If SelItem.Tag = 0 Then 'adding a new lookup item
                IsNew = True
                param0.Value = mLookupUse
                param2.Value = ItemLabel
                cmdSP.Parameters.Add(param0)
                cmdSP.Parameters.Add(param2)
                cmdSP.CommandText = "usp_CreateLookupItem"
                SelItem.Tag = cmdSP.ExecuteScalar()
            Else
                param0.Value = mLookupUse
                param1.Value = SelItem.Tag
                param2.Value = ItemLabel
                cmdSP.Parameters.Add(param0)
                cmdSP.Parameters.Add(param1)
                cmdSP.Parameters.Add(param2)
                cmdSP.CommandText = "usp_SetLookUpTitle"
                adGen.SelectCommand = cmdSP
                cmdSP.ExecuteNonQuery()
            End If
            SelItem.ForeColor = Color.Black
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' On success, the new or changed title is pushed into the combos of related open
            ' forms. IsNew tells them whether to add an entry or rename an existing one.
            If mLookupUse = LookupUses.IncomeSources Then
                If Not fIncome Is Nothing Then fIncome.SetComboItem(fIncome.cboIncomeSource, SelItem.Text, SelItem.Tag, IsNew)
            ElseIf mLookupUse = LookupUses.IncomeTypes Then
                If Not fIncome Is Nothing Then fIncome.SetComboItem(fIncome.cboIncomeType, SelItem.Text, SelItem.Tag, False)
            ElseIf mLookupUse = LookupUses.OutcomeTypes Then
                If Not fOutcome Is Nothing Then fOutcome.SetComboItem(fOutcome.cboOutcomeType, SelItem.Text, SelItem.Tag, IsNew)
            ElseIf mLookupUse = LookupUses.InvoiceTypes Then
                If Not fOutcome Is Nothing Then fOutcome.SetComboItem(fOutcome.cboInvoiceType, SelItem.Text, SelItem.Tag, IsNew)
                If Not fBill Is Nothing Then fBill.SetComboItem(fBill.cboInvoiceType, SelItem.Text, SelItem.Tag, IsNew)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends an in-place edit. A Nothing label means the edit was cancelled, and an unsaved
    ''' placeholder is then removed so no row without a database ID stays in the list. An empty
    ''' label, the unchanged text, or the placeholder text cancels the edit. Any other label is
    ''' saved.
    ''' </summary>
    Private Sub lstItems_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lstItems.AfterLabelEdit
        If e.Label Is Nothing Then
            'Check if it a new item then remove it from the list
            If SelItem.Tag = 0 Then 'very important!
                lstItems.Items.Remove(SelItem)
                SelItem = Nothing
            End If
        Else
            If e.Label.Length = 0 Then
                e.CancelEdit = True
            Else
                ' Comparisons trim spaces and ignore case, so renaming "Bank" to " bank " counts
                ' as no change.
                If LCase(Trim(e.Label)).Equals(LCase(Trim(SelItem.Text))) Then
                    e.CancelEdit = True 'no changes
                ElseIf LCase(Trim(e.Label)).Equals(LCase(NewLookupItemTitle)) Then
                    e.CancelEdit = True 'no changes
                Else
                    SelItem.Text = e.Label 'update even the listitem
                    ' Turning label editing off again means clicks cannot start a new edit;
                    ' editing only starts again through CreateNew or mnuEdit.
                    lstItems.LabelEdit = False 'Restore
                    ' The row keeps the label as typed, while the trimmed label is what gets
                    ' stored.
                    ChangeTitle(Trim(e.Label))
                End If
            End If
        End If
    End Sub

    Private Sub lstItems_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstItems.KeyUp
        ' The Delete key uses the same checks and confirmation as the menu command.
        If e.KeyCode = Keys.Delete Then Delete()
    End Sub

    Private Sub lstItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstItems.SelectedIndexChanged
        If lstItems.SelectedItems.Count > 0 Then
            SelItem = lstItems.SelectedItems(0)
            ' Here the toolbar delete button follows Locked, while Activated uses the Used count.
            fMain.btnDelete.Enabled = Not SelItem.Locked
        Else
            SelItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Edit needs exactly one selected row. Delete also needs that row to be unlocked and unused.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        If lstItems.SelectedItems.Count = 1 Then
            mnuEdit.Enabled = True
            mnuDelete.Enabled = Not (CType(lstItems.SelectedItems(0), cLookupItem).Locked) And (CType(lstItems.SelectedItems(0), cLookupItem).Used = 0)
        Else
            mnuEdit.Enabled = False
            mnuDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unused income or outcome types not flagged IsForAPD open the full dialog. For example, a
    ''' type with Used = 3 can only be renamed in place. Every other lookup is always renamed in
    ''' place.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        If mLookupUse = LookupUses.IncomeTypes Then
            Dim LI As cLookupItem = lstItems.SelectedItems(0)
            If LI.Used = 0 And Not LI.IsForAPD Then
                fIncomeReason = New frmIncomeReason(LI)
                fIncomeReason.StartPosition = FormStartPosition.Manual
                fIncomeReason.Top = Me.Top + 40 * DPIFactor
                fIncomeReason.Left = Me.Left + 140 * DPIFactor
                fIncomeReason.ShowDialog()
                fIncomeReason = Nothing
            Else
                lstItems.LabelEdit = True
                lstItems.SelectedItems(0).BeginEdit()
            End If
        ElseIf mLookupUse = LookupUses.OutcomeTypes Then
            Dim LI As cLookupItem = lstItems.SelectedItems(0)
            If LI.Used = 0 And Not LI.IsForAPD Then
                fOutcomeReason = New frmOutcomeReason(LI)
                fOutcomeReason.StartPosition = FormStartPosition.Manual
                fOutcomeReason.Top = Me.Top + 40 * DPIFactor
                fOutcomeReason.Left = Me.Left + 140 * DPIFactor
                fOutcomeReason.ShowDialog()
                fOutcomeReason = Nothing
            Else
                lstItems.LabelEdit = True
                lstItems.SelectedItems(0).BeginEdit()
            End If
        Else
            lstItems.LabelEdit = True
            lstItems.SelectedItems(0).BeginEdit()
        End If
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' Runs the same guarded Delete as the Delete key.
        Delete()
    End Sub

    Private Sub mnuNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        ' Same creation path as the toolbar command.
        CreateNew()
    End Sub
End Class
