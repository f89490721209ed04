Imports System
Imports System.ComponentModel
Imports VistaDB.Provider
Imports System.Text
Imports System.Collections.Generic
Imports System.IO
Imports Ionic.Zip
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Threading
Imports Globals
Imports System.Web
Imports System.Web.Services.Protocols

''' <summary>
''' MDI child form that lists the labor outcome records of the current budget, filters them, marks
''' them deleted or rejected, and exchanges them with the online service on a BackgroundWorker. The
''' worker has three jobs chosen by WorkerState: check for new data, download it, and upload local
''' changes. The check result in DSResponse is handed to the download run, which RunWorkerCompleted
''' starts after the user confirms. Shared module members (Conn, CMDTXT, CMDSP, adGen, dsGen,
''' STRGen, Exc) carry connections, commands and errors between methods, so only one database step
''' may use them at a time.
''' </summary>
Public Class frmWFSendReceive
    ''' <summary>
    ''' Selects the branch BGW_DoWork runs; callers set it before RunWorkerAsync and ResetWorker
    ''' returns it to Idle.
    ''' </summary>
    Public Enum WorkerStates
        Idle = 0
        CheckForNewData = 1
        GetData = 2
        UploadData = 3
    End Enum
    ''' <summary>
    ''' Mirrors the main toolbar's Delete button state; grdItems_SelectionChanged sets it, and
    ''' DataBindingComplete resets it to False.
    ''' </summary>
    Public CanDelete As Boolean
    Private Delegate Sub DLGGridRow()
    ''' <summary>
    ''' Reused builder for the WHERE filter; Criteria empties it before each use.
    ''' </summary>
    Private StrCriteria As StringBuilder
    ''' <summary>
    ''' Lookup tables from PopulateCombos, plus tblItems, the grid's current search result.
    ''' </summary>
    Private tblBudgetCodes, tblOutcomeTypes, tblInvoiceTypes, tblCumulators, tblLabors, tblItems As DataTable
    ''' <summary>
    ''' Result of the service check, kept between the CheckForNewData run and the GetData run that
    ''' imports its Outcomes and Suppliers tables.
    ''' </summary>
    Private DSResponse As DataSet
    ''' <summary>
    ''' Read by BGW_DoWork on the worker thread and by BGW_RunWorkerCompleted on the UI thread to
    ''' pick the same branch.
    ''' </summary>
    Private WorkerState As WorkerStates
    Private Delegate Sub DLGProgress(ByVal MSG As String)
    Private ExportFile As String
    ''' <summary>
    ''' isPopulating silences grid and combo handlers while code changes them; IsWorking stays True
    ''' from the start of a worker job until ResetWorker.
    ''' </summary>
    Private isPopulating, IsWorking As Boolean
    ''' <summary>
    ''' Saved column order (FieldName, INDX rows) loaded by SQL and applied by BuildGrid; Nothing
    ''' means no saved order.
    ''' </summary>
    Private DVColumns As DataView
    ''' <summary>
    ''' Progress panel centered in pnlTop and shown during worker jobs; UpdateProgress sets its
    ''' text.
    ''' </summary>
    Private PROG As uProgress
    ''' <summary>
    ''' Download outcome: "" after a full run, otherwise the first service reply to
    ''' SetOutcomeASDownloaded that was not "OK".
    ''' </summary>
    Private UpdateResponse As String
    ''' <summary>
    ''' Rows to upload, copied on the UI thread before the worker starts; Nothing makes the upload
    ''' send every pending row instead.
    ''' </summary>
    Private SelectedRows As List(Of DataGridViewRow)
    ''' <summary>
    ''' Upload outcome: the service reply, "NOCHANGES" when nothing was pending, or "" when no reply
    ''' was obtained.
    ''' </summary>
    Private DateUPDRet As String
    ''' <summary>
    ''' Init runs after InitializeComponent because it uses the designer's combos, grid and panels.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Init()
    End Sub
    ''' <summary>
    ''' Records this form as the active one before the shared button-state refresh.
    ''' </summary>
    Private Sub frmWFSendReceive_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        myMod.ActivatedForm = Me
        myMod.ButtonStates()
    End Sub
    ''' <summary>
    ''' While a worker job runs, the user must confirm closing or the close is cancelled; otherwise
    ''' the form unregisters itself and re-enables its main menu item.
    ''' </summary>
    Private Sub frmWFSendReceive_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not myMod.fWFSendReceive Is Nothing Then
            ' IsWorking is True from PrepareToUploadSelected or CheckFornewData until ResetWorker.
            If IsWorking = True Then
                If MsgBox("Υπάρχουν αυτή τη στιγμή εργασίες σε εξέληξη και με το κλείσιμο αυτή της φόρμας θα τερματιστούν." & vbCrLf & "Θέλετε οπωσδήποτε να κλείσετε τη φόρμα αυτή;", MsgBoxStyle.YesNo, "Εργασίες σε εξέλιξη") = MsgBoxResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' Undoes the registration made in Load, using the same "fWFSendReceive" key.
        If myMod.LoadedForms.Count > 0 Then myMod.RemoveForm("fWFSendReceive")
        myMod.Deactivating()
        myMod.fMain.mnuSendReceive.Enabled = True
        myMod.fWFSendReceive = Nothing
    End Sub
    ''' <summary>
    ''' Disables the main menu item that opens this form; FormClosing enables it again. Import from
    ''' a zip file stays hidden.
    ''' </summary>
    Private Sub frmWFSendReceive_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.MdiParent = myMod.fMain
        Me.Text = "Αποστολή / παραλαβή κινήσεων"
        myMod.fMain.mnuSendReceive.Enabled = False
        mnuImport.Visible = False
        myMod.LoadedForms.Add(Me, "fWFSendReceive")
    End Sub
    ''' <summary>
    ''' Order matters: the progress panel exists first, PopulateCombos fills the lookups and runs an
    ''' empty search that builds the grid columns, then ClearFields resets the filters and
    ''' CheckLocalChanges sets the Send All button.
    ''' </summary>
    Private Sub Init()
        StrCriteria = New StringBuilder
       
        grdItems.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdItems.AllowUserToOrderColumns = True
        grdItems.MultiSelect = True
        OFile.Title = "Εισαγωγή δεδομένων από αρχείο zip"
        OFile.Filter = "Αρχείο zip|*.zip"
        isPopulating = False
        PROG = New uProgress
        PROG.Visible = False
        pnlTop.Controls.Add(PROG)
        PROG.BringToFront()
        ' Centers the panel; the same three lines repeat before each worker job in case pnlTop was
        ' resized.
        PROG.Left = pnlTop.Width / 2 - PROG.Width / 2
        PROG.Top = pnlTop.Height / 2 - PROG.Height / 2

        CanDelete = False
        PopulateCombos()
        ClearFields()
        CheckLocalChanges()
    End Sub
    ''' <summary>
    ''' Counts records with unsent edits (hasChanges=1) or no reply yet (requestSatisfied=0) and
    ''' enables Send All only when the count is above zero; on a database error the button is left
    ''' as it was.
    ''' </summary>
    Public Sub CheckLocalChanges()
        Dim CNT As Integer = 0
        Exc = ""
        Try
            CMDTXT.CommandText = "SELECT COUNT(ID) FROM LaborOutcomes WHERE hasChanges=1 OR requestSatisfied=0"
            Conn.Open()
            ' With no such rows the scalar is 0, which disables the button.
            CNT = CMDTXT.ExecuteScalar
        Catch EX As Exception
            Exc = EX.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            btnSendAll.Enabled = CNT > 0
        End If
    End Sub
    ''' <summary>
    ''' Puts every combo back on its index-0 "all" item and sets the dates to the start and end of
    ''' today, but unchecked, so Criteria adds no date filter until the user ticks one.
    ''' </summary>
    Private Sub ClearFields()
        cboBudgetCodes.SelectedIndex = 0
        cboOutcomeTypes.SelectedIndex = 0
        cboInvoiceTypes.SelectedIndex = 0
        cboLabors.SelectedIndex = 0
        DateFrom.Value = Date.Now.ToString("dd/MM/yyyy 00:00")
        DateTo.Value = Date.Now.ToString("dd/MM/yyyy 23:59")
        DateFrom.Checked = False
        DateTo.Checked = False
        chkShowDeleted.Checked = False
      
    End Sub
    ''' <summary>
    ''' Loads the five lookup result sets of usp_GetOutcomeLaborLookups for the current budget into
    ''' the four filter combos and, on success, runs an empty search that lays out the grid.
    ''' </summary>
    Private Sub PopulateCombos()
        Dim ROW As DataRow = Nothing
        Dim ITM As cComboItem = Nothing
        Dim coll() As DataRow = Nothing
        ' Fixed Int parameter of size 4; its value is set to the current budget ID below.
        Dim PAR As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Exc = ""
        Try
            ' Stops cboBudgetCodes_SelectedIndexChanged from filtering outcome types while the
            ' combos are cleared and refilled.
            isPopulating = True
            cboOutcomeTypes.Items.Clear()
            cboBudgetCodes.Items.Clear()
            cboLabors.Items.Clear()
            cboInvoiceTypes.Items.Clear()
            ' Each combo starts with an ID-0 "all" item at index 0; Criteria only filters when
            ' SelectedIndex is above 0.
            cboBudgetCodes.Items.Add(New cComboItem("Όλα τα κεφάλαια προϋπολογισμού", 0))
            cboOutcomeTypes.Items.Add(New cComboItem("Όλες οι αιτιολογίες", 0))
            cboLabors.Items.Add(New cComboItem("Όλες οι μονάδες", 0))
            cboInvoiceTypes.Items.Add(New cComboItem("Όλα τα είδη παραστατικών", 0))
            ' dsGen is shared, so earlier tables are dropped before filling.
            myMod.ClearDataset()
            PAR.Value = Organization.Budget.IdBudget
            CMDSP.Parameters.Add(PAR)
            CMDSP.CommandText = "usp_GetOutcomeLaborLookups"
            adGen.SelectCommand = CMDSP
            Conn.Open()
            adGen.Fill(dsGen)
            ' The procedure's result sets come back in a fixed order and are named by position; a
            ' change to that order in the procedure would mix the lookups up.
            dsGen.Tables(0).TableName = "Codes"
            dsGen.Tables(1).TableName = "InvoiceTypes"
            dsGen.Tables(2).TableName = "OutcomeTypes"
            dsGen.Tables(3).TableName = "Cumulators"
            dsGen.Tables(4).TableName = "Labors"
            tblBudgetCodes = dsGen.Tables("Codes")
            tblOutcomeTypes = dsGen.Tables("OutcomeTypes")
            tblInvoiceTypes = dsGen.Tables("InvoiceTypes")
            tblCumulators = dsGen.Tables("Cumulators")
            tblLabors = dsGen.Tables("Labors")
            For Each ROW In tblInvoiceTypes.Rows
                ITM = New cComboItem(ROW)
                cboInvoiceTypes.Items.Add(ITM)
            Next
            For Each ROW In tblOutcomeTypes.Rows
                ITM = New cComboItem(ROW)
                cboOutcomeTypes.Items.Add(ITM)
            Next
            For Each ROW In tblLabors.Rows
                ITM = New cComboItem()
                ITM.Text = ROW.Item("Title")
                ITM.ID = ROW.Item("idLabor")
                cboLabors.Items.Add(ITM)
            Next
            ' Budget code text is "code: cumulator title \ title" when CumulateTo matches a
            ' cumulator's idDrawingBudget, else "code: title"; for example code 0211 whose
            ' CumulateTo finds cumulator "Heating" shows "0211: Heating \ Fuel".
            For Each ROW In tblBudgetCodes.Rows
                ITM = New cComboItem()
                ITM.ID = ROW.Item("idDrawingBudget")
                coll = tblCumulators.Select("idDrawingBudget=" & ROW.Item("CumulateTo"))
                If coll.Length > 0 Then
                    ITM.Text = ROW.Item("BudgetCode") & ": " & coll(0)("Title") & " \ " & ROW.Item("Title")
                Else
                    ITM.Text = ROW.Item("BudgetCode") & ": " & ROW.Item("Title")
                End If
                cboBudgetCodes.Items.Add(ITM)
            Next
            cboBudgetCodes.SelectedIndex = 0
            cboOutcomeTypes.SelectedIndex = 0
            cboInvoiceTypes.SelectedIndex = 0
            cboLabors.SelectedIndex = 0
            isPopulating = False
        Catch EX As Exception
            Exc = EX.Message
        Finally
            Conn.Close()
            ' CMDSP is shared, so the @idBudget parameter is removed whether or not the fill
            ' succeeded.
            CMDSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' isDummy True runs the query with WHERE 1 = 0, so the grid gets its columns but no
            ' rows.
            SearchItems(True)
        End If
    End Sub
    ''' <summary>
    ''' Stores the current column layout under the LaborOutcomes purpose; called only for user
    ''' column moves.
    ''' </summary>
    Private Sub SaveColumnOrder()
        Dim ORD As New clsGridColumnOrder(grdItems.Columns, clsGridColumnOrder.OrderPurposes.LaborOutcomes, -1)
        ORD.SaveColumnOrder()
    End Sub
    ''' <summary>
    ''' Refreshes DVColumns, which BuildGrid applies after binding.
    ''' </summary>
    Private Sub LoadColumnOrder()
        Dim ORD As New clsGridColumnOrder(grdItems.Columns, clsGridColumnOrder.OrderPurposes.LaborOutcomes, -1)
        DVColumns = ORD.LoadColumnOrder
    End Sub
    ''' <summary>
    ''' Builds " WHERE ..." from the filter controls, always ending with the current budget.
    ''' Example: budget code ID 5 selected, show-deleted unchecked, no dates gives " WHERE
    ''' LO.idDrawingBudget = 5 AND isDeleted = 0  AND idBudget=N"; with no filters and show-deleted
    ''' checked it is " WHERE idBudget=N".
    ''' </summary>
    Private Function Criteria() As String
        Dim FL, MD As String
        Dim DC As String = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        FL = ""
        MD = ""
        ' StrCriteria is a field, so leftovers from the previous search are removed first.
        StrCriteria.Remove(0, StrCriteria.Length)
        ' Each filter joins with " AND " only when something is already in the builder, so the
        ' first clause never starts with AND.
        If cboBudgetCodes.SelectedIndex > 0 Then
            StrCriteria.Append("LO.idDrawingBudget = " & CType(cboBudgetCodes.SelectedItem, cComboItem).ID)
        End If
        If cboOutcomeTypes.SelectedIndex > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("idOutcomeType = " & CType(cboOutcomeTypes.SelectedItem, cComboItem).ID)
            Else
                StrCriteria.Append(" AND idOutcomeType = " & CType(cboOutcomeTypes.SelectedItem, cComboItem).ID)
            End If
        End If
        If cboInvoiceTypes.SelectedIndex > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("idInvoiceType = " & CType(cboInvoiceTypes.SelectedItem, cComboItem).ID)
            Else
                StrCriteria.Append(" AND idInvoiceType = " & CType(cboInvoiceTypes.SelectedItem, cComboItem).ID)
            End If
        End If

        If cboLabors.SelectedIndex > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("LO.idLabor = " & CType(cboLabors.SelectedItem, cComboItem).ID)
            Else
                StrCriteria.Append(" AND LO.idLabor = " & CType(cboLabors.SelectedItem, cComboItem).ID)
            End If
        End If
        ' Deleted records are hidden unless the user asks for them.
        If Not chkShowDeleted.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" isDeleted = 0 ")
            Else
                StrCriteria.Append(" AND isDeleted = 0 ")
            End If
        End If
        ' DATEDIFF in days makes both ends inclusive: a record billed on the From day gives 0 and
        ' passes; so does one billed on the To day.
        If DateFrom.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("DATEDIFF(DAY,'" & DateFrom.Value().ToString(FormatDateSimple) & "',DateBill)>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value().ToString(FormatDateSimple) & "',DateBill)>=0")
            End If
        End If
        If DateTo.Checked Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append("DATEDIFF(DAY,DateBill,'" & DateTo.Value().ToString(FormatDateSimple) & "')>=0")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,DateBill,'" & DateTo.Value().ToString(FormatDateSimple) & "')>=0")
            End If
        End If
 
        ' The isDeleted clause alone is 14 characters, so any clause makes the length exceed 1.
        If StrCriteria.Length > 1 Then
            Return " WHERE " & StrCriteria.ToString & " AND idBudget=" & Organization.Budget.IdBudget
        Else
            Return " WHERE idBudget=" & Organization.Budget.IdBudget
        End If
    End Function
    ''' <summary>
    ''' Returns the grid query; STATE is selected as an empty column that SearchItems fills per row.
    ''' Calls LoadColumnOrder so BuildGrid has the saved layout.
    ''' </summary>
    Private Function SQL(ByVal isDummy As Boolean) As String
        ' STRGen is a shared builder and is emptied before reuse.
        STRGen.Remove(0, STRGen.Length)
        STRGen.Append("SELECT LO.idLabor,idOutcome,idOfficial,DateBill,WF.Title AS Labor,SUP.Title AS Supplier,SupAFM,")
        STRGen.Append("Amount,LOTP.Title AS OutcomeType,requestSatisfied,('') AS STATE,isApproved,isRejected,isCancelled,isDeleted,LO.hasChanges,SentStatus ")
        STRGen.Append(" FROM LaborOutcomes AS LO ")
        STRGen.Append(" JOIN WorkFlowLabors AS WF ")
        STRGen.Append(" ON LO.idLabor=WF.idLabor ")
        STRGen.Append(" JOIN LookupSuppliers AS SUP ")
        STRGen.Append(" ON LO.SupAFM=SUP.AFM ")
        STRGen.Append(" JOIN LookupOutcomeTypes AS LOTP ")
        STRGen.Append(" ON LO.idOutcomeType=LOTP.ID ")
        If isDummy Then
            ' Returns no rows while still giving the adapter the full column schema for BuildGrid.
            STRGen.Append(" WHERE 1 = 0 ")
        Else
            STRGen.Append(Criteria())
        End If
        LoadColumnOrder()
        Return STRGen.ToString()
    End Function

    ''' <summary>
    ''' Runs the grid query into dsGen "Items", composes the STATE text for each row, and binds the
    ''' result through BuildGrid. isPopulating stays True through BuildGrid so column moves and
    ''' selection changes made while binding are not handled as user actions.
    ''' </summary>
    Public Sub SearchItems(ByVal isDummy As Boolean)
        Dim ROW As DataRow = Nothing
        Exc = ""
        Try
            isPopulating = True
            myMod.ClearDataset()
            ' cmdTXT and CMDTXT are the same member, since Visual Basic names ignore case.
            cmdTXT.CommandText = SQL(isDummy)
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "Items")
            tblItems = dsGen.Tables("Items")
            For Each ROW In tblItems.Rows
                ' STATE starts with "answered" or "needs action" and gets one suffix per set flag;
                ' requestSatisfied=1 with isApproved=1 gives "ΑΠΑΝΤΗΘΗΚΕ / ΕΓΚΡΙΘΗΚΕ".
                If ROW("requestSatisfied") Then
                    ROW("STATE") = "ΑΠΑΝΤΗΘΗΚΕ"
                Else
                    ROW("STATE") = "ΑΠΑΙΤΕΙ ΕΝΕΡΓΕΙΑ"
                End If
                If ROW("isApproved") Then ROW("STATE") = ROW("STATE") & " / ΕΓΚΡΙΘΗΚΕ"
                If ROW("isRejected") Then ROW("STATE") = ROW("STATE") & " / ΑΠΟΡΡΙΦΘΗΚΕ"
                If ROW("isCancelled") Then ROW("STATE") = ROW("STATE") & " / ΑΚΥΡΩΘΗΚΕ"
                If ROW("isDeleted") Then ROW("STATE") = ROW("STATE") & " / ΔΙΑΓΡΑΦΗΚΕ"

            Next
        Catch EX As Exception
            Exc = EX.Message
        Finally
            Conn.Close()
            CMDSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrid()
        End If
        isPopulating = False
    End Sub
    ''' <summary>
    ''' Binds tblItems, hides the flag and key columns the coloring still reads, sets headers,
    ''' widths and formats, colors rows by state, then restores the saved column order or falls back
    ''' to query order.
    ''' </summary>
    Private Sub BuildGrid()
        Try
            grdItems.DataSource = tblItems

            grdItems.Columns("idLabor").Visible = False
            grdItems.Columns("SupAFM").Visible = False
            grdItems.Columns("isDeleted").Visible = False
            grdItems.Columns("isApproved").Visible = False
            grdItems.Columns("isRejected").Visible = False
            grdItems.Columns("isCancelled").Visible = False
            grdItems.Columns("requestSatisfied").Visible = False
            grdItems.Columns("hasChanges").Visible = False
            grdItems.Columns("SentStatus").Visible = False
            grdItems.Columns("idOutcome").HeaderText = "Α/Α"
            grdItems.Columns("idOfficial").HeaderText = "Ένταλμα"
            grdItems.Columns("DateBill").HeaderText = "Ημερομηνία"
            grdItems.Columns("Labor").HeaderText = "Μονάδα"
            grdItems.Columns("Supplier").HeaderText = "Προμηθευτής"
            grdItems.Columns("Amount").HeaderText = "Ποσό"
            grdItems.Columns("OutcomeType").HeaderText = "Αιτιολογία"
            grdItems.Columns("STATE").HeaderText = "Κατάσταση"
            grdItems.Columns("Labor").Width = 150
            grdItems.Columns("Supplier").Width = 150
            grdItems.Columns("OutcomeType").Width = 140
            grdItems.Columns("STATE").Width = 220
            grdItems.Columns("idOutcome").Width = 60
            grdItems.Columns("idOfficial").Width = 60
            grdItems.Columns("Amount").Width = 90
            grdItems.Columns("DateBill").Width = 80
            grdItems.Columns("DateBill").DefaultCellStyle.Format = "dd/MM/yyyy"
            grdItems.Columns("Amount").DefaultCellStyle.Format = "C"
            Dim COL As Object
            Dim rw As Object
            ' Every column is read-only; changes go through the menu actions or the outcome form.
            For Each COL In grdItems.Columns
                COL.ReadOnly = True
            Next
            ' Checks run in order and the last matching one sets the color: a row both deleted and
            ' cancelled ends DarkGray with strikeout, and one approved and rejected ends Maroon.
            For Each rw In grdItems.Rows
                If rw.Cells("isApproved").Value Then
                    rw.DefaultCellStyle.ForeColor = Color.DarkGreen
                End If
                If rw.Cells("isDeleted").Value Then
                    rw.DefaultCellStyle.ForeColor = Color.Gray
                    rw.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
                End If
                If rw.Cells("isRejected").Value Then
                    rw.DefaultCellStyle.ForeColor = Color.Maroon
                End If
                If rw.Cells("isCancelled").Value Then
                    rw.DefaultCellStyle.ForeColor = Color.DarkGray
                End If
            Next
            ' Moves in this loop raise ColumnDisplayIndexChanged, which does not save because
            ' isPopulating is True during SearchItems.
            If Not DVColumns Is Nothing Then
                For Each ROW As DataRowView In DVColumns
                    ' Saved names without a matching column are skipped, so a saved layout with an
                    ' old field does not throw.
                    If Not grdItems.Columns(ROW("FieldName")) Is Nothing Then
                        grdItems.Columns(ROW("FieldName").ToString).DisplayIndex = ROW("INDX")
                    End If
                Next
            Else
                ' Without a saved order, display indexes follow the column order of the query.
                Dim D As Integer = 0
                For Each COL In grdItems.Columns
                    COL.DisplayIndex = D : D = D + 1
                Next
            End If
            grdItems.ClearSelection()
            lblInfo.Text = "Κινήσεις: " & grdItems.Rows.Count
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Runs only after a successful bind, so Send All reflects the database after each
            ' search.
            CheckLocalChanges()
        End If
    End Sub
    ''' <summary>
    ''' Marks each selected record that is not approved as deleted with hasChanges=1, then offers to
    ''' upload the selection at once. Approved rows are silently left alone.
    ''' </summary>
    Public Sub Delete()
        Dim ROW As DataGridViewRow = Nothing
        ' The toolbar's Delete stays on while a check, download or upload runs.
        If IsWorking Then Exit Sub
        If MsgBox("Πρόκειται να σημανθούν οι επιλεγμένες κινήσεις ως διεγραμμένες." & vbCrLf & "Μετά την ενέργεια αυτή, οι κινήσεις αυτές δα θα μπορούν πια να ενταλματοποιηθούν." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Exc = ""
        Try
            Conn.Open()
            For Each ROW In grdItems.SelectedRows
                If Not ROW.Cells("isApproved").Value Then
                    CMDTXT.CommandText = "UPDATE LaborOutcomes SET isDeleted=1,hasChanges=1 WHERE idLabor=" & ROW.Cells("idLabor").Value & " AND idOutcome=" & ROW.Cells("idOutcome").Value
                    CMDTXT.ExecuteNonQuery()
                    ' When deleted rows are hidden, the bound row is deleted from tblItems so it
                    ' leaves the grid; otherwise it stays, restyled as deleted.
                    If chkShowDeleted.Checked = False Then
                        CType(ROW.DataBoundItem, DataRowView).Delete()
                    Else
                        ROW.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
                        ROW.DefaultCellStyle.ForeColor = Color.Gray
                        ' Keeps the hidden flag cell in step with the database for later menu
                        ' checks.
                        ROW.Cells("isDeleted").Value = True
                    End If
                End If
            Next
        Catch EX As Exception
            Exc = EX.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Refreshes Send All because the rows now have hasChanges=1.
            CheckLocalChanges()
            If MsgBox("Θέλετε να στείλετε τις αλλαγές στην ηλεκτρονική υπηρεσία τώρα;", MsgBoxStyle.YesNo, "Αλλαγές πτος αποστολή") = MsgBoxResult.Yes Then PrepareToUploadSelected(True)
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation and a reason, then marks each selected record that is not approved as
    ''' rejected with that reason and hasChanges=1, and offers to upload the selection.
    ''' </summary>
    Public Sub Reject()
        Dim ROW As DataGridViewRow = Nothing
        If MsgBox("Πρόκειται να σημανθούν οι επιλεγμένες κινήσεις ως απορριφθείσες." & vbCrLf & "Η ενέργεια αυτή κατά κανόνα γίνεται για να πραγματοποιήσει η μονάδα τις σχετικές διορθώσεις." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Dim sR As String = ""
        fRejectReason = New frmRejectReason
        fRejectReason.StartPosition = FormStartPosition.CenterScreen
        fRejectReason.ShowDialog()
        sR = fRejectReason.RejectReason
        fRejectReason = Nothing
        ' An empty reason, also when the dialog is closed without one, cancels before any change.
        If sR.Length = 0 Then Exit Sub
        Exc = ""
        Try
            Conn.Open()
            CMDTXT.Parameters.Clear()
            ' The reason is one named parameter reused by every UPDATE in the loop; the IDs are
            ' concatenated per row.
            CMDTXT.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@RejectReason", sR))
            For Each ROW In grdItems.SelectedRows
                If Not ROW.Cells("isApproved").Value Then
                    CMDTXT.CommandText = "UPDATE LaborOutcomes SET isRejected=1,hasChanges=1,RejectReason=@RejectReason WHERE idLabor=" & ROW.Cells("idLabor").Value & " AND idOutcome=" & ROW.Cells("idOutcome").Value
                    CMDTXT.ExecuteNonQuery()
                    ROW.DefaultCellStyle.ForeColor = Color.Maroon
                    ROW.Cells("isRejected").Value = True
                End If
            Next
        Catch EX As Exception
            Exc = EX.Message
        Finally
            Conn.Close()
            ' The parameter is removed in Finally so later CMDTXT users do not inherit it.
            CMDTXT.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            CheckLocalChanges()
            If MsgBox("Θέλετε να στείλετε τις αλλαγές στην ηλεκτρονική υπηρεσία τώρα;", MsgBoxStyle.YesNo, "Αλλαγές πτος αποστολή") = MsgBoxResult.Yes Then PrepareToUploadSelected(True)
        End If
    End Sub
    ''' <summary>
    ''' Imports records from a password-protected zip: extracts data.xsd to the temp folder, reads
    ''' it into a DataSet, checks its identity against the organization and an active labor unit,
    ''' then feeds each Outcomes row through usp_ImportLaborOutcome.
    ''' </summary>
    Private Sub ImportDataFromZipFile(ByVal ZipFileName As String)
        Dim TBL As DataTable
        Dim CNTR, CNTL As Integer
        Dim ROWOUT, ROWL As DataRow
        Dim DSIMPORT As DataSet = Nothing
        Dim DSNEW As DataSet = Nothing
        Dim ZIP As ZipEntry = Nothing
        Dim validFile As Boolean
        Dim XMLFileName As String = ""
        Dim USERRECORD As DataRow = Nothing
        Dim VALIDUSER As Boolean
        Dim USRROW As DataRow = Nothing
        Dim MSG As String = ""
        validFile = True
        VALIDUSER = True
        TBL = Nothing
        DSIMPORT = Nothing
        DSNEW = Nothing
        CNTR = 0
        CNTL = 0
        ROWOUT = Nothing
        ROWL = Nothing
        If MsgBox("Πρόκειται να πραγματοποιηθεί εισαγωγή στοιχείων από το συμπιεσμένο αρχείο που επιλέξατε. Αφού γίνει ο έλεγχος εγκυρότητας του αρχείου, θα ενημερωθούν όλες οι κινήσεις για τις οποίες θα βρεθούν οι αντίστοιχες εγγραφές." & vbCrLf & "Να πραγματοποιηθεί η εισαγωγή;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Exc = ""
        Try
            myMod.ClearDataset()
            ' Active labor units with their Code and PSW, used to match the identity inside the
            ' file.
            cmdTXT.CommandText = "SELECT idlabor,Code,PSW FROM WorkflowLabors WHERE isActive=1"
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "Labors")
            TBL = dsGen.Tables("Labors")
            XMLFileName = Globals.clsSettings.TempPath & "\data.xsd"
            Using zip1 As ZipFile = ZipFile.Read(ZipFileName)
                zip1.Password = ZipPassword
                zip1.Encryption = EncryptionAlgorithm.WinZipAes256
                For Each ZIP In zip1
                    ' Only the first entry named exactly "data.xsd" is extracted; any other entry
                    ' is ignored.
                    If ZIP.FileName.Equals("data.xsd") Then
                        ZIP.Extract(Globals.clsSettings.TempPath, ExtractExistingFileAction.OverwriteSilently)
                        Exit For
                    End If
                Next
            End Using
            ' A zip without data.xsd leaves DSIMPORT as Nothing, which reports the chosen file as
            ' invalid.
            If IO.File.Exists(XMLFileName) Then
                DSIMPORT = New DataSet
                ' The reader forbids DTDs and has no resolver, so the XML cannot pull in outside
                ' content.
                Using XR As System.Xml.XmlReader = System.Xml.XmlReader.Create(XMLFileName, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing})
                    DSIMPORT.ReadXml(XR, XmlReadMode.Auto)
                End Using
                ' A usable file needs both an Identity and an Outcomes table.
                validFile = Not DSIMPORT.Tables("Identity") Is Nothing
                validFile = validFile And Not DSIMPORT.Tables("Outcomes") Is Nothing
                If Not DSIMPORT.Tables("Identity") Is Nothing Then
                    ' The identity must be exactly one row whose AFM and WFAccessCode equal the
                    ' organization's and whose Code and PSW match exactly one active labor unit;
                    ' that unit's row supplies idLabor below.
                    VALIDUSER = DSIMPORT.Tables("Identity").Rows.Count = 1
                    If DSIMPORT.Tables("Identity").Rows.Count = 1 Then
                        USRROW = DSIMPORT.Tables("Identity").Rows(0)
                        VALIDUSER = VALIDUSER And CStr(USRROW("AFM")).Equals(myMod.Organization.AFM)
                        VALIDUSER = VALIDUSER And CStr(USRROW("WFAccessCode")).Equals(myMod.Organization.WFAccessCode)
                        VALIDUSER = VALIDUSER And TBL.Select("Code='" & CStr(USRROW("Code")) & "' AND PSW='" & CStr(USRROW("PSW")) & "'").Length = 1
                        If VALIDUSER Then USERRECORD = TBL.Select("Code='" & CStr(USRROW("Code")) & "' AND PSW='" & CStr(USRROW("PSW")) & "'")(0)
                    End If
                End If
            End If
            ' The extracted file is deleted even when validation fails; a failed delete is
            ' ignored.
            Try
                System.IO.File.Delete(XMLFileName)
            Catch ex1 As Exception
            End Try
        Catch EX As Exception
            Exc = EX.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            MsgBox("Συνέβη σφάλμα κατά την ανάγνωση του αρχείου δεδομένων." & vbCrLf & Exc, MsgBoxStyle.Critical, MSGError)
        Else
            If Not DSIMPORT Is Nothing Then
                If validFile Then
                    If VALIDUSER Then
                        Try
                            isPopulating = True
                            ' Rebuilds the CMDSP parameter list; the values set once here (user,
                            ' labor unit, SentStatus 0) are shared by every row of the loop.
                            PrepareCommand()
                            CNTR = DSIMPORT.Tables("Outcomes").Rows.Count
                            adGen.SelectCommand = cmdTXT
                            myMod.ClearDataset()
                            DSNEW = New DataSet
                            Conn.Open()
                            CMDSP.Parameters("@idUser").Value = LoggedUser.IdUser
                            CMDSP.Parameters("@idLabor").Value = USERRECORD("idLabor")
                            CMDSP.Parameters("@SentStatus").Value = 0
                            ' Each row of the file sets the per-row parameters and calls the
                            ' procedure once; the Title column feeds @Supplier.
                            For Each ROWOUT In DSIMPORT.Tables("Outcomes").Rows
                                CMDSP.Parameters("@idOutcome").Value = ROWOUT("idOutcome")
                                CMDSP.Parameters("@idBudget").Value = ROWOUT("idBudget")
                                CMDSP.Parameters("@idDrawingBudget").Value = ROWOUT("idDrawingBudget")
                                CMDSP.Parameters("@idOutcomeType").Value = ROWOUT("idOutcomeType")
                                CMDSP.Parameters("@idInvoiceType").Value = ROWOUT("idInvoiceType")
                                CMDSP.Parameters("@TaxPurpose").Value = ROWOUT("TaxPurpose")
                                CMDSP.Parameters("@DateBill").Value = ROWOUT("DateBill")
                                CMDSP.Parameters("@Amount").Value = ROWOUT("Amount")
                                CMDSP.Parameters("@FPA").Value = ROWOUT("FPA")
                                CMDSP.Parameters("@TaxPercent").Value = ROWOUT("TaxPercent")
                                CMDSP.Parameters("@StampPercent").Value = ROWOUT("StampPercent")
                                CMDSP.Parameters("@StampPercentTax").Value = ROWOUT("StampPercentTax")
                                CMDSP.Parameters("@StampPercentOGA").Value = ROWOUT("StampPercentOGA")
                                CMDSP.Parameters("@MTPYPercent").Value = ROWOUT("MTPYPercent")
                                CMDSP.Parameters("@MTPYStampPercent").Value = ROWOUT("MTPYStampPercent")
                                CMDSP.Parameters("@MTPYOGAPercent").Value = ROWOUT("MTPYOGAPercent")
                                CMDSP.Parameters("@IKAEmployerPercent").Value = ROWOUT("IKAEmployerPercent")
                                CMDSP.Parameters("@IKAEmployeePercent").Value = ROWOUT("IKAEmployeePercent")
                                CMDSP.Parameters("@SupAFM").Value = ROWOUT("SupAFM")
                                CMDSP.Parameters("@Representative").Value = ROWOUT("Representative")
                                CMDSP.Parameters("@Category").Value = ROWOUT("Category")
                                CMDSP.Parameters("@Supplier").Value = ROWOUT("Title")
                                CMDSP.Parameters("@Email").Value = ROWOUT("Email")
                                CMDSP.Parameters("@WebSite").Value = ROWOUT("WebSite")
                                CMDSP.Parameters("@Address").Value = ROWOUT("Address")
                                CMDSP.Parameters("@Comments").Value = ROWOUT("Comments")
                                CMDSP.Parameters("@Receipt").Value = ROWOUT("Receipt")
                                CMDSP.Parameters("@DOY").Value = ROWOUT("DOY")
                                CMDSP.Parameters("@CompanyType").Value = ROWOUT("CompanyType")
                                CMDSP.Parameters("@Phone").Value = ROWOUT("Phone")
                                CMDSP.Parameters("@Fax").Value = ROWOUT("Fax")
                                CMDSP.Parameters("@Mobile").Value = ROWOUT("Mobile")
                                CMDSP.ExecuteNonQuery()
                                ' CNTL counts successful calls; an error stops the loop, and rows
                                ' already sent stay written.
                                CNTL = CNTL + 1
                            Next
                        Catch EX As Exception
                            Exc = EX.Message
                        Finally
                            Conn.Close()
                        End Try
                        If Exc.Length > 0 Then
                            LogError(New StackTrace, Me.Name, Exc, "")
                            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
                            Exit Sub
                        Else
                            MsgBox("Η εισαγωγή των κινήσεων ολοκληρώθηκε με επιτυχία. Εισήχθησαν ή ενημερώθηκαν " & CNTL & " κινήσεις. Παρακαλούμε να κάνετε εκ νέου εύρεση ώστε να ανανεωθούν τα αποτελέσματα.", MsgBoxStyle.Information, "Επιτυχία")
                        End If
                    Else
                        MsgBox("Το αρχείο δεδομένων περιλαμβάνει στοιχεία τα οποία δεν αντιστοιχούν στην ταυτότητα του οργανισμού σας ή στην ταυτότητα ενεργής μονάδας!", MsgBoxStyle.Exclamation, MSGActCancel)
                    End If
                Else
                    MsgBox("Το αρχείο δεδομένων δεν είναι έγκυρο!", MsgBoxStyle.Exclamation, MSGActCancel)
                End If
            Else
                MsgBox("Το αρχείο που επιλέξατε δεν είναι έγκυρο!", MsgBoxStyle.Exclamation, MSGActCancel)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Starts an upload on the worker. With ForSelectedRows True it copies the grid's current
    ''' selection into SelectedRows; with False, SelectedRows is left as set, and the worker sends
    ''' all pending rows when it is Nothing.
    ''' </summary>
    Private Sub PrepareToUploadSelected(ByVal ForSelectedRows As Boolean)
        Dim ROW As Object
        ' Set first so grdItems_SelectionChanged exits early and cannot set SelectedRows to
        ' Nothing while the upload runs.
        isPopulating = True
        If ForSelectedRows Then
            SelectedRows = New List(Of DataGridViewRow)
            For Each ROW In grdItems.SelectedRows
                SelectedRows.Add(ROW)
            Next
        End If
        ' The buttons stay disabled until ResetWorker re-enables them in RunWorkerCompleted.
        IsWorking = True
        WorkerState = WorkerStates.UploadData
        btnSearch.Enabled = False
        btnReceive.Enabled = False
        btnSendAll.Enabled = False

        PROG.BringToFront()
        PROG.Left = pnlTop.Width / 2 - PROG.Width / 2
        PROG.Top = pnlTop.Height / 2 - PROG.Height / 2
        PROG.Show()
        ' BGW_DoWork reads WorkerState, set just above, to pick the upload branch.
        BGW.RunWorkerAsync()
    End Sub


    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        SearchItems(False)
    End Sub

    Private Sub btnClear_Click(sender As System.Object, e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub btnReceive_Click(sender As Object, e As System.EventArgs) Handles btnReceive.Click
        CheckFornewData()
    End Sub
   
    ''' <summary>
    ''' Sends every pending record; ForSelectedRows False does not fill SelectedRows.
    ''' </summary>
    Private Sub btnSendAll_Click(sender As System.Object, e As System.EventArgs) Handles btnSendAll.Click
        If MsgBox("Πρόκειται να πραγματοποιηθεί αποστολή όλων των κινήσεων που αναμένουν ενέργεια." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            PrepareToUploadSelected(False)
        End If
    End Sub


#Region "Grid popup menu"

    ''' <summary>
    ''' Opens the outcome form for the single selected row if none is open: CreateNew when
    ''' idOfficial is 0, Edit otherwise. The grid row is passed along as well.
    ''' </summary>
    Private Sub mnuOutcome_Click(sender As System.Object, e As System.EventArgs) Handles mnuOutcome.Click
        Dim ROW As DataGridViewRow = Nothing
        If fOutcomeLabor Is Nothing Then
            ' MNU_Opening enables this item only with exactly one row selected, so index 0 is that
            ' row.
            ROW = grdItems.SelectedRows(0)
            If ROW.Cells("idOfficial").Value = 0 Then
                fOutcomeLabor = New frmOutcomeLabor(FormStates.CreateNew, ROW.Cells("idOutcome").Value, ROW.Cells("idLabor").Value, ROW)
            Else
                fOutcomeLabor = New frmOutcomeLabor(FormStates.Edit, ROW.Cells("idOutcome").Value, ROW.Cells("idLabor").Value, ROW)
            End If
            fOutcomeLabor.StartPosition = FormStartPosition.CenterScreen
            fOutcomeLabor.MdiParent = fMain
            fOutcomeLabor.Show()
        End If
    End Sub

    Private Sub mnuSend_Click(sender As System.Object, e As System.EventArgs) Handles mnuSend.Click
        If MsgBox("Πρόκειται να πραγματοποιηθεί αποστολή των επιλεγμένων κινήσεων." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            PrepareToUploadSelected(True)
        End If
    End Sub

    Private Sub mnuReject_Click(sender As System.Object, e As System.EventArgs) Handles mnuReject.Click
        Reject()
    End Sub

    Private Sub mnuDelete_Click(sender As System.Object, e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub
    ''' <summary>
    ''' Every item starts disabled and is enabled from the selection, the busy flag, the budget's
    ''' active state and the user's rights.
    ''' </summary>
    Private Sub MNU_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        Dim HardCheck As Boolean = False
        Dim ROW As DataGridViewRow = Nothing
        mnuDelete.Enabled = False
        mnuOutcome.Enabled = False
        mnuReject.Enabled = False
        mnuSend.Enabled = False
        If grdItems.SelectedRows.Count > 0 Then
            If grdItems.SelectedRows.Count = 1 Then
                ROW = grdItems.SelectedRows(0)
                ' The outcome item needs exactly one selected row that is not deleted; its caption
                ' reads "Ενταλματοποίηση" for records not yet approved and "Ορθή επανάληψη -
                ' διόρθωση" for approved ones.
                If Not ROW.Cells("isDeleted").Value And Organization.Budget.IsActive And (LoggedUser.IsAdmin Or LoggedUser.EditData) Then
                    mnuOutcome.Enabled = True
                    If Not ROW.Cells("isApproved").Value Then
                        mnuOutcome.Text = "Ενταλματοποίηση"
                    Else
                        mnuOutcome.Text = "Ορθή επανάληψη - διόρθωση"
                    End If
                End If
            End If
            ' Any approved row in the selection blocks Delete and Reject for the whole selection;
            ' Send has no such check.
            For Each ROW In grdItems.SelectedRows
                If ROW.Cells("isApproved").Value Then HardCheck = True
            Next
            mnuDelete.Enabled = Not HardCheck And Not IsWorking And Organization.Budget.IsActive And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            mnuReject.Enabled = Not HardCheck And Not IsWorking And Organization.Budget.IsActive And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            mnuSend.Enabled = Not IsWorking And Organization.Budget.IsActive And (LoggedUser.IsAdmin Or LoggedUser.EditData)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Starts the check job; when it ends, RunWorkerCompleted may start the download job in the
    ''' same worker.
    ''' </summary>
    Private Sub CheckFornewData()
        IsWorking = True
        isPopulating = True
        btnSearch.Enabled = False
        WorkerState = WorkerStates.CheckForNewData
        btnReceive.Enabled = False
        btnSendAll.Enabled = False

        PROG.BringToFront()
        PROG.Left = pnlTop.Width / 2 - PROG.Width / 2
        PROG.Top = pnlTop.Height / 2 - PROG.Height / 2
        PROG.Show()
        BGW.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' BGW_DoWork calls this from its worker thread, where the control cannot be touched, so the
    ''' call is marshaled to the UI thread with Invoke and runs again there.
    ''' </summary>
    Private Sub UpdateProgress(ByVal MSG As String)
        If PROG.InvokeRequired Then
            Dim D As New DLGProgress(AddressOf UpdateProgress)
            Me.Invoke(D, New Object() {MSG})
        Else
            PROG.Progress = MSG
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, one branch per WorkerState, and keeps results in DSResponse,
    ''' UpdateResponse, DateUPDRet and Exc for BGW_RunWorkerCompleted. A caught error goes into Exc,
    ''' which the completed handler reports.
    ''' </summary>
    Private Sub BGW_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        Dim R As Integer = 0
        Dim ROW, ROWO As DataRow
        Dim ROWS() As DataRow
        Dim COL As DataColumn = Nothing
        Dim ROWF As DataRow = Nothing
        Dim PARROWS() As DataRow = Nothing
        Dim TB As String
        Dim ROWC As DataRow
        Dim ROWU As DataRow
        Dim DOWN As String
        Dim DS As DataSet
        Dim CNTU As Integer = 0
        ROWU = Nothing
        ROWO = Nothing
        ROWC = Nothing
        R = 0
        Dim CNTR, CNTA As Integer
        CNTA = 0
        Dim ROWS1() As DataRow
        CNTR = 0
        COL = Nothing
        ROWF = Nothing
        ROWS = Nothing
        ROWS1 = Nothing
        DOWN = ""
        TB = ""
        DS = Nothing
        Dim Rq As DataGridViewRow
        Exc = ""
        If WorkerState = WorkerStates.CheckForNewData Then
            Try
                UpdateProgress("Σύνδεση με ηλεκτρονική υπηρεσία...")
                ' Each progress message is followed by a short pause so the text stays visible
                ' before the next.
                Thread.Sleep(500)
                CreateWFService()
                R = WFSercice.Ping()
                ' A ping reply other than clsSettings.Pingresponse ends the branch without error,
                ' leaving DSResponse as before.
                If R = clsSettings.Pingresponse Then
                    UpdateProgress("Η υπηρεσία λειτουργεί κανονικά.")
                    Thread.Sleep(500)
                    UpdateProgress("Έλεγχος για νέες κινήσεις...")
                    Thread.Sleep(500)
                    ' The reply is either an Outcomes and Suppliers pair or a Messages table;
                    ' RunWorkerCompleted tells them apart.
                    DSResponse = WFSercice.GetDataNotDownloaed(Organization.AFM, Organization.WFAccessCode, WFPassword)
                End If
            Catch ERR As Exception
                Exc = ERR.Message
            End Try
        ElseIf WorkerState = WorkerStates.GetData Then
            Try
                isPopulating = True
                ' Both download and file import write through usp_ImportLaborOutcome with the
                ' parameter set built here.
                PrepareCommand()
                CNTR = DSResponse.Tables("Outcomes").Rows.Count()
                adGen.SelectCommand = cmdTXT
                ClearDataset()
                DS = New DataSet
                Conn.Open()
                For Each ROW In DSResponse.Tables("Outcomes").Rows
                    ' Each outcome must have a supplier row with its SupAFM; if not, indexing (0)
                    ' throws and the error ends the download, leaving earlier rows written.
                    ROWO = DSResponse.Tables("Suppliers").Select("AFM='" & ROW("SupAFM") & "'")(0)
                    CNTA = CNTA + 1
                    UpdateProgress("Εισαγωγή στοιχείου " & CNTA & " από " & CNTR)
                    Thread.Sleep(100)
                    ' Copies each outcome column into the parameter named "@" plus the column name
                    ' when one is found; DateBill and idUser are special-cased.
                    For Each COL In DSResponse.Tables("Outcomes").Columns
                        If COL.ColumnName.Equals("DateBill") Then
                            ' DateBill arrives as a Windows file time and is converted to a local
                            ' date string for the DateTime parameter.
                            CMDSP.Parameters("@DateBill").Value = Date.FromFileTime(ROW("DateBill")).ToString(FormatDateSimple)
                        ElseIf COL.ColumnName.Equals("idUser") Then
                            ' The downloaded user ID is replaced by the logged-in user.
                            CMDSP.Parameters("@idUser").Value = LoggedUser.IdUser
                        ElseIf Not CMDSP.Parameters("@" & COL.ColumnName) Is Nothing Then
                            CMDSP.Parameters("@" & COL.ColumnName).Value = ROW(COL.ColumnName)
                        End If
                    Next
                    PARROWS = DSResponse.Tables("Suppliers").Select("AFM='" & ROW("SupAFM") & "'")
                    ' The record is written, and the service told it was downloaded, only when its
                    ' supplier is found.
                    If PARROWS.Length > 0 Then
                        CMDSP.Parameters("@Representative").Value = PARROWS(0)("Representative")
                        CMDSP.Parameters("@Category").Value = PARROWS(0)("Category")
                        CMDSP.Parameters("@Supplier").Value = PARROWS(0)("Supplier")
                        CMDSP.Parameters("@Email").Value = PARROWS(0)("Email")
                        CMDSP.Parameters("@WebSite").Value = PARROWS(0)("WebSite")
                        CMDSP.Parameters("@Address").Value = PARROWS(0)("Address")
                        CMDSP.Parameters("@DOY").Value = PARROWS(0)("DOY")
                        CMDSP.Parameters("@CompanyType").Value = PARROWS(0)("CompanyType")
                        CMDSP.Parameters("@Phone").Value = PARROWS(0)("Phone")
                        CMDSP.Parameters("@Fax").Value = PARROWS(0)("Fax")
                        CMDSP.Parameters("@Mobile").Value = PARROWS(0)("Mobile")
                        CMDSP.ExecuteNonQuery()
                        UpdateResponse = WFSercice.SetOutcomeASDownloaded(ROW("ID"), WFPassword)
                        ' A reply other than "OK" stops the download at this record and leaves the
                        ' reply in UpdateResponse for the completed handler; Finally still closes
                        ' the connection.
                        If Not UpdateResponse.Equals("OK") Then Exit Sub
                    End If
                Next
                ' Cleared after a full loop; the completed handler treats an empty value as
                ' success.
                UpdateResponse = ""
            Catch EX As Exception
                Exc = EX.Message
            Finally
                Conn.Close()
                CMDSP.Parameters.Clear()
            End Try
        ElseIf WorkerState = WorkerStates.UploadData Then
            Try
                DateUPDRet = ""
                isPopulating = True
                ClearDataset()
                ' Each step below opens and closes the connection itself (an open here made them fail).
                If Not SelectedRows Is Nothing Then
                    UpdateProgress("Σύνδεση με ηλεκτρονική υπηρεσία...")
                    Thread.Sleep(500)
                    CreateWFService()
                    R = WFSercice.Ping()
                    If R = clsSettings.Pingresponse Then
                        UpdateProgress("Η υπηρεσία λειτουργεί κανονικά.")
                        Thread.Sleep(500)
                        UpdateProgress("Συλλογή στοιχείων...")
                        Thread.Sleep(500)
                        Dim IDOutcomes As String = ""
                        Dim IDLabors As String = ""
                        Dim IDPairs As String = ""
                        Dim Pairs As New List(Of VistaDB.Provider.VistaDBParameter)
                        ' Builds three filters from the selected rows. Rows at grid indexes 3 and
                        ' 7 with outcomes 12 and 15 in labor 2 give IDOutcomes "12,15,", IDLabors
                        ' "2,2," and IDPairs " OR (idOutcome=@O3 AND idLabor=@L3) OR
                        ' (idOutcome=@O7 AND idLabor=@L7)", with one parameter per value.
                        For Each Rq In SelectedRows
                            IDOutcomes = IDOutcomes & Rq.Cells("idOutcome").Value & ","
                            IDLabors = IDLabors & Rq.Cells("idLabor").Value & ","
                            ' Parameter names use the grid row index, which is unique within the
                            ' selection, so no two pairs share a name.
                            IDPairs = IDPairs & " OR (idOutcome=@O" & Rq.Index & " AND idLabor=@L" & Rq.Index & ")"
                            Pairs.Add(New VistaDB.Provider.VistaDBParameter("@O" & Rq.Index, Rq.Cells("idOutcome").Value))
                            Pairs.Add(New VistaDB.Provider.VistaDBParameter("@L" & Rq.Index, Rq.Cells("idLabor").Value))
                        Next
                        ' An empty selection builds nothing; DateUPDRet then stays "" and the
                        ' completed handler reports an empty response.
                        If IDOutcomes.Length > 0 And IDLabors.Length > 0 Then
                            ' Drops the trailing comma and wraps the lists, giving " (12,15) " and
                            ' " (2,2) " in the example above.
                            IDOutcomes = IDOutcomes.Substring(0, IDOutcomes.LastIndexOf(","))
                            IDLabors = IDLabors.Substring(0, IDLabors.LastIndexOf(","))
                            IDOutcomes = " (" & IDOutcomes & ") "
                            IDLabors = " (" & IDLabors & ") "
                            Try
                                ClearDataset()
                                DS = New DataSet
                                cmdTXT.Parameters.Clear()
                                cmdTXT.Parameters.AddRange(Pairs.ToArray())
                                ' Substring(4) strips the leading " OR " so the pairs read
                                ' "(idOutcome=@O3 AND idLabor=@L3) OR ..."; the IN lists narrow
                                ' the rows and the pairs keep only the exact outcome and labor
                                ' combinations.
                                cmdTXT.CommandText = "SELECT idOfficial,idOutcome,idLabor,isDeleted,isApproved,isRejected,isCancelled,requestSatisfied,RejectReason,idDrawingBudget,idOutcomeType,idInvoiceType FROM LaborOutcomes " & _
                                                     " WHERE idOutcome IN " & IDOutcomes & " AND idLabor IN " & IDLabors & " AND (" & IDPairs.Substring(4) & ") And idBudget = " & Organization.Budget.IdBudget
                                adGen.SelectCommand = cmdTXT
                                Conn.Open()
                                adGen.Fill(DS, "Outcomes")
                            Catch EX As Exception
                                Exc = EX.Message
                            Finally
                                Conn.Close()
                                cmdTXT.Parameters.Clear()
                            End Try
                            If Exc.Length = 0 Then
                                CNTA = 0
                                ' If none of the selected rows exist in the current budget,
                                ' nothing is sent and DateUPDRet stays "".
                                CNTR = DS.Tables("Outcomes").Rows.Count
                                If CNTR > 0 Then
                                    UpdateProgress("Αποστολή στοιχείων...")
                                    Thread.Sleep(500)
                                    ' The whole Outcomes table goes to the service in one call;
                                    ' its string reply decides the next step.
                                    DateUPDRet = WFSercice.UpdateOutcomesState(Organization.AFM, DS, Organization.WFAccessCode, WFPassword)
                                    ' A non-empty reply with no "ERROR" in it counts as success
                                    ' and is stored as DateUPD on the sent rows.
                                    If DateUPDRet.Length > 0 AndAlso DateUPDRet.IndexOf("ERROR") = -1 Then
                                        UpdateProgress("Οριστικοποίηση...")
                                        Thread.Sleep(500)
                                        Try
                                            CMDTXT.Parameters.Clear()
                                            CMDTXT.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@DateUPD", DateUPDRet))
                                            ' The same pair parameters are added again because the
                                            ' previous Finally cleared them from cmdTXT, which is
                                            ' the same command.
                                            CMDTXT.Parameters.AddRange(Pairs.ToArray())
                                            ' Marks the sent rows as having no pending changes and
                                            ' a reply received, so CheckLocalChanges no longer
                                            ' counts them.
                                            CMDTXT.CommandText = "UPDATE LaborOutcomes SET hasChanges=0,requestSatisfied=1,DateUPD=@DateUPD WHERE idOutcome IN " & IDOutcomes & " AND idLabor IN " & IDLabors & " AND (" & IDPairs.Substring(4) & ") And idBudget = " & Organization.Budget.IdBudget
                                            Conn.Open()
                                            CMDTXT.ExecuteNonQuery()
                                            UpdateProgress("Ολοκληρώθηκε.")
                                            Thread.Sleep(500)
                                        Catch EX As Exception
                                            Exc = EX.Message
                                        Finally
                                            Conn.Close()
                                            CMDTXT.Parameters.Clear()
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    UpdateProgress("Σύνδεση με ηλεκτρονική υπηρεσία...")
                    Thread.Sleep(500)
                    CreateWFService()
                    R = WFSercice.Ping()
                    If R = clsSettings.Pingresponse Then
                        UpdateProgress("Η υπηρεσία λειτουργεί κανονικά.")
                        Thread.Sleep(500)
                        UpdateProgress("Συλλογή στοιχείων...")
                        Thread.Sleep(500)
                        Try
                            ClearDataset()
                            DS = New DataSet
                            ' Pending means hasChanges=1 or requestSatisfied=0, in the current
                            ' budget only.
                            cmdTXT.CommandText = "SELECT idOfficial,idOutcome,idLabor,isDeleted,isApproved,isRejected,isCancelled,requestSatisfied,RejectReason,idDrawingBudget,idOutcomeType,idInvoiceType FROM LaborOutcomes " & _
                                                     " WHERE (hasChanges=1 OR requestSatisfied=0) And idBudget = " & Organization.Budget.IdBudget
                            adGen.SelectCommand = cmdTXT
                            Conn.Open()
                            adGen.Fill(DS, "Outcomes")
                        Catch EX As Exception
                            Exc = EX.Message
                        Finally
                            Conn.Close()
                        End Try
                        If Exc.Length = 0 Then
                            CNTA = 0
                            CNTR = DS.Tables("Outcomes").Rows.Count
                            If CNTR > 0 Then
                                UpdateProgress("Αποστολή στοιχείων...")
                                Thread.Sleep(500)
                                DateUPDRet = WFSercice.UpdateOutcomesState(Organization.AFM, DS, Organization.WFAccessCode, WFPassword)
                                ' A reply containing "ERROR" skips the local update and is shown
                                ' by the completed handler.
                                If DateUPDRet.Length > 0 Then
                                    If DateUPDRet.IndexOf("ERROR") = -1 Then
                                        UpdateProgress("Οριστικοποίηση...")
                                        Thread.Sleep(500)
                                        Try
                                            CMDTXT.Parameters.Clear()
                                            CMDTXT.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@DateUPD", DateUPDRet))
                                            ' Clears the pending state with the same filter used
                                            ' to pick the rows that were sent.
                                            CMDTXT.CommandText = "UPDATE LaborOutcomes SET hasChanges=0,requestSatisfied=1,DateUPD=@DateUPD WHERE (hasChanges=1 OR requestSatisfied=0) And idBudget = " & Organization.Budget.IdBudget
                                            Conn.Open()
                                            CMDTXT.ExecuteNonQuery()
                                            UpdateProgress("Ολοκληρώθηκε.")
                                            Thread.Sleep(500)
                                        Catch EX As Exception
                                            Exc = EX.Message
                                        Finally
                                            Conn.Close()
                                            CMDTXT.Parameters.Clear()
                                        End Try
                                    End If
                                End If
                            Else
                                ' Lets the completed handler tell "nothing pending" apart from an
                                ' empty service reply.
                                DateUPDRet = "NOCHANGES"
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                Exc = ex.Message
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds CMDSP for usp_ImportLaborOutcome with every parameter name and type; callers then
    ''' set values by name. Clearing first stops repeated calls from adding duplicates.
    ''' </summary>
    Private Sub PrepareCommand()
        CMDSP.Parameters.Clear()
        CMDSP.CommandText = "usp_ImportLaborOutcome"
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idOutcome", VistaDB.VistaDBType.BigInt, 8, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idOfficial", VistaDB.VistaDBType.BigInt, 8, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idlabor", VistaDB.VistaDBType.Int, 4, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idDrawingBudget", VistaDB.VistaDBType.Int, 4, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idOutcomeType", VistaDB.VistaDBType.Int, 4, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idInvoiceType", VistaDB.VistaDBType.Int, 4, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@TaxPurpose", VistaDB.VistaDBType.Int, 4, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idUser", VistaDB.VistaDBType.Int, 4, 1))
        ' DateTime, Money and Float parameters take no fixed size, unlike the Int, BigInt, Bit and
        ' Char ones.
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@DateBill", VistaDB.VistaDBType.DateTime))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Amount", VistaDB.VistaDBType.Money))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@FPA", VistaDB.VistaDBType.Money))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@TaxPercent", VistaDB.VistaDBType.Float))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@StampPercent", VistaDB.VistaDBType.Float))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@StampPercentTax", VistaDB.VistaDBType.Float))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@StampPercentOGA", VistaDB.VistaDBType.Float))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@isApproved", VistaDB.VistaDBType.Bit, 1, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@requestSatisfied", VistaDB.VistaDBType.Bit, 1, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@isDeleted", VistaDB.VistaDBType.Bit, 1, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@isRejected", VistaDB.VistaDBType.Bit, 1, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@isCancelled", VistaDB.VistaDBType.Bit, 1, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@MTPYPercent", VistaDB.VistaDBType.Float))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@MTPYStampPercent", VistaDB.VistaDBType.Float))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@MTPYOGAPercent", VistaDB.VistaDBType.Float))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@IKAEmployerPercent", VistaDB.VistaDBType.Float))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@IKAEmployeePercent", VistaDB.VistaDBType.Float))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@SentStatus", VistaDB.VistaDBType.Int, 4, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@SupAFM", VistaDB.VistaDBType.Char, 9, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Representative", VistaDB.VistaDBType.Char, 100, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Category", VistaDB.VistaDBType.Char, 100, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Supplier", VistaDB.VistaDBType.Char, 100, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Email", VistaDB.VistaDBType.Char, 100, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@WebSite", VistaDB.VistaDBType.Char, 150, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Address", VistaDB.VistaDBType.Char, 150, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Comments", VistaDB.VistaDBType.Char, 50, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Receipt", VistaDB.VistaDBType.Char, 50, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@DOY", VistaDB.VistaDBType.Char, 50, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@CompanyType", VistaDB.VistaDBType.Char, 50, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Phone", VistaDB.VistaDBType.Char, 50, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Fax", VistaDB.VistaDBType.Char, 50, 1))
        CMDSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Mobile", VistaDB.VistaDBType.Char, 50, 1))
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after a job and turns its results into messages. After a successful
    ''' check it can chain the download, and every other path ends in ResetWorker.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        Dim ROWMSG As DataRow = Nothing
        isPopulating = False
        btnSearch.Enabled = True
        If Exc.Length = 0 Then
            If WorkerState = WorkerStates.CheckForNewData Then
                If Not DSResponse Is Nothing Then
                    ' Two tables means the Outcomes and Suppliers data pair; otherwise a Messages
                    ' table is expected.
                    If DSResponse.Tables.Count = 2 Then
                        If DSResponse.Tables("Outcomes").Rows.Count > 0 Then
                            If MsgBox("Κατά τον έλεγχο βρέθηκαν " & DSResponse.Tables("Outcomes").Rows.Count & " νέες ή/και ενημερωμένες κινήσεις." & vbCrLf & "Θέλετε να γίνει λήψη τώρα;.", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                                btnSearch.Enabled = False
                                WorkerState = WorkerStates.GetData
                                ' The worker is no longer busy when this event is raised, so it
                                ' can start again from here; DSResponse keeps the checked data for
                                ' the GetData branch.
                                BGW.RunWorkerAsync()
                            Else
                                ResetWorker()
                            End If
                        Else
                            ResetWorker()
                            MsgBox("Κατά τον έλεγχο δεν βρέθηκαν νέες ή/και ενημερωμένες κινήσεις.", MsgBoxStyle.Information, "Δεν βρέθηκαν κινήσεις")
                        End If
                    ElseIf Not DSResponse.Tables("Messages") Is Nothing Then
                        If DSResponse.Tables("Messages").Rows.Count = 1 Then
                            ROWMSG = DSResponse.Tables("Messages").Rows(0)
                            ResetWorker()
                            ' "NODATAFOUND" is the service's way of saying there is nothing new;
                            ' any other message is shown as an error.
                            If CStr(ROWMSG("Message")).Equals("NODATAFOUND") Then
                                MsgBox("Κατά τον έλεγχο δεν βρέθηκαν νέες ή/και ενημερωμένες κινήσεις.", MsgBoxStyle.Information, "Δεν βρέθηκαν κινήσεις")
                            Else
                                MsgBox("Η ηλεκτρονική υπηρεσία αποκρίθηκε με σφάλμα." & vbCrLf & ROWMSG("Message"), MsgBoxStyle.Exclamation, "Αποτυχία")
                            End If
                        Else
                            ResetWorker()
                            MsgBox("Η ηλεκτρονική υπηρεσία δεν αποκρίθηκε (MessageRows = 0).", MsgBoxStyle.Exclamation, "Αποτυχία")
                        End If
                    Else
                        ResetWorker()
                        MsgBox("Η ηλεκτρονική υπηρεσία δεν αποκρίθηκε (MessageTable = Nothing).", MsgBoxStyle.Exclamation, "Αποτυχία")
                    End If
                Else
                    ResetWorker()
                    MsgBox("Η ηλεκτρονική υπηρεσία δεν αποκρίθηκε (Response = Nothing).", MsgBoxStyle.Exclamation, "Αποτυχία")
                End If
            ElseIf WorkerState = WorkerStates.GetData Then
                ResetWorker()
                ' Rebinding repaints the row colors through DataBindingComplete; the downloaded
                ' rows appear only after a new search.
                grdItems.DataSource = tblItems
                If UpdateResponse.Length = 0 Then
                    MsgBox("Η λήψη των κινήσεων ολοκληρώθηκε με επιτυχία." & vbCrLf & "Παρακαλούμε να κάνετε εκ νέου εύρεση ώστε να ανανεωθούν τα αποτελέσματα.", MsgBoxStyle.Information, "Επιτυχία")
                Else
                    MsgBox("Η ηλεκτρονική υπηρεσία αποκρίθηκε με σφάλμα (UpdateResponse Error)." & vbCrLf & UpdateResponse, MsgBoxStyle.Exclamation, "Αποτυχία")
                End If
            ElseIf WorkerState = WorkerStates.UploadData Then
                isPopulating = False
                ' DateUPDRet is "" when nothing was sent or no reply came, "NOCHANGES" when
                ' nothing was pending, text with "ERROR" on failure, and the update stamp
                ' otherwise.
                If DateUPDRet.Length > 0 Then
                    If DateUPDRet.IndexOf("ERROR") = -1 Then
                        ResetWorker()
                        If DateUPDRet.Equals("NOCHANGES") Then
                            MsgBox("Δεν πραγματοποιήθηκαν αλλαγές στις κινήσεις και η αποστολή ακυρώθηκε.", MsgBoxStyle.Information, "Ακυρώθηκε η αποστολή")
                        Else
                            MsgBox("Η αποστολή των κινήσεων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
                        End If
                    Else
                        ResetWorker()
                        MsgBox("Η ηλεκτρονική υπηρεσία αποκρίθηκε με σφάλμα (DateUPDRet Error)." & vbCrLf & DateUPDRet, MsgBoxStyle.Exclamation, "Αποτυχία")
                    End If
                Else
                    ResetWorker()
                    MsgBox("Η ηλεκτρονική υπηρεσία δεν αποκρίθηκε (Response = Empty).", MsgBoxStyle.Exclamation, "Αποτυχία")
                End If
            End If
        Else
            ' Errors caught on the worker thread are logged and shown here on the UI thread.
            ResetWorker()
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Exclamation, MSGError)
        End If

    End Sub
    ''' <summary>
    ''' Ends a job: hides the progress panel, re-enables the buttons, drops the upload list and
    ''' recounts pending records, which may disable Send All again.
    ''' </summary>
    Private Sub ResetWorker()
        IsWorking = False
        PROG.Hide()
        WorkerState = WorkerStates.Idle
        btnSendAll.Enabled = True
        btnReceive.Enabled = True
        SelectedRows = Nothing
        CheckLocalChanges()
    End Sub

    ''' <summary>
    ''' Saves only column moves made by the user; moves during binding happen with isPopulating
    ''' True.
    ''' </summary>
    Private Sub grdItems_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles grdItems.ColumnDisplayIndexChanged
        If Not isPopulating Then SaveColumnOrder()
    End Sub

    ''' <summary>
    ''' Runs after each binding: clears the selection, resets CanDelete and recolors rows with the
    ''' same rules as BuildGrid.
    ''' </summary>
    Private Sub grdItems_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles grdItems.DataBindingComplete
        Dim ROW As DataGridViewRow
        grdItems.ClearSelection()
        CanDelete = False
        For Each ROW In grdItems.Rows
            If ROW.Cells("isApproved").Value Then ROW.DefaultCellStyle.ForeColor = Color.DarkGreen
            If ROW.Cells("isDeleted").Value Then ROW.DefaultCellStyle.ForeColor = Color.Gray : ROW.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
            If ROW.Cells("isRejected").Value Then ROW.DefaultCellStyle.ForeColor = Color.Maroon
            If ROW.Cells("isCancelled").Value Then ROW.DefaultCellStyle.ForeColor = Color.DarkGray
        Next
    End Sub

    ''' <summary>
    ''' Enables the main toolbar's Delete only when no selected row is approved, the budget is
    ''' active and the user may edit. Also sets SelectedRows to Nothing, so a later upload without a
    ''' fresh copy sends all pending rows.
    ''' </summary>
    Private Sub grdItems_SelectionChanged(sender As Object, e As System.EventArgs) Handles grdItems.SelectionChanged
        Dim HardCheck, SoftCheck As Boolean
        Dim ROW As DataGridViewRow
        ' Skipped while populating or during a job, which also keeps an upload's SelectedRows in
        ' place.
        If isPopulating Then Exit Sub
        SelectedRows = Nothing
        If grdItems.SelectedRows.Count > 0 Then
            HardCheck = False
            SoftCheck = False
            For Each ROW In grdItems.SelectedRows
                If ROW.Cells("isApproved").Value Then HardCheck = True
                If Not ROW.Cells("requestSatisfied").Value Or ROW.Cells("hasChanges").Value Then SoftCheck = True
            Next
            fMain.btnDelete.Enabled = Not HardCheck And Organization.Budget.IsActive And (LoggedUser.IsAdmin Or LoggedUser.EditData)
        Else
            fMain.btnDelete.Enabled = False
        End If
        CanDelete = fMain.btnDelete.Enabled
    End Sub

    ''' <summary>
    ''' Refills the outcome-type combo for the chosen budget code: ID 0 lists every type, any other
    ''' ID lists only types with that idDrawingBudget.
    ''' </summary>
    Private Sub FilterOutcomeTypes()
        Dim ROW As DataRow = Nothing
        Dim ITM As cComboItem = Nothing
        Dim coll() As DataRow = Nothing
        Exc = ""
        Try
            cboOutcomeTypes.Items.Clear()
            If CType(cboBudgetCodes.SelectedItem, cComboItem).ID = 0 Then
                cboOutcomeTypes.Items.Add(New cComboItem("Όλες οι αιτιολογίες", 0))
                For Each ROW In tblOutcomeTypes.Rows
                    ITM = New cComboItem(ROW)
                    cboOutcomeTypes.Items.Add(ITM)
                Next
                cboOutcomeTypes.SelectedIndex = 0
            Else
                coll = tblOutcomeTypes.Select("idDrawingBudget=" & CType(cboBudgetCodes.SelectedItem, cComboItem).ID)
                ' With no matching types the combo is left empty and unselected; SelectedIndex is
                ' then -1, so Criteria adds no outcome-type filter.
                If coll.Length > 0 Then
                    cboOutcomeTypes.Items.Add(New cComboItem("Όλες οι αιτιολογίες", 0))
                    For Each ROW In coll
                        ITM = New cComboItem(ROW)
                        cboOutcomeTypes.Items.Add(ITM)
                    Next
                    cboOutcomeTypes.SelectedIndex = 0
                End If
            End If
        Catch EX As Exception
            Exc = EX.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Ignored while PopulateCombos fills the combos, since the outcome-type list is filled there
    ''' too.
    ''' </summary>
    Private Sub cboBudgetCodes_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged
        If isPopulating Then Exit Sub
        FilterOutcomeTypes()
    End Sub
    ''' <summary>
    ''' Load hides this menu item; when it is shown, the chosen zip goes to ImportDataFromZipFile.
    ''' </summary>
    Private Sub mnuImport_Click(sender As System.Object, e As System.EventArgs) Handles mnuImport.Click
        If OFile.ShowDialog() = DialogResult.OK Then
            ImportDataFromZipFile(OFile.FileName)
        End If
    End Sub

End Class
