' Provides an MDI child form for entering fixed assets, either one at a time or by staging them in
' a draft grid and later committing the whole draft as real assets on a background worker. The
' constructor runs GetLookupData, which fills the lookup tables, the draft table and the date
' bounds. BuildGrid and PopulateCombos then read that data, and Load either clears the fields or
' calls LoadAsset. Most methods share the Conn, cmdSP, cmdTXT, adGen and dsGen objects, and they
' report errors the same way: reset Exc, catch into it, then log it and show it. The draft lives
' in memory in AssetsTemp and reaches the AssetsTemp database table only through SaveAssetsTemp.
' CreateAssets calls SaveAssetsTemp first, reloads the draft, inserts each row through
' usp_SaveAsset and then empties the table.
Imports VistaDB
Imports VistaDB.Provider
Imports System.Data.Common

Public Class frmAsset

#Region "Member declarations"

    Private mIdAsset As Integer
    ''' <summary>
    ''' Chooses which acquisition date bounds are read, which confirmation text Save shows and which
    ''' user action is logged.
    ''' </summary>
    Private mFormState As FormStates
    ''' <summary>
    ''' Lookup rows with ID and Label columns. They come from the first three result tables of
    ''' usp_GetAsseLookups, in the order states, sources, categories, and feed the three combos.
    ''' </summary>
    Private tblAssetStates As DataTable
    Private tblAssetSources As DataTable
    Private tblAssetCategories As DataTable
    ''' <summary>
    ''' In-memory draft and the grid's data source. Its idAsset values are local numbers assigned by
    ''' BuildGrid and AddToTemp, not database ids.
    ''' </summary>
    Private AssetsTemp As DataTable
    ''' <summary>
    ''' Path picked in the save dialog and handed to the Excel export.
    ''' </summary>
    Private ExportFile As String
    ''' <summary>
    ''' Progress control centred in pnlBottom. It is shown only while the background commit runs.
    ''' </summary>
    Private PROG As uProgress
    ''' <summary>
    ''' True from PrepareToCreateAssets until BGW_RunWorkerCompleted. While set, it blocks Save and
    ''' AddToTemp and makes closing the form ask for confirmation.
    ''' </summary>
    Private IsInserting As Boolean
    ''' <summary>
    ''' Set when the form closes and cleared when a commit starts. CreateAssets checks it between
    ''' steps and before each row, and stops early when it is set.
    ''' </summary>
    Private IsAborted As Boolean
    Private IsPopulating As Boolean
    Private mGridRow As DataRow
    ''' <summary>
    ''' Kept as Object because ExecuteScalar returns DBNull when no row matches, and NextDate is set
    ''' to Nothing in create-new mode. Both are passed to CompareDates in FieldsValid.
    ''' </summary>
    Private PrevDate As Object
    Private NextDate As Object
    ''' <summary>
    ''' Last local draft id handed out. BuildGrid resets it to the row count and AddToTemp
    ''' increments it, so three loaded rows get ids 1, 2 and 3, and the next added row gets 4.
    ''' </summary>
    Private TempAssetID As Integer = 0
    ''' <summary>
    ''' Grid row whose draft entry is shown in the fields. When it is Nothing, AddToTemp appends a
    ''' new row; otherwise AddToTemp overwrites that entry.
    ''' </summary>
    Private SelRow As DataGridViewRow

    ''' <summary>
    ''' Lets UpdateProgress call itself through Invoke when it is called from the worker thread.
    ''' </summary>
    Private Delegate Sub DLGProgress(ByVal MSG As String)

#End Region

#Region "Constructor"

    ''' <summary>
    ''' IsPopulating starts True so that grid selection is ignored while the grid binds. Only
    ''' form load, LoadAsset, AddToTemp and CreateAssets set it back to False.
    ''' </summary>
    Public Sub New(ByVal FormState As FormStates, Optional ByVal IdAsset As Integer = 0, Optional ByVal GridRow As DataRow = Nothing)

        MyBase.New()

        ' The state must be stored before GetLookupData, because that method reads mFormState and
        ' mIdAsset to choose its date queries.
        mIdAsset = IdAsset
        mFormState = FormState
        mGridRow = GridRow
        IsPopulating = True

        ' The progress control is created before InitializeComponent but can only be added to
        ' pnlBottom afterwards, once the panel exists.
        PROG = New uProgress
        PROG.Visible = False
        ' Must run before BuildGrid and PopulateCombos, because it fills AssetsTemp and the lookup
        ' tables that they read.
        GetLookupData()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        Me.pnlBottom.Controls.Add(PROG)
        PROG.BringToFront()
        ' Centres the control in the panel. For example, a 600-wide panel and a 200-wide control
        ' give Left = 300 - 100 = 200.
        PROG.Left = (Me.pnlBottom.Width / 2) - (PROG.Width / 2)
        PROG.Top = (Me.pnlBottom.Height / 2) - (PROG.Height / 2)

        ' With full-row selection, a click on any cell fills SelectedRows, which
        ' grdAssets_SelectionChanged reads.
        Me.grdAssets.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        BuildGrid()
        PopulateCombos()

    End Sub

#End Region

#Region "Form behavior"

    Private Sub frmAsset_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Records this form as the active one before ButtonStates runs.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmAsset_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Asks for confirmation only while a commit is in progress. Answering No cancels the close
        ' and leaves the worker running; otherwise IsAborted tells the worker to stop at its next
        ' check.
        If fAsset IsNot Nothing AndAlso IsInserting AndAlso MsgBox("Εάν κλείσετε αυτή τη φόρμα θα διακοπεί η επισημοποίηση παγίων από το πρόχειρο η οποία είναι σε εξέλιξη." & vbCrLf & "Θελετε οποσδήποτε να διακοπεί;", _
            MsgBoxStyle.YesNo, "Διεργασία σε εξέλιξη") = MsgBoxResult.No Then
            e.Cancel = True
            Exit Sub
        End If
        IsAborted = True

        ' Removes the "fAsset" entry that Load added to LoadedForms and clears the global fAsset
        ' reference.
        RemoveForm("fAsset")
        Deactivating()
        fAsset = Nothing
    End Sub

    Private Sub frmAsset_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' The shortcuts mirror the main toolbar and act only when its buttons are enabled. Because
        ' the buttons are disabled during a commit, the shortcuts are blocked then too.
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then CreateNew()
            Exit Sub
        End If

        ' Shift is excluded here so that Ctrl+S saves and Ctrl+Shift+S adds to the draft, and the
        ' two branches never both run.
        If e.Control And Not e.Shift AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Save()
        End If

        If e.Control AndAlso e.Shift AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then AddToTemp()
        End If
    End Sub

    Private Sub frmAsset_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The key "fAsset" must match the one FormClosing passes to RemoveForm.
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fAsset")

        ' The create-new path clears IsPopulating itself; the edit path leaves that to LoadAsset.
        If mFormState = FormStates.CreateNew Then
            ClearFields()
            IsPopulating = False
        Else
            LoadAsset(mFormState, mIdAsset, mGridRow)
        End If
    End Sub

#End Region

#Region "Form initialization"

    ''' <summary>
    ''' Each combo starts with a blank item whose ID is 0 at index 0, so SelectedIndex 0 means
    ''' nothing is chosen. The lookup rows follow in table order. The combos also accept typed text
    ''' that is not in the list.
    ''' </summary>
    Private Sub PopulateCombos()
        Dim row As DataRow = Nothing
        Dim aItem As cComboItem = Nothing
        Dim TempRows() As DataRow = Nothing

        Exc = ""
        Try
            Me.cboState.Items.Clear()
            Me.cboSource.Items.Clear()
            Me.cboCategory.Items.Clear()
            Me.cboState.Text = ""
            Me.cboSource.Text = ""
            Me.cboCategory.Text = ""

            Me.cboState.Items.Add(New cComboItem("", 0))
            Me.cboSource.Items.Add(New cComboItem("", 0))
            Me.cboCategory.Items.Add(New cComboItem("", 0))

            For Each row In Me.tblAssetStates.Rows
                aItem = New cComboItem
                aItem.ID = CInt(row("ID"))
                aItem.Text = CStr(row("Label"))
                Me.cboState.Items.Add(aItem)
            Next

            For Each row In Me.tblAssetSources.Rows
                aItem = New cComboItem
                aItem.ID = CInt(row("ID"))
                aItem.Text = CStr(row("Label"))
                Me.cboSource.Items.Add(aItem)
            Next

            For Each row In Me.tblAssetCategories.Rows
                aItem = New cComboItem
                aItem.ID = CInt(row("ID"))
                aItem.Text = CStr(row("Label"))
                Me.cboCategory.Items.Add(aItem)
            Next
            Me.cboState.SelectedIndex = 0
            Me.cboSource.SelectedIndex = 0
            Me.cboCategory.SelectedIndex = 0
        Catch ex As Exception
            Exc = ex.Message
        End Try

        ' Errors are logged and then shown, the same pattern used by most methods below.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Reads the lookup lists, the saved draft and the acquisition date bounds on one open
    ''' connection. The connection is closed in Finally even on failure.
    ''' </summary>
    Private Sub GetLookupData()
        Exc = ""
        Try
            ' The dataset is cleared first so that the lookup results land at table indexes 0, 1
            ' and 2, which are read below.
            ClearDataset()
            cmdSP.CommandText = "usp_GetAsseLookups"
            adGen.SelectCommand = cmdSP
            ' The connection is opened explicitly so the two fills and the scalar queries all run
            ' on it. A data adapter leaves an already open connection open.
            Conn.Open()
            adGen.Fill(dsGen)
            cmdSP.CommandText = "usp_GetAssetsTemp"
            adGen.Fill(dsGen, "temp")

            tblAssetStates = dsGen.Tables(0)
            tblAssetSources = dsGen.Tables(1)
            tblAssetCategories = dsGen.Tables(2)
            AssetsTemp = dsGen.Tables("temp")

            ' Create-new mode bounds the date only by the latest existing acquisition date. Edit
            ' mode uses the latest date among lower ids and the earliest among higher ids. For
            ' example, editing id 5 between id 4 (1 March) and id 6 (10 March) gives PrevDate 1
            ' March and NextDate 10 March.
            If mFormState = FormStates.CreateNew Then
                cmdTXT.CommandText = "SELECT MAX(DateAcquisition) FROM tblAssets"
                PrevDate = cmdTXT.ExecuteScalar()
                NextDate = Nothing
            Else
                cmdTXT.CommandText = "SELECT MAX(DateAcquisition) FROM tblAssets WHERE idAsset<" & mIdAsset & " ORDER BY idAsset ASC"
                PrevDate = cmdTXT.ExecuteScalar()
                cmdTXT.CommandText = "SELECT MIN(DateAcquisition) FROM tblAssets WHERE idAsset>" & mIdAsset & " ORDER BY idAsset DESC"
                Me.NextDate = cmdTXT.ExecuteScalar()
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' Clears the parameters so the next caller of the shared stored-procedure command
            ' starts with an empty collection.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Being public, it can be called on an open form to switch it to another asset. It loads the
    ''' row, refreshes the date bounds and fills the fields.
    ''' </summary>
    Public Sub LoadAsset(ByVal FormState As FormStates, ByVal IdAsset As Integer, ByVal GridRow As DataRow)
        Dim asset As DataRow = Nothing

        Exc = ""
        mFormState = FormState
        mIdAsset = IdAsset
        mGridRow = GridRow
        SelRow = Nothing
        Me.Text = "Μητρώο παγίων (επεξεργασία)"
        Try
            ' Grid selection is ignored while loading. Adding to the draft is disabled because the
            ' draft holds only new entries.
            IsPopulating = True
            btnAddToTemp.Enabled = False
            cmdTXT.CommandText = "SELECT * FROM tblAssets WHERE idAsset=" & mIdAsset
            adGen.SelectCommand = cmdTXT
            ClearDataset()
            Conn.Open()
            adGen.Fill(dsGen, "asset")
            ' Taking Rows(0) raises an error when the id does not exist. That error is caught and
            ' reported, and IsPopulating then stays True.
            asset = dsGen.Tables("asset").Rows(0)

            cmdTXT.CommandText = "SELECT MAX(DateAcquisition) FROM tblAssets WHERE idAsset<" & mIdAsset & " ORDER BY idAsset ASC"
            PrevDate = cmdTXT.ExecuteScalar
            cmdTXT.CommandText = "SELECT MIN(DateAcquisition) FROM tblAssets WHERE idAsset>" & mIdAsset & " ORDER BY idAsset DESC"
            NextDate = cmdTXT.ExecuteScalar

            ' SelectComboItem leaves the combo unchanged when the stored id is not among its
            ' items.
            SelectComboItem(cboState, CInt(asset("idAssetState")))
            SelectComboItem(cboSource, CInt(asset("idAssetSource")))
            SelectComboItem(cboCategory, CInt(asset("idAssetCategory")))

            txtComments.Text = CStr(asset("Comments"))
            txtDescr.Text = CStr(asset("Descr"))
            Me.DateAcquisition.Value = CDate(asset("DateAcquisition"))

            Me.DateAcquisition.Enabled = True

            ' Saving is enabled only after the whole row has loaded successfully.
            fMain.btnSave.Enabled = True
            IsPopulating = False
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Binds the draft to the grid. It is called again after a commit to rebind the reloaded or
    ''' emptied table.
    ''' </summary>
    Private Sub BuildGrid()
        Dim Col As DataGridViewColumn
        Dim row As DataRow = Nothing
        Dim TempRows() As DataRow = Nothing

        Exc = ""
        Try
            ' Overwrites idAsset with local numbers 1..n so that draft rows can be found with
            ' Select("idAsset=n") even when the stored values are not unique. TempAssetID ends at
            ' n.
            Me.TempAssetID = 0
            For Each row In Me.AssetsTemp.Rows
                Me.TempAssetID += 1
                row("idAsset") = Me.TempAssetID
            Next

            Me.grdAssets.DataSource = Me.AssetsTemp
            ' The grid is sorted by acquisition date, the same order the commit prompt announces.
            Me.grdAssets.Sort(Me.grdAssets.Columns("DateAcquisition"), System.ComponentModel.ListSortDirection.Ascending)
            Me.grdAssets.Columns("idAsset").Visible = False
            Me.grdAssets.Columns("idAssetState").Visible = False
            Me.grdAssets.Columns("idAssetSource").Visible = False
            Me.grdAssets.Columns("idAssetCategory").Visible = False

            Me.grdAssets.Columns("DateAcquisition").HeaderText = "Ημερ. κτήσης"
            Me.grdAssets.Columns("Descr").HeaderText = "Περιγραφή"
            Me.grdAssets.Columns("AssetState").HeaderText = "Κατάσταση"
            Me.grdAssets.Columns("AssetSource").HeaderText = "Προέλευση"
            Me.grdAssets.Columns("AssetCategory").HeaderText = "Κατηγορία"
            Me.grdAssets.Columns("Comments").HeaderText = "Παρατηρήσεις"

            Me.grdAssets.Columns("DateAcquisition").DefaultCellStyle.Format = "dd/MM/yyyy"

            Me.grdAssets.Columns("DateAcquisition").Width = 100
            Me.grdAssets.Columns("Descr").Width = 200
            Me.grdAssets.Columns("AssetState").Width = 120
            Me.grdAssets.Columns("AssetSource").Width = 120
            Me.grdAssets.Columns("AssetCategory").Width = 120
            Me.grdAssets.Columns("Comments").Width = 120

            ' Header clicks do not sort the grid, and cells cannot be edited in place; changes go
            ' through the form fields and AddToTemp.
            For Each Col In Me.grdAssets.Columns
                Col.SortMode = DataGridViewColumnSortMode.Programmatic
                Col.ReadOnly = True
            Next

            ' Clears the automatic first-row selection so that no draft row appears chosen after
            ' binding.
            Me.grdAssets.ClearSelection()
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Can be reached from the worker thread through SaveAssetsTemp during a commit, so it
    ''' re-enters itself on the UI thread via Invoke.
    ''' </summary>
    Private Sub ShowTempSumary()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf ShowTempSumary))
            Exit Sub
        End If
        Dim AssetReimbursements As Decimal
        AssetReimbursements = 0

        ' Shows the draft row count, or "0" when the draft table has not been loaded.
        If AssetsTemp IsNot Nothing Then
            Me.lblTempSumary.Text = "Πρόχειρο:: πλήθος παγίων: " & AssetsTemp.Rows.Count
        Else
            Me.lblTempSumary.Text = "Πρόχειρο:: πλήθος παγίων: " & "0"
        End If
    End Sub

