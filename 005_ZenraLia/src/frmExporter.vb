' Runs a batch print or PDF export of payment and collection vouchers, expense receipts,
' collection receipts, the incomes behind receipts, or the cancellation documents of receipts. The
' constructor fixes the mode, the type and the IDs. Load sets the captions and the report layout,
' and LoadVouchers fills a checkable list with one row per document. After the user confirms,
' StartProcessing takes a snapshot of the checked rows and a BackgroundWorker handles one row per
' run. In each run LoadInvoice fetches, adjusts and prints or exports that row, then
' RunWorkerCompleted marks it and starts the next run. Errors travel through the shared myMod.Exc
' string, and IsAborted ends the chain between rows.
Imports VistaDB.Provider
Imports ZenraLia.myMod

Public Class frmExporter
    ''' <summary>
    ''' The numeric values matter: FillOrgDetails treats values below 3 (Outcome = 1, Income = 2) as
    ''' the voucher types that carry all three signatures. InvoiceCancellation is checked only in
    ''' FillOrgDetails.
    ''' </summary>
    Public Enum ReportTypes
        Outcome = 1
        Income
        APD
        Receipt
        ReceiptIncomes
        ReceiptCancellation
        InvoiceCancellation
    End Enum
    ''' <summary>
    ''' Both delegates let UpdateListItem and ErrorListItem call themselves again on the UI thread
    ''' when they are invoked from the worker thread.
    ''' </summary>
    Private Delegate Sub DoUpdateListItem(ByVal LST As ListViewItem)
    Private Delegate Sub ShowErrorListItem(ByVal LST As ListViewItem)

    ''' <summary>
    ''' True writes one PDF per row into ExportFolder; False sends each row to the printer chosen in
    ''' the PRNT dialog.
    ''' </summary>
    Private mIsExport As Boolean
    ''' <summary>
    ''' Caller-supplied IDs. They are receipt IDs for Receipt, ReceiptIncomes and
    ''' ReceiptCancellation, and IDs of the listed document for the other types.
    ''' </summary>
    Private mIDs As List(Of Integer)
    Private mReportType As ReportTypes
    Private ExportFolder As String
    Private mVoucherID As Integer
    ''' <summary>
    ''' Snapshot of the rows checked when processing started. ItemCount is the index of the row the
    ''' current worker run handles, and only RunWorkerCompleted advances it.
    ''' </summary>
    Private CheckedItems As List(Of ListViewItem)
    Private ItemCount As Integer
    ''' <summary>
    ''' Built once and reused for every row. LoadInvoice clears the shared cmdSP collection, adds
    ''' back the ones the type needs and sets the value for the current row.
    ''' </summary>
    Private prmIdReceipt As VistaDBParameter = New VistaDBParameter("@idReceipt", VistaDB.VistaDBType.Int, 4, 1)
    Private prmIdVoucher As VistaDBParameter = New VistaDBParameter("@idVoucher", VistaDB.VistaDBType.BigInt, 8, 1)
    Private prmIdAPD As VistaDBParameter = New VistaDBParameter("@idAPD", VistaDB.VistaDBType.Int, 4, 1)
    Private prmIsOutcome As VistaDBParameter = New VistaDBParameter("@isOutcome", VistaDB.VistaDBType.Bit, 1, 1)
    Private prmIdCancel As VistaDBParameter = New VistaDBParameter("@idCancel", VistaDB.VistaDBType.BigInt, 4, 1)
    ''' <summary>
    ''' First row of the current voucher result. If it is Nothing, the procedure returned no row and
    ''' the item gets no output.
    ''' </summary>
    Private dRow As DataRow = Nothing
    ''' <summary>
    ''' One report object serves the whole batch. It is loaded once at form load for most types and
    ''' per row for cancellations, then registered, compiled and rendered again for each row.
    ''' </summary>
    Private Report As StimulSoft.Report.StiReport = New  StimulSoft.Report.StiReport
    Private pdfSettings As Stimulsoft.Report.Export.StiPdfExportSettings = New Stimulsoft.Report.Export.StiPdfExportSettings
    Private ExportFileName As String
    ''' <summary>
    ''' Set only by btnAbort and read by LoadInvoice at its start and by RunWorkerCompleted, so the
    ''' row already running still finishes.
    ''' </summary>
    Private IsAborted As Boolean = False
    ''' <summary>
    ''' FormClosing refuses to close the form while this is True.
    ''' </summary>
    Public IsProcessing As Boolean = False
    Private PrintSettings As Printing.PrinterSettings
    Private DS As DataSet
    ''' <summary>
    ''' Receipt number of the receipt row being listed. LoadVouchers copies it into each row's
    ''' second sub-item Tag, which later supplies the printed number and the file name.
    ''' </summary>
    Private IdReceiptNum As Integer
    Private IdMember As Integer
    Private IsForMember As Boolean
    ''' <summary>
    ''' Typed dataset rebuilt for each receipt. Its Member, Receipt and Headers tables are what the
    ''' receipt layout is given through RegData.
    ''' </summary>
    Private DSRecipPrintData As dsReceiptForPrint
    ''' <summary>
    ''' Maps built-in member column names to the Greek labels that are printed when MemberFields has
    ''' no custom label for that name.
    ''' </summary>
    Private BuiltInMemberFields As Hashtable
    Private EuroConvert As New clsAmoutText
    ''' <summary>
    ''' Stores mode, type and IDs before InitializeComponent so that Load can read them. The
    ''' hashtable keys must match the column names returned in the member result set, because
    ''' LoadInvoice looks labels up by those names.
    ''' </summary>
    Public Sub New(ByVal IsExport As Boolean, ByVal ReportType As ReportTypes, ByVal IDs As List(Of Integer))

        mIsExport = IsExport
        mReportType = ReportType
        mIDs = IDs

        BuiltInMemberFields = New Hashtable
        BuiltInMemberFields.Add("idMember", "Α/Α")
        BuiltInMemberFields.Add("FirstName", "Όνομα")
        BuiltInMemberFields.Add("LastName", "Επώνυμο")
        BuiltInMemberFields.Add("FatherName", "Πατρόνυμο")
        BuiltInMemberFields.Add("DateInsert", "Ημερ. εγγραφής")
        BuiltInMemberFields.Add("isActive", "Ενεργό")
        BuiltInMemberFields.Add("Phone", "Τηλέφωνο")
        BuiltInMemberFields.Add("Address", "Διεύθυνση")
        BuiltInMemberFields.Add("Email", "Email")
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each time the form gains focus it registers itself as the module's active form and has the
    ''' module refresh its shared button states.
    ''' </summary>
    Private Sub frmExporter_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        myMod.ActivatedForm = Me
        myMod.ButtonStates()
    End Sub

    ''' <summary>
    ''' While IsProcessing is True, closing is cancelled with a warning. Otherwise the form removes
    ''' itself from the module's form registry and clears the fExporter reference.
    ''' </summary>
    Private Sub frmExporter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyClass.FormClosing
        If IsProcessing Then
            MsgBox("Αυτή τη στιγμή βρίσκεται σε εξέληξη η επεξεργασία στοιχείων." & Chr(13) & Chr(10) & _
                   "Για να κλείσετε τη φόρμα παρακαλούμε κάνετε πρώτα ακύρωση.", MsgBoxStyle.Exclamation, MSGActConfirm)
            e.Cancel = True
        Else
            RemoveForm("fExporter")
            myMod.Deactivating()
            fExporter = Nothing
        End If
      
    End Sub

    ''' <summary>
    ''' Chooses button text and caption by mode and type, sets up the checkbox list, picks the first
    ''' column and the report layout, then loads the rows.
    ''' </summary>
    Private Sub frmExporter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mIsExport Then
            btnExecute.Text = "Εξαγωγή"
            If mReportType = ReportTypes.Outcome Then
                Me.Text = "Μαζική εξαγωγή ενταλμάτων πληρωμής"
            ElseIf mReportType = ReportTypes.Income Then
                Me.Text = "Μαζική εξαγωγή ενταλμάτων είσπραξης"
            ElseIf mReportType = ReportTypes.APD Then
                Me.Text = "Μαζική εξαγωγή αποδείξεων δαπανών"
            ElseIf mReportType = ReportTypes.Receipt Then
                Me.Text = "Μαζική εξαγωγή αποδείξεων είσπραξης"
            ElseIf mReportType = ReportTypes.ReceiptIncomes Then
                Me.Text = "Μαζική εξαγωγή ενταλμάτων είσπραξης για απόδειξη είσπραξης"
            ElseIf mReportType = ReportTypes.ReceiptCancellation Then
                Me.Text = "Μαζική εξαγωγή ακυρωτικών απόδειξης είσπραξης και ενταλμάτων"
            End If
        Else
            btnExecute.Text = "Εκτύπωση"
            If mReportType = ReportTypes.Outcome Then
                Me.Text = "Μαζική εκτύπωση ενταλμάτων πληρωμής"
            ElseIf mReportType = ReportTypes.Income Then
                Me.Text = "Μαζική εκτύπωση ενταλμάτων είσπραξης"
            ElseIf mReportType = ReportTypes.APD Then
                Me.Text = "Μαζική εκτύπωση αποδείξεων δαπανών"
            ElseIf mReportType = ReportTypes.Receipt Then
                Me.Text = "Μαζική εκτύπωση αποδείξεων είσπραξης"
            ElseIf mReportType = ReportTypes.ReceiptIncomes Then
                Me.Text = "Μαζική εκτύπωση ενταλμάτων είσπραξης για απόδειξη είσπραξης"
            ElseIf mReportType = ReportTypes.ReceiptCancellation Then
                Me.Text = "Μαζική εκτύπωση ακυρωτικών απόδειξης είσπραξης και ενταλμάτων είσπραξης"
            End If
        End If

        Me.MdiParent = fMain
        myMod.LoadedForms.Add(Me, "fExporter")
        lblInfo.Text = "Έτοιμο"
        btnAbort.Enabled = False
        btnExecute.Enabled = False
        lstItems.View = View.Details
        lstItems.CheckBoxes = True
        lstItems.GridLines = True
        lstItems.MultiSelect = False
        lstItems.FullRowSelect = True

        ' Outcome, Income and ReceiptIncomes share the Voucher layout, while Receipt and APD get
        ' their own. ReceiptCancellation loads no layout here because LoadInvoice loads one per
        ' row according to its kind.
        If mReportType <> ReportTypes.APD Then
            If mReportType <> ReportTypes.Receipt Then
                If mReportType <> ReportTypes.ReceiptCancellation Then
                    lstItems.Columns.Add("Ένταλμα", 150, HorizontalAlignment.Left)
                    Report.Load(ReportRes.clsReports.Voucher)
                Else
                    lstItems.Columns.Add("Στοιχείο", 280, HorizontalAlignment.Left)
                End If
            Else
                lstItems.Columns.Add("Απόδειξη", 310, HorizontalAlignment.Left)
                Report.Load(ReportRes.clsReports.Receipt)
            End If
        Else
            lstItems.Columns.Add("Απόδειξη", 150, HorizontalAlignment.Left)
            Report.Load(ReportRes.clsReports.APD)
        End If
        ' This second column holds each row's status text. UpdateListItem, ErrorListItem and
        ' RunWorkerCompleted write it through SubItems(1).
        lstItems.Columns.Add("Εργασία", 230, HorizontalAlignment.Left)
        Folder.Description = "Παρακαλούμε επιλέξτε το φάκελο όπου θα αποθηκευτούν τα αρχεία PDF"
        LoadVouchers()
        ' Mono raises no ItemChecked for the items LoadVouchers adds already checked.
        btnExecute.Enabled = lstItems.CheckedItems.Count > 0
    End Sub
    ''' <summary>
    ''' Marks a row as in progress in navy. It is called from the worker thread, so when
    ''' InvokeRequired is True it runs itself again on the UI thread through Invoke, which waits
    ''' until that call returns.
    ''' </summary>
    Private Sub UpdateListItem(ByVal LST As ListViewItem)
        If lstItems.InvokeRequired Then
            Dim d As New DoUpdateListItem(AddressOf UpdateListItem)
            Me.Invoke(d, New Object() {LST})
        Else
            ' Sub-item colours only appear once the item style no longer overrides them.
            LST.UseItemStyleForSubItems = False
            LST.SubItems(1).ForeColor = Color.Navy
            LST.SubItems(1).Text = "Επεξεργασία..."
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as UpdateListItem, but it marks the row as failed in maroon.
    ''' </summary>
    Private Sub ErrorListItem(ByVal LST As ListViewItem)
        If lstItems.InvokeRequired Then
            Dim d As New ShowErrorListItem(AddressOf ErrorListItem)
            Me.Invoke(d, New Object() {LST})
        Else
            LST.UseItemStyleForSubItems = False
            LST.SubItems(1).ForeColor = Color.Maroon
            LST.SubItems(1).Text = "Σφάλμα!"
        End If

    End Sub
    ''' <summary>
    ''' Builds one checked row per document from mIDs. LST.Tag holds the document ID that
    ''' LoadInvoice later uses as the procedure parameter and as part of the file name.
    ''' </summary>
    Private Sub LoadVouchers()

        Dim IDs As String = ""
        Dim LST As ListViewItem = Nothing
        Dim VRow As DataRow
        Dim VTitle As String = ""

        myMod.Exc = ""

        Try

            Me.lstItems.Items.Clear()
            DS = New DataSet

            ' Joins the IDs into an SQL IN list. For example, {5, 9, 12} becomes "5,9,12," and the
            ' cut below leaves "5,9,12".
            For Each ID As Integer In Me.mIDs
                IDs &= ID & ","
            Next
            ' If mIDs is empty, IDs is "", so LastIndexOf returns -1, Substring throws, and the
            ' Catch turns the exception into the error message shown below.
            IDs = IDs.Substring(0, IDs.LastIndexOf(","))

            ' Each branch sets the ID query. The cmdSP settings made here are not the ones used
            ' for output, because LoadInvoice clears and rebuilds the parameters for every row.
            If Me.mReportType = ReportTypes.Outcome Then

                myMod.cmdTXT.CommandText = "SELECT idOutcome AS ID FROM tblOutcomes WHERE idOutcome IN (" & IDs & ") ORDER BY idOutcome"
                prmIsOutcome.Value = 1
                myMod.cmdSP.CommandText = "usp_GetVoucher"
                myMod.cmdSP.Parameters.Add(prmIdVoucher)
                myMod.cmdSP.Parameters.Add(prmIsOutcome)

            ElseIf Me.mReportType = ReportTypes.Income Then

                myMod.cmdTXT.CommandText = "SELECT idIncome AS ID FROM tblIncomes WHERE idIncome IN (" & IDs & ") ORDER BY idIncome"
                prmIsOutcome.Value = 0
                myMod.cmdSP.CommandText = "usp_GetVoucher"
                myMod.cmdSP.Parameters.Add(prmIdVoucher)
                myMod.cmdSP.Parameters.Add(prmIsOutcome)

            ElseIf Me.mReportType = ReportTypes.APD Then

                myMod.cmdTXT.CommandText = "SELECT idAPD AS ID FROM tblAPDs WHERE idAPD IN (" & IDs & ") ORDER BY idAPD"
                myMod.cmdSP.Parameters.Add(prmIdAPD)
                myMod.cmdSP.CommandText = "usp_GetAPDForReport"

            ElseIf Me.mReportType = ReportTypes.Receipt Then

                'Order by από την ταξινόμηση της επιλογής (IDs) στην ταξινόμηση της 1ης απόδειξης της ομάδας βάσει ReceiptNum
                myMod.cmdTXT.CommandText = "SELECT idReceipt AS ID, ReceiptNum, MainTitle, SubTitle FROM tblReceipts AS RCP JOIN ReceiptTemplates AS RCT ON RCP.idTemplate=RCT.idTemplate WHERE idReceipt IN (" & IDs & ") ORDER BY RCP.idGroup,ReceiptNum"

            ElseIf Me.mReportType = ReportTypes.ReceiptIncomes Then

                ' The IDs are receipt IDs here, so the list shows the incomes attached to those
                ' receipts.
                myMod.cmdTXT.CommandText = "SELECT idIncome AS ID FROM tblIncomes WHERE idReceipt IN (" & IDs & ") ORDER BY idIncome"
                prmIsOutcome.Value = 0
                myMod.cmdSP.CommandText = "usp_GetVoucher"
                myMod.cmdSP.Parameters.Add(prmIdVoucher)
                myMod.cmdSP.Parameters.Add(prmIsOutcome)

            ElseIf Me.mReportType = ReportTypes.ReceiptCancellation Then

            End If

            ' ReceiptCancellation sets no query above. Its two queries run once the connection is
            ' open.
            myMod.adGen.SelectCommand = myMod.cmdTXT

            myMod.Conn.Open()

            ' Receipt cancellations are listed first with sub-item Tag 1, then income
            ' cancellations for the current budget with Tag 0. LoadInvoice reads that Tag to
            ' choose the procedure, the layout and the file name.
            If Me.mReportType = ReportTypes.ReceiptCancellation Then

                myMod.cmdTXT.CommandText = "SELECT idCancel AS ID FROM tblReceiptCancellations WHERE idReceipt IN (" & IDs & ")"
                myMod.adGen.Fill(DS, "rcpcancel")

                ' Only non-outcome invoice cancellations whose invoice is an income belonging to
                ' one of the chosen receipts are included.
                myMod.cmdTXT.CommandText = "SELECT idCancel AS ID FROM tblInvoiceCancellations WHERE isOutcome=0 AND idBudget=" & myMod.Organization.Budget.IdBudget & " AND idInvoice IN (SELECT idIncome FROM tblIncomes WHERE idReceipt IN (" & IDs & ")) ORDER BY idCancel"
                myMod.adGen.Fill(DS, "incancel")

                For Each dRow In DS.Tables("rcpcancel").Rows
                    VTitle = "Ακυρωτικό απόδειξης Νο: " & dRow("ID")
                    LST = New ListViewItem(VTitle)
                    LST.SubItems.Add("")
                    LST.SubItems(1).Tag = 1
                    LST.Tag = dRow("ID")
                    LST.Checked = True
                    Me.lstItems.Items.Add(LST)
                Next

                For Each dRow In DS.Tables("incancel").Rows
                    VTitle = "Ακυρωτικό εντάλματος Νο: " & dRow("ID")
                    LST = New ListViewItem(VTitle)
                    LST.SubItems.Add("")
                    LST.SubItems(1).Tag = 0
                    LST.Tag = dRow("ID")
                    LST.Checked = True
                    Me.lstItems.Items.Add(LST)
                Next


                ' Leaving here still runs the Finally, so the connection is closed.
                Exit Sub

            End If

            ' A single Fill with the text query gives one row per document, in the order of the
            ' query's ORDER BY, which also becomes the processing order.
            myMod.adGen.Fill(DS, "vouchers")
            For Each dRow In DS.Tables("vouchers").Rows

                ' Receipt rows get a title built from the template titles and the receipt number,
                ' and the number is kept for the sub-item Tag. Other types show the bare ID.
                If Me.mReportType = ReportTypes.Receipt Then
                    VTitle = dRow("MainTitle") & " " & dRow("SubTitle") & " NO: " & CStr(dRow("ReceiptNum"))
                    LST = New ListViewItem(VTitle)
                    Me.IdReceiptNum = dRow("ReceiptNum")
                Else
                    VTitle = dRow("ID")
                    LST = New ListViewItem(VTitle)
                End If

                LST.SubItems.Add("")
                ' For types other than Receipt, IdReceiptNum is never assigned, so this Tag stays
                ' 0.
                LST.SubItems(1).Tag = Me.IdReceiptNum
                LST.Tag = dRow("ID")
                LST.Checked = True
                Me.lstItems.Items.Add(LST)
            Next

        Catch ex As Exception
            myMod.Exc = ex.Message
        Finally
            myMod.Conn.Close()
        End Try

        ' The error is logged and shown, and the list keeps the rows added before the failure.
        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread for the row at CheckedItems(ItemCount). It fetches that row's
    ''' data, prepares it, renders it and prints or exports it. Any exception is stored in
    ''' myMod.Exc, which marks the row as failed, logs the error and makes RunWorkerCompleted stop
    ''' the batch.
    ''' </summary>
    Private Sub LoadInvoice()

        Dim Member As DataRow
        Dim TotalValue As Decimal
        Dim rows As DataRow
        Dim iRow As DataRow
        Dim fRow As DataRow
        Dim RowFields As DataRow
        Dim ReceiptRow As DataRow
        Dim TemplateRow As DataRow
        Dim RecipDate As Date

        myMod.Exc = ""

        ' An abort requested while the previous row ran makes this call do nothing.
        ' RunWorkerCompleted then sees IsAborted and ends the batch.
        If Not Me.IsAborted Then

            Try
                ' cmdSP is shared module state that LoadVouchers and earlier rows have already
                ' filled, so its parameters are cleared before this row's are added.
                myMod.cmdSP.Parameters.Clear()

                If Me.mReportType = ReportTypes.Outcome Then

                    prmIsOutcome.Value = 1
                    myMod.cmdSP.CommandText = "usp_GetVoucher"
                    myMod.cmdSP.Parameters.Add(prmIdVoucher)
                    myMod.cmdSP.Parameters.Add(prmIsOutcome)

                ElseIf Me.mReportType = ReportTypes.Income Then

                    prmIsOutcome.Value = 0
                    myMod.cmdSP.CommandText = "usp_GetVoucher"
                    myMod.cmdSP.Parameters.Add(prmIdVoucher)
                    myMod.cmdSP.Parameters.Add(prmIsOutcome)

                ElseIf Me.mReportType = ReportTypes.APD Then

                    myMod.cmdSP.Parameters.Add(prmIdAPD)
                    myMod.cmdSP.CommandText = "usp_GetAPDForReport"

                ElseIf Me.mReportType = ReportTypes.Receipt Then

                    myMod.cmdSP.Parameters.Add(prmIdReceipt)
                    myMod.cmdSP.CommandText = "usp_GetReceiptForPrint"


                ElseIf Me.mReportType = ReportTypes.ReceiptIncomes Then

                    prmIsOutcome.Value = 0
                    myMod.cmdSP.CommandText = "usp_GetVoucher"
                    myMod.cmdSP.Parameters.Add(prmIdVoucher)
                    myMod.cmdSP.Parameters.Add(prmIsOutcome)

                ElseIf Me.mReportType = ReportTypes.ReceiptCancellation Then

                    ' Sub-item Tag 1 marks a receipt cancellation and Tag 0 an income
                    ' cancellation, as set in LoadVouchers.
                    Me.prmIdCancel.Value = Me.CheckedItems(Me.ItemCount).Tag
                    If Me.CheckedItems(Me.ItemCount).SubItems(1).Tag = 1 Then
                        myMod.cmdSP.Parameters.Add(Me.prmIdCancel)
                        myMod.cmdSP.CommandText = "usp_GetReceiptCancellation"
                    ElseIf Me.CheckedItems(Me.ItemCount).SubItems(1).Tag = 0 Then
                        myMod.cmdSP.Parameters.Add(Me.prmIdCancel)
                        myMod.cmdSP.CommandText = "usp_GetInvoiceCancellation"
                    End If

                End If

                ' Cancellation rows only fill the voucher table. They do not set dRow, and the
                ' rendering branch below reads the table directly.
                If Me.mReportType = ReportTypes.ReceiptCancellation Then
                    myMod.adGen.SelectCommand = myMod.cmdSP
                    Me.DS = New DataSet
                    myMod.Conn.Open()
                    myMod.adGen.Fill(DS, "voucher")
                Else
                    myMod.adGen.SelectCommand = myMod.cmdSP
                    If Me.mReportType = ReportTypes.APD Then
                        prmIdAPD.Value = Me.CheckedItems(Me.ItemCount).Tag
                    ElseIf Me.mReportType = ReportTypes.Receipt Then
                        prmIdReceipt.Value = Me.CheckedItems(Me.ItemCount).Tag
                    Else
                        prmIdVoucher.Value = Me.CheckedItems(Me.ItemCount).Tag
                    End If

                    myMod.adGen.SelectCommand = myMod.cmdSP

                    Me.DS = New DataSet

                    myMod.Conn.Open()

                    ' Voucher-style procedures return a table whose first row feeds the layout. An
                    ' empty result leaves dRow as Nothing, and the rendering step then produces
                    ' nothing for the row.
                    If Me.mReportType <> ReportTypes.Receipt Then
                        Me.dRow = Nothing
                        myMod.adGen.Fill(DS, "voucher")
                        If DS.Tables("voucher").Rows.Count > 0 Then
                            Me.dRow = DS.Tables("voucher").Rows(0)
                        End If
                    Else
                        iRow = Nothing
                        RowFields = Nothing
                        Member = Nothing
                        ReceiptRow = Nothing
                        fRow = Nothing
                        TemplateRow = Nothing
                        rows = Nothing
                        TotalValue = 0

                        ' Without a table name, Fill creates one table per result set. They are
                        ' renamed here by position, so usp_GetReceiptForPrint must return the
                        ' receipt, its fields, its member fields, the custom member fields, the
                        ' member and the template in exactly this order.
                        myMod.adGen.Fill(DS)
                        DS.Tables(0).TableName = "tblReceipt"
                        DS.Tables(1).TableName = "ReceiptFields"
                        DS.Tables(2).TableName = "ReceiptMemberFields"
                        DS.Tables(3).TableName = "MemberFields"
                        DS.Tables(4).TableName = "tblMember"
                        DS.Tables(5).TableName = "template"

                        ' Each Rows(0) needs at least one row in its table; otherwise the
                        ' exception goes to the Catch and the row is marked failed.
                        Member = DS.Tables("tblMember").Rows(0)
                        ReceiptRow = DS.Tables("tblReceipt").Rows(0)
                        TemplateRow = DS.Tables("template").Rows(0)
                        Me.IdMember = Member("idMember")
                        Me.IsForMember = TemplateRow("forMembers")

                        ' Member lines come from the member fields the receipt shows. A label from
                        ' exactly one matching MemberFields row is used first; otherwise the
                        ' built-in Greek label applies. The value is read from the member row by
                        ' field name.
                        Me.DSRecipPrintData = New dsReceiptForPrint
                        For Each RowFields In DS.Tables("ReceiptMemberFields").Rows
                            rows = Me.DSRecipPrintData.Tables("Member").NewRow
                            If DS.Tables("MemberFields").Select("FieldName='" & RowFields("FieldName") & "'").Length = 1 Then
                                rows("Label") = DS.Tables("MemberFields").Select("FieldName='" & RowFields("FieldName") & "'")(0).Item("Label")
                            Else
                                rows("Label") = Me.BuiltInMemberFields(RowFields("FieldName"))
                            End If
                            rows("Text") = Member(RowFields("FieldName"))
                            Me.DSRecipPrintData.Tables("Member").Rows.Add(rows)
                        Next

                        ' Receipt fields are routed by the prefix of their name, since
                        ' IndexOf(...) = 0 means the name starts with it. TXT copies the value,
                        ' DAT formats a date with FormatDateSimple and BOL prints ΝΑΙ or ΟΧΙ.
                        For Each iRow In DS.Tables("ReceiptFields").Rows
                            If CStr(iRow("FieldName")).IndexOf("TXT") = 0 Then
                                rows = Me.DSRecipPrintData.Tables("Member").NewRow
                                rows("Label") = iRow("Label")
                                rows("Text") = ReceiptRow(iRow("FieldName"))
                                Me.DSRecipPrintData.Tables("Member").Rows.Add(rows)
                            ElseIf CStr(iRow("FieldName")).IndexOf("DAT") = 0 Then
                                rows = Me.DSRecipPrintData.Tables("Member").NewRow
                                rows("Label") = iRow("Label")
                                RecipDate = ReceiptRow(iRow("FieldName"))
                                rows("Text") = RecipDate.ToString(FormatDateSimple)
                                Me.DSRecipPrintData.Tables("Member").Rows.Add(rows)
                            ElseIf CStr(iRow("FieldName")).IndexOf("BOL") = 0 Then
                                rows = Me.DSRecipPrintData.Tables("Member").NewRow
                                rows("Label") = iRow("Label")
                                If ReceiptRow(iRow("FieldName")) Then
                                    rows("Text") = "ΝΑΙ"
                                Else
                                    rows("Text") = "ΟΧΙ"
                                End If

                                Me.DSRecipPrintData.Tables("Member").Rows.Add(rows)
                            End If
                        Next

                        ' A second pass over the same fields moves only the AMT ones into the
                        ' Receipt table, as label and amount lines.
                        For Each iRow In DS.Tables("ReceiptFields").Rows

                            If CStr(iRow("FieldName")).IndexOf("AMT") = 0 Then
                                rows = Me.DSRecipPrintData.Tables("Receipt").NewRow
                                rows("Label") = iRow("Label")
                                rows("Amount") = ReceiptRow(iRow("FieldName"))
                                Me.DSRecipPrintData.Tables("Receipt").Rows.Add(rows)
                            End If

                        Next

                        ' The total is the sum of the incomes linked to the receipt, not of the
                        ' AMT fields above. It runs on the connection that is still open from the
                        ' Fill.
                        myMod.cmdTXT.CommandText = "SELECT SUM(Amount) AS Total FROM tblIncomes WHERE idReceipt=" & Me.CheckedItems(Me.ItemCount).Tag
                        TotalValue = myMod.cmdTXT.ExecuteScalar

                        rows = Me.DSRecipPrintData.Tables("Headers").NewRow
                        rows("MainTitle") = TemplateRow("MainTitle")
                        rows("SubTitle") = TemplateRow("SubTitle")
                        ' RecipNum is the receipt number stored in the sub-item Tag by
                        ' LoadVouchers, not the receipt ID held in LST.Tag.
                        rows("RecipNum") = Me.CheckedItems(Me.ItemCount).SubItems(1).Tag
                        rows("DateReceipt") = ReceiptRow("DateReceipt")
                        rows("TotalText") = Me.EuroConvert.LongToEuroFullText(TotalValue, myMod.EuroTextFormats.FirstPerson)
                        ' An empty template date label falls back to the organisation's city.
                        If CStr(TemplateRow("DateLabel")).Length = 0 Then
                            rows("DateLabel") = myMod.Organization.City
                        Else
                            rows("DateLabel") = TemplateRow("DateLabel")
                        End If
                        rows("SumLabel") = TemplateRow("SumaryLabel")
                        rows("Total") = TotalValue

                        Me.DSRecipPrintData.Tables("Headers").Rows.Add(rows)
                    End If

                End If

            Catch ex As Exception

                myMod.Exc = ex.Message

            Finally

                ' The connection is closed whether or not fetching succeeded. Rendering below
                ' works only on the DataSet already loaded.
                myMod.Conn.Close()

            End Try

            ' Rendering runs only when fetching succeeded. It has its own Try, so a failure in
            ' rendering, export or printing also ends up in myMod.Exc.
            If myMod.Exc.Length = 0 Then
                Try
                    If Me.mReportType <> ReportTypes.Receipt Then

                        ' Each cancellation row chooses its own layout and file name:
                        ' CancelReceipt_ or CancelIncome_ followed by the cancellation ID. The
                        ' early Exit Sub keeps the voucher text and amount changes below from
                        ' running for these rows.
                        If Me.mReportType = ReportTypes.ReceiptCancellation Then
                            UpdateListItem(Me.CheckedItems(Me.ItemCount))
                            If Me.CheckedItems(Me.ItemCount).SubItems(1).Tag = 1 Then
                                ExportFileName = "CancelReceipt_" & Me.CheckedItems(Me.ItemCount).Tag & ".pdf"
                                Report.Load(ReportRes.clsReports.ReceiptCancellation)
                            Else
                                ExportFileName = "CancelIncome_" & Me.CheckedItems(Me.ItemCount).Tag & ".pdf"
                                Report.Load(ReportRes.clsReports.InvoiceCancellation)
                            End If
                            Report.RegData(DS.Tables("voucher"))
                            FillOrgDetails()
                            Report.Compile()
                            Report.Render(False)
                            If mIsExport Then
                                Report.ExportDocument(StimulSoft.Report.StiExportFormat.Pdf, ExportFolder & "\" & ExportFileName, Me.pdfSettings)
                            Else
                                Report.Print(False, Me.PrintSettings)
                            End If
                            Exit Sub
                        End If

                        If Not Me.dRow Is Nothing Then

                            ' Rows are marked in progress only when there is data to render, so an
                            ' empty result never shows the processing text.
                            UpdateListItem(Me.CheckedItems(Me.ItemCount))

                            ' For Outcome, only vouchers not tied to an expense receipt (idAPD =
                            ' 0) are changed. Their explanation gains the comments, the invoice
                            ' reference and the withholding lines, and their amount becomes net of
                            ' all deductions.
                            If Me.mReportType = ReportTypes.Outcome Then

                                ExportFileName = "Outcome_" & Me.CheckedItems(Me.ItemCount).Tag & ".pdf"
                                If Me.dRow("idAPD") = 0 Then

                                    Me.dRow("Explanation") = Me.dRow("Explanation") & "<br>" & Me.dRow("Comments") & "<br>(" & Me.dRow("InvoiceType") & " " & Me.dRow("Receipt") & ")"
                                    If CStr(Me.dRow("TaxComments")).Length > 0 Then
                                        Me.dRow("Explanation") = Me.dRow("Explanation") & "<br>" & CStr(Me.dRow("TaxComments"))
                                    End If

                                    If Me.dRow("MTPYAmount") > 0 Then
                                        ' Percentages are stored as whole numbers and divided by
                                        ' 100 before the P format, so a stored 4 becomes 0.04 and
                                        ' prints as four percent. Amounts use the current
                                        ' culture's currency format.
                                        Me.dRow("Explanation") = Me.dRow("Explanation") & "<br>" & "Κρατήσεις υπέρ Μ.Τ.Π.Υ. (" & CDec(Me.dRow("MTPYPercent") / 100).ToString("P") & "): " & CDec(Me.dRow("MTPYAmount")).ToString("C") & "<br>" & "... Χαρτόσημο (" & CDec(Me.dRow("MTPYStampPercent") / 100).ToString("P") & ") : " & CDec(Me.dRow("MTPYStampAmount")).ToString("C") & "<br>" & "... Ο.Γ.Α. χαρτοσήμου (" & CDec(Me.dRow("MTPYOGAPercent") / 100).ToString("P") & "): " & CDec(Me.dRow("MTPYOGAAmount")).ToString("C")
                                    End If
                                    If Me.dRow("IKAEmployeeAmount") > 0 Then
                                        Me.dRow("Explanation") = Me.dRow("Explanation") & "<br>" & "Ι.Κ.Α. - Ε.Τ.Α.Μ. Εργαζομένου: " & CDec(Me.dRow("IKAEmployeeAmount")).ToString("C")
                                    End If
                                    If (Me.dRow("IKAEmployeeAmount") > 0) Or (Me.dRow("MTPYAmount") > 0) Then
                                        ' The summary total adds the tax, the employee IKA amount
                                        ' and the three MTPY parts. StampAmount is not part of
                                        ' this sum but is subtracted from the voucher amount on
                                        ' the next line.
                                        Me.dRow("Explanation") = Me.dRow("Explanation") & "<br>" & "....................................................<br>" & "Σύνολο φόρου & κρατήσεων: " & CDec(Me.dRow("TaxAmount") + Me.dRow("IKAEmployeeAmount") + Me.dRow("MTPYAmount") + Me.dRow("MTPYStampAmount") + Me.dRow("MTPYOGAAmount")).ToString("C")
                                    End If
                                    ' Example: VoucherAmount 1000 with TaxAmount 200, StampAmount
                                    ' 24 and no other deductions gives 1000 - 224 = 776 on the
                                    ' printed voucher. Only the in-memory row changes.
                                    Me.dRow("VoucherAmount") = Me.dRow("VoucherAmount") - (Me.dRow("TaxAmount") + Me.dRow("StampAmount") + Me.dRow("MTPYAmount") + Me.dRow("MTPYStampAmount") + Me.dRow("MTPYOGAAmount") + Me.dRow("IKAEmployeeAmount"))
                                End If
                            ElseIf Me.mReportType = ReportTypes.Income Then
                                ' Incomes linked to a receipt show the receipt reference and
                                ' invoice date. Other incomes show their comments only, and when
                                ' Supplier is null or empty they copy Customer into Supplier.
                                If Me.dRow("idReceipt") > 0 Then
                                    Me.dRow("Explanation") = Me.dRow("Explanation") & "<br>" & Me.dRow("Receipt") & " - " & CDate(Me.dRow("InvoiceDate")).ToString(FormatDateSimple) & "<br>" & Me.dRow("Comments")
                                Else
                                    Me.dRow("Explanation") = Me.dRow("Explanation") & "<br>" & Me.dRow("Comments")
                                    If Me.dRow("Supplier") Is System.DBNull.Value Then
                                        Me.dRow("Supplier") = Me.dRow("Customer")
                                    ElseIf CStr(Me.dRow("Supplier")).Length = 0 Then
                                        Me.dRow("Supplier") = Me.dRow("Customer")
                                    End If

                                End If
                                ' ReceiptIncomes rows use this same Income_ prefix, so the same
                                ' income exported under either type gets the same file name.
                                ExportFileName = "Income_" & Me.CheckedItems(Me.ItemCount).Tag & ".pdf"

                            ElseIf Me.mReportType = ReportTypes.ReceiptIncomes Then

                                Me.dRow("Explanation") = Me.dRow("Explanation") & "<br>" & Me.dRow("Receipt") & " - " & CDate(Me.dRow("InvoiceDate")).ToString(FormatDateSimple) & "<br>" & Me.dRow("Comments")
                                ExportFileName = "Income_" & Me.CheckedItems(Me.ItemCount).Tag & ".pdf"

                            ElseIf Me.mReportType = ReportTypes.APD Then

                                ExportFileName = "APD_" & Me.CheckedItems(Me.ItemCount).Tag & ".pdf"

                            End If
                            ' dRow is a row of DS.Tables("voucher"), so the edits made above reach
                            ' the report through this registration.
                            Report.RegData(DS.Tables("voucher"))
                            FillOrgDetails()
                            Report.Compile()
                            Report.Render(False)
                            ' The False argument passed to Print stops a print dialog from opening
                            ' for each row; every row uses the settings chosen once in
                            ' btnExecute_Click.
                            If mIsExport Then
                                Report.ExportDocument(StimulSoft.Report.StiExportFormat.Pdf, ExportFolder & "\" & ExportFileName, Me.pdfSettings)
                            Else
                                Report.Print(False, Me.PrintSettings)
                            End If
                        End If

                    Else
                        ' Receipt file names combine the receipt number and the member ID, with
                        ' Member or Friend chosen by the template's forMembers flag. For example,
                        ' receipt number 17 for member 42 on a member template gives
                        ' Rcpt_17_Member_42.pdf.
                        If Me.IsForMember Then
                            ExportFileName = "Rcpt_" & Me.CheckedItems(Me.ItemCount).SubItems(1).Tag & "_Member_" & Me.IdMember & ".pdf"
                        Else
                            ExportFileName = "Rcpt_" & Me.CheckedItems(Me.ItemCount).SubItems(1).Tag & "_Friend_" & Me.IdMember & ".pdf"
                        End If
                        ' The typed print dataset, not the raw procedure tables, is what the
                        ' receipt layout is given.
                        Report.RegData(Me.DSRecipPrintData)
                        FillOrgDetails()
                        Report.Compile()
                        Report.Render(False)
                        If mIsExport Then
                            Report.ExportDocument(StimulSoft.Report.StiExportFormat.Pdf, ExportFolder & "\" & ExportFileName, Me.pdfSettings)
                        Else
                            Report.Print(False, Me.PrintSettings)
                        End If

                    End If

                Catch ex As Exception
                    myMod.Exc = ex.Message
                End Try
            End If
        End If
        ' Sits after both Try blocks, so fetch and render failures alike mark the row and are
        ' logged. The message box is left to RunWorkerCompleted on the UI thread.
        If myMod.Exc.Length > 0 Then
            ErrorListItem(Me.CheckedItems(Me.ItemCount))
            LogError(New StackTrace, Me.Name, myMod.Exc, "")
        End If

    End Sub
    ''' <summary>
    ''' Fills the organisation header, then the signature text boxes of the current layout. The
    ''' names come from DefaultNames unless the organisation's translations table has exactly one
    ''' row, in which case that row is used instead.
    ''' </summary>
    Private Sub FillOrgDetails()
        Dim rowTrans As DataRow = Nothing
        SetOrganizationHeader(Report)
        ' Enum values 1 and 2 (Outcome and Income) set the secretary, treasurer and president
        ' boxes. APD, Receipt and ReceiptIncomes (3 to 5) skip this block.
        If CInt(Me.mReportType) < 3 Then
            With Me.Report.GetComponents
                With CType(.Item("txtOtherSigns"), StimulSoft.Report.Components.StiText)
                    .Text = CStr(DefaultNames("SignSecretary")) & "<br><br><br><br><br><br><br>" & CStr(DefaultNames("SignTeasurer"))
                    If Not myMod.Organization.tblTranslations Is Nothing AndAlso myMod.Organization.tblTranslations.Rows.Count = 1 Then
                        rowTrans = myMod.Organization.tblTranslations.Rows(0)
                        .Text = CStr(rowTrans("SignSecretary")) & "<br><br><br><br><br><br><br>" & CStr(rowTrans("SignTeasurer"))
                    End If
                End With
                ' rowTrans is set only inside the block above, so the president's name is
                ' translated only when that table had exactly one row.
                With CType(.Item("txtPresident"), StimulSoft.Report.Components.StiText)
                    .Text = CStr(DefaultNames("SignPresident"))
                    If Not rowTrans Is Nothing Then
                        .Text = CStr(rowTrans("SignPresident"))
                    End If
                End With
            End With
        End If

        ' Cancellation layouts get only the secretary and treasurer signatures, with the same
        ' translation rule.
        If Me.mReportType = ReportTypes.InvoiceCancellation Or Me.mReportType = ReportTypes.ReceiptCancellation Then
            With Me.Report.GetComponents
                With CType(.Item("txtOtherSigns"), StimulSoft.Report.Components.StiText)
                    .Text = CStr(DefaultNames("SignSecretary")) & "<br><br><br><br><br><br><br>" & CStr(DefaultNames("SignTeasurer"))
                    If Not myMod.Organization.tblTranslations Is Nothing AndAlso myMod.Organization.tblTranslations.Rows.Count = 1 Then
                        rowTrans = myMod.Organization.tblTranslations.Rows(0)
                        .Text = CStr(rowTrans("SignSecretary")) & "<br><br><br><br><br><br><br>" & CStr(rowTrans("SignTeasurer"))
                    End If
                End With
            End With
        End If

        ' Receipt layouts get a fixed Greek heading for the personal details section.
        If Me.mReportType = ReportTypes.Receipt Then
            CType(Me.Report.GetComponents.Item("txtHeadPersonal"), StimulSoft.Report.Components.StiText).Text = "ΠΡΟΣΩΠΙΚΑ ΣΤΟΙΧΕΙΑ"
        End If
    End Sub
    ''' <summary>
    ''' Takes a snapshot of the checked rows in list order, clears their status text, switches the
    ''' buttons to processing mode and starts the first worker run. Every later run is started from
    ''' RunWorkerCompleted.
    ''' </summary>
    Private Sub StartProcessing()

        CheckedItems = New List(Of ListViewItem)
        ItemCount = 0

        IsAborted = False
        lblInfo.Text = "Επεξεργασία..."
        btnExecute.Enabled = False
        btnAbort.Enabled = True
        IsAborted = False
        Me.IsProcessing = True

        For Each LST As ListViewItem In lstItems.CheckedItems
            LST.SubItems(1).Text = ""
            LST.UseItemStyleForSubItems = False
            LST.SubItems(1).ForeColor = Color.Black
            Me.CheckedItems.Add(LST)
        Next

        ' Execute is disabled above while the worker runs, since RunWorkerAsync throws when called
        ' on a busy worker.
        BGW.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Each run handles exactly one row, the one at ItemCount.
    ''' </summary>
    Private Sub BGW_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        Me.LoadInvoice()
    End Sub

    ''' <summary>
    ''' Drives the batch on the UI thread. An error stops it with a message and leaves the remaining
    ''' rows unprocessed, and an abort stops it with the cancelled label. Otherwise the current row
    ''' is marked done, ItemCount advances and the worker restarts. With 3 rows, the runs handle
    ''' indexes 0, 1 and 2; after the third, ItemCount reaches 3 and the batch ends.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted

        If myMod.Exc.Length > 0 Then
            Me.btnExecute.Enabled = True
            Me.btnAbort.Enabled = False
            Me.IsAborted = False
            Me.IsProcessing = False
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)

        Else
            ' A row whose voucher query returned nothing is still marked as completed here,
            ' because LoadInvoice simply produced no output for it.
            If Me.IsAborted = False Then
                With Me.CheckedItems(Me.ItemCount)
                    .UseItemStyleForSubItems = False
                    .SubItems(1).ForeColor = Color.DarkGreen
                    .SubItems(1).Text = "Ολοκληρώθηκε"
                End With
                Me.ItemCount += 1
                If Me.ItemCount < Me.CheckedItems.Count Then
                    ' Scrolls the list so the next row is visible before its run starts.
                    Me.lstItems.EnsureVisible(Me.CheckedItems(Me.ItemCount).Index)
                    Me.BGW.RunWorkerAsync()
                Else
                    Me.btnExecute.Enabled = True
                    Me.btnAbort.Enabled = False
                    Me.IsAborted = False
                    Me.IsProcessing = False
                    Me.lblInfo.Text = "Ολοκληρώθηκε"
                End If
            Else
                Me.btnExecute.Enabled = True
                Me.btnAbort.Enabled = False
                Me.IsAborted = False
                Me.IsProcessing = False
                Me.lblInfo.Text = "Ακυρώθηκε"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Asks for a folder when exporting or a printer when printing, builds a singular or plural
    ''' confirmation from the checked count, and starts processing only on Yes. Closing either
    ''' dialog or answering No starts nothing.
    ''' </summary>
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Dim ConfirmMessage As String = ""

        If Me.mIsExport Then

            ' The chosen folder is kept for the whole batch; LoadInvoice joins it with each row's
            ' file name.
            If Me.Folder.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.ExportFolder = Me.Folder.SelectedPath
                If Me.mReportType = ReportTypes.Outcome Then
                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή ενός (1) εντάλματος πληρωμής. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή " & Me.lstItems.CheckedItems.Count & " ενταλμάτων πληρωμής. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    End If

                ElseIf Me.mReportType = ReportTypes.Income Then

                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή ενός (1) εντάλματος είσπραξης. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή " & Me.lstItems.CheckedItems.Count & " ενταλμάτων είσπραξης. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    End If

                ElseIf Me.mReportType = ReportTypes.APD Then

                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή μίας (1) απόδειξης δαπανών. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή " & Me.lstItems.CheckedItems.Count & " αποδείξεων δαπανών. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    End If

                ElseIf Me.mReportType = ReportTypes.Receipt Then

                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή μίας (1) απόδειξης είσπραξης. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή " & Me.lstItems.CheckedItems.Count & " αποδείξεων είσπραξης. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    End If
                ElseIf Me.mReportType = ReportTypes.ReceiptIncomes Then
                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή ενός (1) εντάλματος είσπραξης. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή " & Me.lstItems.CheckedItems.Count & " ενταλμάτων είσπραξης. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    End If
                ElseIf Me.mReportType = ReportTypes.ReceiptCancellation Then
                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή ενός (1) στοιχείου. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εξαγωγή " & Me.lstItems.CheckedItems.Count & " στοιχείων. Τα αρχεία PDF θα αποθηκευτούν στη θέση " & Me.ExportFolder & Chr(13) & Chr(10) & myMod.MSGSure
                    End If
                End If
                If MsgBox(ConfirmMessage, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                    StartProcessing()

                End If

            End If

        Else

            If Me.PRNT.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' The printer settings are kept for the whole batch, and LoadInvoice passes them
                ' to every Print call.
                Me.PrintSettings = Me.PRNT.PrinterSettings
                If Me.mReportType = ReportTypes.Outcome Then
                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση ενός (1) εντάλματος πληρωμής στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση " & Me.lstItems.CheckedItems.Count & " ενταλμάτων πληρωμής στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    End If

                ElseIf Me.mReportType = ReportTypes.Income Then

                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση ενός (1) εντάλματος είσπραξης στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση " & Me.lstItems.CheckedItems.Count & " ενταλμάτων είσπραξης στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    End If

                ElseIf Me.mReportType = ReportTypes.APD Then

                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση μίας (1) απόδειξης δαπανών στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση " & Me.lstItems.CheckedItems.Count & " αποδείξεων δαπανών στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    End If

                ElseIf Me.mReportType = ReportTypes.Receipt Then

                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση μίας (1) απόδειξης είσπραξης στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση " & Me.lstItems.CheckedItems.Count & " αποδείξεων είσπραξης στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    End If
                    
                ElseIf Me.mReportType = ReportTypes.ReceiptIncomes Then
                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση ενός (1) εντάλματος είσπραξης στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση " & Me.lstItems.CheckedItems.Count & " ενταλμάτων είσπραξης στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    End If
                  
                ElseIf Me.mReportType = ReportTypes.ReceiptCancellation Then
                    If Me.lstItems.CheckedItems.Count = 1 Then
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση ενός (1) στοιχείου στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    Else
                        ConfirmMessage = "Έχετε επιλέξει την εκτύπωση " & Me.lstItems.CheckedItems.Count & " στοιχείων στον εκτυπωτή " & Me.PrintSettings.PrinterName & "." & Chr(13) & Chr(10) & myMod.MSGSure
                    End If
                End If

                If MsgBox(ConfirmMessage, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                    Me.StartProcessing()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Only raises the flag. The row in progress completes, and the chain stops at the next
    ''' completion.
    ''' </summary>
    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        Me.IsAborted = True
    End Sub

    ''' <summary>
    ''' Keeps Execute enabled only while at least one row is checked.
    ''' </summary>
    Private Sub lstItems_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstItems.ItemChecked
        Me.btnExecute.Enabled = (Me.lstItems.CheckedItems.Count > 0)
    End Sub

    ''' <summary>
    ''' The check-all and uncheck-all commands are disabled while the list is empty.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        Me.mnuCheckAll.Enabled = Me.lstItems.Items.Count > 0
        Me.mnuUncheckAll.Enabled = Me.lstItems.Items.Count > 0
    End Sub

    ''' <summary>
    ''' Checking each row raises ItemChecked, which updates the Execute button.
    ''' </summary>
    Private Sub mnuCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheckAll.Click
        For Each LST As ListViewItem In Me.lstItems.Items
            LST.Checked = True
        Next
    End Sub

    Private Sub mnuUncheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUncheckAll.Click
        For Each LST As ListViewItem In Me.lstItems.Items
            LST.Checked = False
        Next
    End Sub
End Class