#End Region

#Region "CRUD"

    ''' <summary>
    ''' Runs every check and gathers all failure messages so one dialog lists them together. Only
    ''' the date check is delegated, to CompareDates with the stored bounds and the current mode.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim result As clsCompareResult
        Dim Msg As String
        Dim IsValid As Boolean = True

        Msg = ""
        result = CompareDates(DateAcquisition.Value, PrevDate, NextDate, mFormState, Purposes.ASSETS, Nothing)
        IsValid = result.Result
        ' The CompareDates message is appended whether or not that check passed.
        Msg = Msg & result.Message & vbCrLf

        ' The combos are checked by Text, not SelectedItem, so typed values that are not in the
        ' list pass.
        If Trim(cboSource.Text).Length = 0 Then
            IsValid = False
            Msg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει προέλευση." & vbCrLf
        End If

        If Trim(cboState.Text).Length = 0 Then
            IsValid = False
            Msg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει κατάσταση." & vbCrLf
        End If

        If Trim(cboCategory.Text).Length = 0 Then
            IsValid = False
            Msg &= "Δεν έχετε επιλέξει ή πληκτρολογήσει κατηγορία." & vbCrLf
        End If

        If Trim(txtDescr.Text).Length = 0 Then
            IsValid = False
            Msg &= "Δεν έχετε πληκτρολογήσει περιγραφή." & vbCrLf
        End If

        If Not IsValid Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & Msg, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        Return IsValid
    End Function

    ''' <summary>
    ''' Validates, confirms and then sends the fields to usp_SaveAsset. In create-new mode mIdAsset
    ''' is 0; in edit mode it is the asset's id.
    ''' </summary>
    Public Sub Save()
        Dim idAsset As Long = 0
        Dim paramState, paramSource, paramCategory, paramDescr, paramComments As VistaDBParameter
        Dim paramDate, paramID As VistaDBParameter

        ' Blocked while a commit is running, because that would share the stored-procedure command
        ' with the worker.
        If IsInserting Then Exit Sub

        Exc = ""
        Try
            If Not FieldsValid() Then Exit Sub
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        If mFormState = FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο πάγιο." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία του παγίου." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        ' Parameter sizes match the text limits used for the draft in SaveAssetsTemp and
        ' CreateAssets.
        paramID = New VistaDBParameter("@idAsset", VistaDBType.Int, 4, 1)
        paramState = New VistaDBParameter("@AssetState", VistaDBType.NChar, 50, 1)
        paramSource = New VistaDBParameter("@AssetSource", VistaDBType.NChar, 50, 1)
        paramCategory = New VistaDBParameter("@AssetCategory", VistaDBType.NChar, 50, 1)
        paramDate = New VistaDBParameter("@DateAcquisition", VistaDBType.DateTime)
        paramDescr = New VistaDBParameter("@Descr", VistaDBType.NChar, 400, 1)
        paramComments = New VistaDBParameter("@Comments", VistaDBType.NChar, 100, 1)
        idAsset = 0

        Try
            Me.DateAcquisition.Focus()

            paramID.Value = mIdAsset
            paramState.Value = Trim(cboState.Text)
            paramSource.Value = Trim(cboSource.Text)
            paramCategory.Value = Trim(cboCategory.Text)
            paramDate.Value = DateAcquisition.Value
            paramDescr.Value = Trim(txtDescr.Text)
            paramComments.Value = Trim(txtComments.Text)

            cmdSP.CommandText = "usp_SaveAsset"
            ' Parameters are added before the connection opens. The Finally block clears them on
            ' every exit path, including the Exit Sub below.
            cmdSP.Parameters.AddRange(New VistaDBParameter() {paramID, paramState, paramSource, paramCategory, paramDate, paramDescr, paramComments})

            Conn.Open()

            ' The date bounds are read again on the open connection and the fields re-validated
            ' just before executing. This makes the check use the current database rows instead of
            ' the bounds read when the form opened.
            If mFormState = FormStates.CreateNew Then
                cmdTXT.CommandText = "SELECT MAX(DateAcquisition) FROM tblAssets"
                PrevDate = cmdTXT.ExecuteScalar()
                NextDate = Nothing
            Else
                cmdTXT.CommandText = "SELECT MAX(DateAcquisition) FROM tblAssets WHERE idAsset<" & mIdAsset & " ORDER BY idAsset ASC"
                PrevDate = cmdTXT.ExecuteScalar()
                cmdTXT.CommandText = "SELECT MIN(DateAcquisition) FROM tblAssets WHERE idAsset>" & mIdAsset & " ORDER BY idAsset DESC"
                Me.NextDate = cmdTXT.ExecuteScalar()
            End If

            If Not FieldsValid() Then Exit Sub
            ' The procedure returns the saved asset's id. A value of 0 or less is treated as
            ' failure and reported as an unspecified error below.
            idAsset = CLng(cmdSP.ExecuteScalar)

            If idAsset > 0 Then
                If mFormState = FormStates.CreateNew Then
                    LogUserAction(UserActions.CreateAssset, "ΠΑΓΙΟ " & idAsset, False)
                Else
                    LogUserAction(UserActions.UpdateAsset, "ΠΑΓΙΟ " & idAsset, False)
                End If
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        ' After a successful create, the form clears for the next entry. After an edit, the index
        ' form, if open, refreshes that asset.
        If idAsset > 0 Then
            If mFormState = FormStates.CreateNew Then
                CreateNew()
            Else
                If fAssetsIndex IsNot Nothing Then fAssetsIndex.UpdateAsset(mIdAsset)
            End If

            MsgBox("Η καταχώρηση του παγίου ολοκληρώθηκε επιτυχώς.", MsgBoxStyle.Information, "Επιτυχία")
        Else
            LogError(New StackTrace, Me.Name, "Απροσδιόριστο σφάλμα", "")
            MsgBox("Απροσδιόριστο σφάλμα", MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub CreateNew()
        ClearFields()
    End Sub

    ''' <summary>
    ''' Puts the form into create-new mode with empty fields and no selected draft row. This mode is
    ''' also the starting point after each save, delete or commit.
    ''' </summary>
    Public Sub ClearFields()
        mFormState = FormStates.CreateNew
        mIdAsset = 0
        SelRow = Nothing

        txtComments.Text = ""
        txtDescr.Text = ""

        ' Keeps the previous date when chkPersistDate is checked. Otherwise it uses today, or 31
        ' December of the budget year when the current year is a different year.
        If Not chkPersistDate.Checked Then
            If Date.Now.Year <> Organization.Budget.BudgetYear Then
                DateAcquisition.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            Else
                DateAcquisition.Value = Date.Now

            End If
        End If

        btnAddToTemp.Enabled = True
        ' Index 0 selects the blank item, and the Text is then cleared as well so that no typed
        ' value is left behind.
        cboState.SelectedIndex = 0
        cboSource.SelectedIndex = 0
        cboCategory.SelectedIndex = 0

        cboState.Text = ""
        cboSource.Text = ""
        cboCategory.Text = ""

        Me.Text = "Μητρώο παγίων (νέα καταχώρηση)"
        ' Restores the add caption; ShowTempData changes it to the update caption.
        btnAddToTemp.Text = "Προσθήκη στο πρόχειρο"

        ShowTempSumary()

        DateAcquisition.Focus()
    End Sub
#End Region

#Region "Temp management grid"

    ''' <summary>
    ''' Reports whether the draft already holds a row equal to the fields, and only when no draft
    ''' row is selected; while updating, it returns False. Empty fields are left out of the filter,
    ''' so they match any value.
    ''' </summary>
    Private Function TempRowExist() As Boolean
        Dim result As Boolean = False
        Dim TempRows() As DataRow = Nothing
        Dim str As String = ""

        Exc = ""
        Try
            If SelRow Is Nothing Then
                ' Single quotes are doubled to escape them inside the DataTable.Select filter. For
                ' example, state "Good" and description "Desk" give " AssetState = 'Good'  AND
                ' Descr = 'Desk'  AND DateAcquisition = '…'".
                If Trim(cboState.Text).Length > 0 Then str = " AssetState = '" & Trim(cboState.Text).Replace("'", "''") & "' "
                If Trim(cboSource.Text).Length > 0 Then
                    If str.Length = 0 Then
                        str = " AssetSource = '" & Trim(cboSource.Text).Replace("'", "''") & "' "
                    Else
                        str &= " AND AssetSource = '" & Trim(cboSource.Text).Replace("'", "''") & "' "
                    End If
                End If

                If Trim(cboCategory.Text).Length > 0 Then
                    If str.Length = 0 Then
                        str = " AssetCategory = '" & Trim(cboCategory.Text).Replace("'", "''") & "' "
                    Else
                        str &= " AND AssetCategory = '" & Trim(cboCategory.Text).Replace("'", "''") & "' "
                    End If
                End If

                If Trim(txtDescr.Text).Length > 0 Then
                    If str.Length = 0 Then
                        str = " Descr = '" & Trim(txtDescr.Text).Replace("'", "''") & "' "
                    Else
                        str &= " AND Descr = '" & Trim(txtDescr.Text).Replace("'", "''") & "' "
                    End If
                End If

                If Trim(txtComments.Text).Length > 0 Then
                    If str.Length = 0 Then
                        str = " Comments = '" & Trim(txtComments.Text).Replace("'", "''") & "' "
                    Else
                        str &= " AND Comments = '" & Trim(txtComments.Text).Replace("'", "''") & "' "
                    End If
                End If

                If str.Length = 0 Then
                    ' The date is always part of the filter and is compared as FormatDateSimple
                    ' text, the same text AddToTemp stores.
                    str = " DateAcquisition = '" & DateAcquisition.Value.ToString(FormatDateSimple) & "' "
                Else
                    str &= " AND DateAcquisition = '" & DateAcquisition.Value.ToString(FormatDateSimple) & "' "
                End If

                TempRows = AssetsTemp.Select(str)
                result = TempRows.Length > 0
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Adds the fields to the in-memory draft, or overwrites the selected draft row. Nothing
    ''' reaches the database until SaveAssetsTemp runs.
    ''' </summary>
    Private Sub AddToTemp()
        Dim TempRow As DataRow = Nothing
        Dim TempRows() As DataRow = Nothing

        If IsInserting Then Exit Sub

        If Not FieldsValid() Then Exit Sub

        If TempRowExist() Then
            ' An error in TempRowExist has already been reported, so the duplicate prompt is
            ' skipped in that case.
            If Exc.Length = 0 Then
                If MsgBox("Υπάρχει στο πρόχειρο ήδη μία εγγραφή με τα ίδια ακριβώς στοιχεία." & vbCrLf & "Θέλετε ωστόσο να γίνει προσθήκη στο πρόχειρο;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
            End If
        End If

        Exc = ""
        Try
            ' Blocks grid selection events while the bound grid picks up the new or changed row,
            ' so ShowTempData does not run in the middle of the update.
            Me.IsPopulating = True
            Me.DateAcquisition.Focus()

            If SelRow Is Nothing Then
                Me.TempAssetID += 1
                TempRow = AssetsTemp.NewRow
                TempRow("idAsset") = TempAssetID
                ' SelectedItem is Nothing when the text was typed and not picked. The id is then
                ' stored as 0 and only the label columns keep the value, which ShowTempData relies
                ' on to restore typed text.
                If Me.cboState.SelectedItem Is Nothing Then
                    TempRow("idAssetState") = 0
                Else
                    TempRow("idAssetState") = CType(Me.cboState.SelectedItem, cComboItem).ID
                End If
                If Me.cboSource.SelectedItem Is Nothing Then
                    TempRow("idAssetSource") = 0
                Else
                    TempRow("idAssetSource") = CType(Me.cboSource.SelectedItem, cComboItem).ID
                End If
                If Me.cboCategory.SelectedItem Is Nothing Then
                    TempRow("idAssetcategory") = 0
                Else
                    TempRow("idAssetcategory") = CType(Me.cboCategory.SelectedItem, cComboItem).ID
                End If

                TempRow("AssetState") = Trim(Me.cboState.Text)
                TempRow("AssetSource") = Trim(Me.cboSource.Text)
                TempRow("AssetCategory") = Trim(Me.cboCategory.Text)

                TempRow("DateAcquisition") = Me.DateAcquisition.Value.ToString(FormatDateSimple)
                TempRow("Descr") = Trim(Me.txtDescr.Text)
                TempRow("Comments") = Trim(Me.txtComments.Text)

                AssetsTemp.Rows.Add(TempRow)
            Else
                ' Finds the draft row by the local id held in the selected grid row. SelRow stays
                ' set, so later adds keep overwriting the same row until ClearFields runs.
                TempRow = Me.AssetsTemp.Select("idAsset=" & SelRow.Cells("idAsset").Value)(0)
                If Me.cboState.SelectedItem Is Nothing Then
                    TempRow("idAssetState") = 0
                Else
                    TempRow("idAssetState") = CType(Me.cboState.SelectedItem, cComboItem).ID
                End If
                If Me.cboSource.SelectedItem Is Nothing Then
                    TempRow("idAssetSource") = 0
                Else
                    TempRow("idAssetSource") = CType(Me.cboSource.SelectedItem, cComboItem).ID
                End If
                If Me.cboCategory.SelectedItem Is Nothing Then
                    TempRow("idAssetcategory") = 0
                Else
                    TempRow("idAssetcategory") = CType(Me.cboCategory.SelectedItem, cComboItem).ID
                End If

                TempRow("AssetState") = Trim(Me.cboState.Text)
                TempRow("AssetSource") = Trim(Me.cboSource.Text)
                TempRow("AssetCategory") = Trim(Me.cboCategory.Text)

                TempRow("DateAcquisition") = Me.DateAcquisition.Value.ToString(FormatDateSimple)
                TempRow("Descr") = Trim(Me.txtDescr.Text)
                TempRow("Comments") = Trim(Me.txtComments.Text)
            End If

            Dim row As DataGridViewRow
            For Each row In Me.grdAssets.Rows
                row.ReadOnly = True
            Next


            ShowTempSumary()
            Me.IsPopulating = False
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Searches the items by ID and selects the first match, setting Text to match. Every item must
    ''' be a cComboItem for the loop cast to succeed.
    ''' </summary>
    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)
        Dim item As cComboItem

        For Each item In CBO.Items
            If item.ID = ID Then
                CBO.SelectedItem = item
                CBO.Text = item.Text
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the selected draft row into the fields. Draft rows are new assets, so the form
    ''' switches to create-new mode and bounds the date only by the latest saved acquisition date.
    ''' </summary>
    Private Sub ShowTempData()
        Dim TempRow As DataRow = Nothing
        Dim TempRows() As DataRow = Nothing

        Exc = ""
        Try
            mFormState = FormStates.CreateNew
            cmdTXT.CommandText = "SELECT MAX(DateAcquisition) FROM tblAssets"
            Conn.Open()
            PrevDate = cmdTXT.ExecuteScalar()
            NextDate = Nothing
            Me.Text = "Μητρώο παγίων (νέα καταχώρηση)"
            btnAddToTemp.Text = "Ενημέρωση προχείρου"
            ClearDataset()

            TempRow = AssetsTemp.Select("idAsset=" & SelRow.Cells("idAsset").Value)(0)
            ' An id above 0 means the value was picked from the list; 0 means it was typed, so the
            ' stored label is written back as text.
            If TempRow("idAssetState") > 0 Then
                SelectComboItem(cboState, CInt(TempRow("idAssetState")))
            Else
                cboState.Text = CStr(TempRow("AssetState"))
            End If

            If TempRow("idAssetSource") > 0 Then
                SelectComboItem(cboSource, CInt(TempRow("idAssetSource")))
            Else
                cboSource.Text = CStr(TempRow("AssetSource"))
            End If

            If TempRow("idAssetCategory") > 0 Then
                SelectComboItem(cboCategory, CInt(TempRow("idAssetCategory")))
            Else
                cboCategory.Text = CStr(TempRow("AssetCategory"))
            End If

            txtDescr.Text = CStr(TempRow("Descr"))
            txtComments.Text = CStr(TempRow("Comments"))
            ' The stored date is parsed back into the date picker, which fires
            ' DateAcquisition_ValueChanged.
            DateAcquisition.Value = CDate(TempRow("DateAcquisition"))

            fMain.btnSave.Enabled = True

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

#End Region

#Region "Temp to Asset conversion"

    ''' <summary>
    ''' Runs on the worker thread. It first saves the draft, then reloads it from the database,
    ''' inserts each row as a new asset and finally empties the draft table and the in-memory draft.
    ''' </summary>
    Private Sub CreateAssets()
        Dim param, paramState, paramSource, paramCategory, paramDescr, paramComments As VistaDBParameter
        Dim paramDate, paramID As VistaDBParameter
        Dim Done As Integer = 0
        Dim FirstID As Long = 0
        Dim LastID As Long = 0
        Dim ID As Long
        Dim FirstDate, LastDate As Decimal
        Dim CMD As VistaDBCommand
        Dim CMDTXT As VistaDBCommand
        Dim DATACommand As VistaDBDataAdapter
        Dim DATA As DataSet
        Dim Con As VistaDBConnection
        Dim DR As DataRow = Nothing

        If IsAborted Then Exit Sub

        UpdateProgress("Αποθήκευση προχείρου...")
        ' The dialog is suppressed because this runs off the UI thread. A failure leaves Exc set,
        ' which skips the commit below.
        SaveAssetsTemp(True)
        UpdateProgress("Αποθήκευση προχείρου ολοκληρώθηκε.")
        Threading.Thread.Sleep(500)
        If IsAborted Then Exit Sub

        If Exc.Length = 0 Then
            FirstDate = Nothing
            LastDate = Nothing
            Done = 0
            FirstID = 0
            LastID = 0
            Con = Nothing
            CMD = Nothing
            CMDTXT = Nothing
            DATACommand = Nothing
            DATA = Nothing
            Exc = ""

            paramID = New VistaDBParameter("@idAsset", VistaDBType.Int, 4, 1)
            paramState = New VistaDBParameter("@AssetState", VistaDBType.NChar, 50, 1)
            paramSource = New VistaDBParameter("@AssetSource", VistaDBType.NChar, 50, 1)
            paramCategory = New VistaDBParameter("@AssetCategory", VistaDBType.NChar, 50, 1)
            paramDate = New VistaDBParameter("@DateAcquisition", VistaDBType.DateTime)
            paramDescr = New VistaDBParameter("@Descr", VistaDBType.NChar, 400, 1)
            paramComments = New VistaDBParameter("@Comments", VistaDBType.NChar, 100, 1)
            ID = 0

            If IsAborted Then Exit Sub
            Try
                ' Uses its own connection, built from the shared connection string, and its own
                ' commands instead of the shared objects.
                Con = New VistaDBConnection
                CMD = New VistaDBCommand
                CMDTXT = New VistaDBCommand
                DATACommand = New VistaDBDataAdapter
                DATA = New DataSet

                Con.ConnectionString = Conn.ConnectionString
                CMD.CommandType = CommandType.StoredProcedure
                CMDTXT.CommandType = CommandType.Text
                CMD.Connection = Con
                CMDTXT.Connection = Con

                IsPopulating = True
                CMD.Parameters.Clear()
                If IsAborted Then Exit Sub

                CMD.CommandText = "usp_GetAssetsTemp"
                DATACommand.SelectCommand = CMD
                UpdateProgress("Ανάκτηση προχείρου.")
                Threading.Thread.Sleep(500)
                Con.Open()
                DATACommand.Fill(DATA, "temp")
                ' AssetsTemp now points at the reloaded table. The grid stays bound to the
                ' previous table until BuildGrid rebinds it in BGW_RunWorkerCompleted.
                AssetsTemp = DATA.Tables("temp")

                CMD.Parameters.AddRange(New VistaDBParameter() {paramID, paramState, paramSource, paramCategory, paramDate, paramDescr, paramComments})
                CMD.CommandText = "usp_SaveAsset"

                UpdateProgress("Προετοιμασία....")
                Threading.Thread.Sleep(500)
                LogUserAction(UserActions.InitiateAssetsFromTemp, "", False)

                For Each DR In AssetsTemp.Rows
                    ' An abort exits here, leaving the rows inserted so far in tblAssets and the
                    ' AssetsTemp table still holding the whole draft. The Finally block still
                    ' closes the connection.
                    If IsAborted Then Exit Sub

                    ' Id 0 makes usp_SaveAsset create a new asset for each draft row.
                    paramID.Value = 0
                    paramState.Value = DR("AssetState")
                    paramSource.Value = DR("AssetSource")
                    paramCategory.Value = DR("AssetCategory")
                    paramDate.Value = DR("DateAcquisition")
                    paramDescr.Value = DR("Descr")
                    paramComments.Value = DR("Comments")

                    ID = CLng(CMD.ExecuteScalar)
                    Done += 1
                    ' Tracks the first and last returned ids for the log. For example, three rows
                    ' returning 41, 42 and 43 log a range from 41 to 43, with progress reaching 3
                    ' of 3.
                    If FirstID = 0 Then FirstID = ID
                    LastID = ID

                    UpdateProgress("Καταχωρήθηκαν " & Done & " από " & AssetsTemp.Rows.Count & " πάγια.")
                Next

                LogUserAction(UserActions.CreateAssetsFromTemp, "ΑΠΟ " & FirstID & " ΕΩΣ " & LastID, False)
                UpdateProgress("Η καταχώρηση ολοκληρώθηκε.")
                Threading.Thread.Sleep(500)
                UpdateProgress("Εκκαθάριση προχείρου...")
                Threading.Thread.Sleep(300)
                ' The draft is emptied in both the database and memory only after every row has
                ' been inserted.
                CMDTXT.CommandText = "DELETE FROM AssetsTemp"
                CMDTXT.ExecuteNonQuery()
                Me.AssetsTemp.Clear()
                SelRow = Nothing
                UpdateProgress("Ολοκληρώθηκε.")
                Threading.Thread.Sleep(300)
            Catch ex As Exception
                Exc = ex.Message
            Finally
                Con.Close()
                CMD.Parameters.Clear()
            End Try
            IsPopulating = False

            ' Errors are only logged here. BGW_RunWorkerCompleted shows them on the UI thread.
            If Exc.Length > 0 Then LogError(New StackTrace, Me.Name, Exc, "")
        End If
    End Sub

    ''' <summary>
    ''' Locks the toolbar, menu, grid and input panel, resets IsAborted and then starts the worker,
    ''' which calls CreateAssets.
    ''' </summary>
    Private Sub PrepareToCreateAssets()
        PROG.Show()
        PROG.Hint = "Επισημοποίηση. Παρακαλώ περιμένετε..."
        PROG.Progress = ""
        Me.IsInserting = True
        fMain.btnNew.Enabled = False
        fMain.btnSave.Enabled = False
        Me.btnAddToTemp.Enabled = False
        Me.MNU.Enabled = False
        Me.grdAssets.Enabled = False
        Me.IsAborted = False
        ClearFields()
        Me.pnlTop.Enabled = False
        Me.BGW.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Invoke is synchronous, so the worker waits until the label has been updated.
    ''' </summary>
    Private Sub UpdateProgress(ByVal MSG As String)

        If PROG.InvokeRequired Then
            Dim myUpdate As New DLGProgress(AddressOf UpdateProgress)
            Me.Invoke(myUpdate, New Object() {MSG})
        Else
            PROG.Progress = MSG
        End If
    End Sub

    Private Sub BGW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        CreateAssets()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the commit, whether it finished, failed or was aborted.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        PROG.Hide()
        ' BuildGrid resets Exc, so the worker's error is saved before the call and restored after
        ' it.
        Dim WorkExc As String = Exc
        BuildGrid()
        Exc = WorkExc

        IsInserting = False
        fMain.btnNew.Enabled = True
        fMain.btnSave.Enabled = True
        Me.btnAddToTemp.Enabled = True
        Me.MNU.Enabled = True
        Me.grdAssets.Enabled = True
        Me.pnlTop.Enabled = True

        ' The success message is skipped when the commit was aborted.
        If Exc.Length > 0 Then
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ClearFields()
            If Not IsAborted Then
                MsgBox("Όλα τα πάγια καταχωρήθηκαν με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            End If
        End If
    End Sub

#End Region

#Region "Temp management"

    ''' <summary>
    ''' Replaces the database draft with the in-memory one: it deletes every row, then inserts each
    ''' draft row through usp_CreateAssetTemp with both its ids and its labels. An empty draft
    ''' leaves the table empty.
    ''' </summary>
    Private Sub SaveAssetsTemp(Optional ByVal SupressDialog As Boolean = False)
        Dim paramState, paramSource, paramCategory, paramDescr, paramComments As VistaDBParameter
        Dim paramIdState, paramIdSource, paramIdCategory, paramDate As VistaDBParameter
        Dim CMD As VistaDBCommand
        Dim CMDTXT As VistaDBCommand
        Dim DATACommand As VistaDBDataAdapter
        Dim DATA As DataSet
        Dim Con As VistaDBConnection
        Dim DR As DataRow = Nothing

        paramIdState = New VistaDBParameter("@idAssetState", VistaDBType.Int, 4, 1)
        paramIdSource = New VistaDBParameter("@idAssetSource", VistaDBType.Int, 4, 1)
        paramIdCategory = New VistaDBParameter("@idAssetCategory", VistaDBType.Int, 4, 1)
        paramState = New VistaDBParameter("@AssetState", VistaDBType.NChar, 50, 1)
        paramSource = New VistaDBParameter("@AssetSource", VistaDBType.NChar, 50, 1)
        paramCategory = New VistaDBParameter("@AssetCategory", VistaDBType.NChar, 50, 1)
        paramDate = New VistaDBParameter("@DateAcquisition", VistaDBType.DateTime)
        paramDescr = New VistaDBParameter("@Descr", VistaDBType.NChar, 400, 1)
        paramComments = New VistaDBParameter("@Comments", VistaDBType.NChar, 100, 1)

        Con = Nothing
        CMD = Nothing
        CMDTXT = Nothing
        DATACommand = Nothing
        DATA = Nothing
        Exc = ""

        Try
            Con = New VistaDBConnection
            CMD = New VistaDBCommand
            CMDTXT = New VistaDBCommand
            DATACommand = New VistaDBDataAdapter
            DATA = New DataSet

            Con.ConnectionString = Conn.ConnectionString
            CMD.CommandType = CommandType.StoredProcedure
            CMDTXT.CommandType = CommandType.Text
            CMD.Connection = Con
            CMDTXT.Connection = Con

            CMD.CommandText = "usp_CreateAssetTemp"
            CMD.Parameters.AddRange(New VistaDBParameter() {paramIdState, paramIdSource, paramIdCategory, paramState, paramSource, paramCategory, paramDate, paramDescr, paramComments})

            Con.Open()
            CMDTXT.CommandText = "DELETE FROM AssetsTemp"
            CMDTXT.ExecuteNonQuery()

            ' The local idAsset is not sent; the stored draft carries only lookup ids, labels,
            ' date and text.
            For Each DR In AssetsTemp.Rows
                paramIdState.Value = DR("idAssetState")
                paramIdSource.Value = DR("idAssetSource")
                paramIdCategory.Value = DR("idAssetCategory")
                paramState.Value = DR("AssetState")
                paramSource.Value = DR("AssetSource")
                paramCategory.Value = DR("AssetCategory")
                paramDate.Value = DR("DateAcquisition")
                paramDescr.Value = DR("Descr")
                paramComments.Value = DR("Comments")
                CMD.ExecuteNonQuery()
            Next
            ShowTempSumary()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Con.Close()
            CMD.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            ' CreateAssets passes True because it runs on the worker thread, where dialogs are not
            ' shown.
            If Not SupressDialog Then MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            If Not SupressDialog Then MsgBox("Το πρόχειρο αποθηκεύτηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected row only from the in-memory draft; the database draft changes at the
    ''' next save. Nothing is removed unless exactly one row has that local id.
    ''' </summary>
    Private Sub DeleteTempRow()
        Dim TempRows() As DataRow = Nothing

        Exc = ""
        Try
            TempRows = AssetsTemp.Select("idAsset=" & SelRow.Cells("idAsset").Value)
            If TempRows.Length = 1 Then AssetsTemp.Rows.Remove(TempRows(0))
            SelRow = Nothing
            ClearFields()
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Empties only the in-memory draft; the database draft is emptied at the next save or by a
    ''' commit.
    ''' </summary>
    Private Sub ClearTempAssets()

        Exc = ""
        Try
            AssetsTemp.Clear()
            SelRow = Nothing
            ClearFields()
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

#End Region

#Region "Export"

    Private Sub ExportData()
        Dim export As clsExcelExport
        Dim result As clsExcelExport.ExportResults

        ' Exports the in-memory draft, using the grid's columns, to the chosen file.
        export = New clsExcelExport(AssetsTemp, Me.grdAssets.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListTempAssets)
        result = export.ExportToExcel

        Select Case result
            Case clsExcelExport.ExportResults.Success : MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse : MsgBox(String.Concat("Η εξαγωγή ακυρώθηκε επειδή το αρχείο ", vbNewLine, ExportFile, vbNewLine, "είναι σε χρήση."), MsgBoxStyle.Exclamation, MSGActCancel)
            ' A failed export shows the current Exc text.
            Case clsExcelExport.ExportResults.Failed : MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select
    End Sub

#End Region

#Region "Events"

    Private Sub btnAddToTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToTemp.Click
        AddToTemp()
    End Sub

    Private Sub txtDescr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescr.KeyDown
        ' Swallows Enter so the key is never passed on to the description box.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub grdAssets_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdAssets.DataBindingComplete
        ' Clears the selection the grid makes by default after binding, so no draft row appears
        ' chosen.
        Me.grdAssets.ClearSelection()
    End Sub

    Private Sub DateAcquisition_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateAcquisition.ValueChanged
        ' A future acquisition date is reset to today, formatted with FormatDateSimple and parsed
        ' back.
        If Date.Compare(DateAcquisition.Value, Date.Now) > 0 Then DateAcquisition.Value = CDate(Date.Now.ToString(FormatDateSimple))
    End Sub

    Private Sub grdAssets_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdAssets.SelectionChanged
        ' Ignored during loads and draft updates. Otherwise the selected row is loaded into the
        ' fields, and an empty selection returns the form to a blank new entry.
        If IsPopulating Then Exit Sub

        If Me.grdAssets.SelectedRows.Count > 0 Then
            SelRow = Me.grdAssets.SelectedRows(0)
            ShowTempData()
        Else
            ClearFields()
        End If
    End Sub

    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Delete needs exactly one selected row; commit and export need at least one draft row.
        Me.mnuDelete.Enabled = Me.grdAssets.SelectedRows.Count = 1
        Me.mnuCreateAssets.Enabled = Me.grdAssets.Rows.Count > 0
        Me.mnuExportToExcel.Enabled = Me.grdAssets.Rows.Count > 0
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If MsgBox("Πρόκειται να διαγραφεί η επιλεγμένη εγγραφή. Ωστόσο, το πρόχειρο θα ενημερωθεί μόνο όταν θα κάνετε Αποθήκευση προχείρου." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteTempRow()
        End If
    End Sub

    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        SaveFL.FileName = ""

        If SaveFL.ShowDialog = Windows.Forms.DialogResult.OK Then
            ExportFile = SaveFL.FileName
            ExportData()
        End If
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        SaveAssetsTemp()
    End Sub

    Private Sub mnuEmpty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmpty.Click
        If MsgBox("Πρόκειται να αδειάσει το πρόχειρο. Ωστόσο, το πρόχειρο θα ενημερωθεί μόνο όταν θα κάνετε Αποθήκευση προχείρου." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ClearTempAssets()
        End If
    End Sub

    ''' <summary>
    ''' A confirmed commit runs in the background through PrepareToCreateAssets.
    ''' </summary>
    Private Sub mnuCreateAssets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateAssets.Click
        If MsgBox("Έχετε επιλέξει την καταχώρηση όλων των παγίων από το πρόχειρο. Τα πάγια θα καταχωρηθούν με βάση την ημερομηνία κατά αύξουσα σειρά." & vbCrLf & vbCrLf & "Προτείνουμε να δημιουργήσετε αντίγραφο ασφαλείας πριν την ενέργεια αυτή." & vbCrLf & "Θλεκετε να συνεχίσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            PrepareToCreateAssets()
        End If
    End Sub

#End Region

End Class
