' Shows one accounting document (a payment or collection voucher, an expense receipt, a collection
' receipt or a cancellation) in a report viewer inside the main window, and lets the user print it
' or save it. The form keeps the voucher id and report type, loads the matching stored procedure
' results through the shared connection, command, adapter and dataset, and reshapes the rows in
' memory. It then loads the matching report template, binds the data, fills the organization's
' signature texts, compiles it and shows it in VW1. Print and save work on whatever report the
' last successful load built, and the main toolbar buttons are enabled only after that render
' succeeds.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports System.Data.SqlClient

Public Class frmReportView

    ''' <summary>
    ''' Values run from 1 to 6 in declared order, so the comparison "&lt; APD" elsewhere selects
    ''' only Outcome (1) and Income (2).
    ''' </summary>
    Enum ReportTypes
        Outcome = 1
        Income
        APD
        Receipt
        InvoiceCancellation
        ReceiptCancellation
    End Enum

    'Private

    Private mVoucherID As Long
    ''' <summary>
    ''' Chooses the stored procedure, the data shaping and the report template in LoadInvoice, and
    ''' which signature texts FillOrgDetails writes.
    ''' </summary>
    Private mReportType As ReportTypes
    ''' <summary>
    ''' Replaced by a new report on every successful load, so Print and Save always act on the most
    ''' recently shown document.
    ''' </summary>
    Private Report As New StiReport
    ''' <summary>
    ''' Typed dataset built only for receipts; its Member, Receipt and Headers tables are what the
    ''' receipt template is bound to.
    ''' </summary>
    Private DSRecipPrintData As dsReceiptForPrint
    ''' <summary>
    ''' Maps built-in member column names to their printed labels; used when a receipt member field
    ''' has no custom label in MemberFields.
    ''' </summary>
    Private BuiltInMemberFields As Hashtable
    ''' <summary>
    ''' Turns the receipt total into words for the Headers row.
    ''' </summary>
    Private EuroConvert As New clsAmoutText

    ' Public
    Public ReportRendered As Boolean = False


    ''' <summary>
    ''' Both are set only by the receipt branch of LoadInvoice and are read by Save to build the
    ''' suggested file name.
    ''' </summary>
    Dim IdMember As Integer
    Dim IsForMember As Boolean

    ''' <summary>
    ''' Stores the id and type before the designer code runs, so the Load handler can rely on them,
    ''' then loads viewer localization from an embedded resource and fills the built-in member
    ''' labels.
    ''' </summary>
    Public Sub New(ByVal ID As Long, ByVal ReportType As ReportTypes)
        mVoucherID = ID
        mReportType = ReportType
        ' Using disposes the resource stream once the localization has been read.
        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using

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


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
        ' Save and print clicks from the viewer's own toolbar are both routed to ViwerHandler.
        AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler

    End Sub

    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As EventArgs)


    End Sub

    ''' <summary>
    ''' Marks this form as the active one and refreshes the toolbar buttons whenever it gains focus.
    ''' </summary>
    Private Sub frmReportView_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Unregisters the form under the same key used in the Load handler and clears the shared
    ''' fReportView reference.
    ''' </summary>
    Private Sub frmReportView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fReportView")
        Deactivating()
        fReportView = Nothing
    End Sub

    ''' <summary>
    ''' Ctrl+P and Ctrl+S follow the main toolbar's enabled state, so they do nothing until a report
    ''' has rendered successfully.
    ''' </summary>
    Private Sub frmReportView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.P Then
            If fMain.btnPrint.Enabled Then
                Print()
            End If
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then
                Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Attaches the form to the main window, disables print and save until rendering finishes, sets
    ''' the caption for the report type, registers the form and loads the document.
    ''' </summary>
    Private Sub frmReportView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MdiParent = fMain
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        Select Case mReportType
            Case ReportTypes.Outcome
                Text = "Επισκόπηση εντάλματος πληρωμής"
            Case ReportTypes.Income
                Text = "Επισκόπηση εντάλματος είσπραξης"
            Case ReportTypes.APD
                Text = "Επισκόπηση απόδειξης δαπανών"
            Case ReportTypes.Receipt
                Text = "Επισκόπηση απόδειξης είσπραξης"
            Case ReportTypes.InvoiceCancellation
                Text = "Επισκόπηση ακυρωτικού εντάλματος"
            Case ReportTypes.ReceiptCancellation
                Text = "Επισκόπηση ακυρωτικού απόδειξης είσπραξης"
        End Select
        ' The key "fReportView" must match the one removed in FormClosing.
        LoadedForms.Add(Me, "fReportView")

        LoadInvoice()
    End Sub

    ''' <summary>
    ''' Lets an open viewer switch to another document without being recreated; it repeats the
    ''' caption and button steps of the Load handler and then reloads. The Integer id is widened
    ''' into the Long field.
    ''' </summary>
    Public Sub LoadInvoice(ByVal ID As Integer, ByVal ReportType As ReportTypes)
        mVoucherID = ID
        mReportType = ReportType
        Select Case mReportType
            Case ReportTypes.Outcome
                Text = "Επισκόπηση εντάλματος πληρωμής"
            Case ReportTypes.Income
                Text = "Επισκόπηση εντάλματος είσπραξης"
            Case ReportTypes.APD
                Text = "Επισκόπηση απόδειξης δαπανών"
            Case ReportTypes.Receipt
                Text = "Επισκόπηση απόδειξης είσπραξης"
            Case ReportTypes.InvoiceCancellation
                Text = "Επισκόπηση ακυρωτικού εντάλματος"
            Case ReportTypes.ReceiptCancellation
                Text = "Επισκόπηση ακυρωτικού απόδειξης είσπραξης"
        End Select
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadInvoice()
    End Sub
    ''' <summary>
    ''' Errors from the print call are shown and logged rather than thrown; Exc is shared state, so
    ''' it is cleared first.
    ''' </summary>
    Public Sub Print()
        ' ============================================================================
        ' ============================================================================
        ' Εκτύπωση       
        ' ============================================================================
        ' ============================================================================
        Exc = ""
        Try
            Report.Print()
        Catch ex As System.Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    
    ''' <summary>
    ''' Writes signature and heading texts into components of the currently loaded template, so it
    ''' must run after Report.Load and before Report.Compile. Default names are used unless the
    ''' translations table holds exactly one row, in which case that row's values replace them.
    ''' </summary>
    Private Sub FillOrgDetails()
        Dim r As DataRow = Nothing
        SetOrganizationHeader(Report)

        Dim txt As StiText
        ' Outcome and Income templates have both txtOtherSigns and txtPresident; the president
        ' text uses the translation row only if it was found just above, because r stays Nothing
        ' otherwise.
        If mReportType < ReportTypes.APD Then
            txt = Report.GetComponents("txtOtherSigns")
            ' The run of line breaks spaces the secretary and treasurer signatures apart in the
            ' same text box.
            txt.Text = DefaultNames("SignSecretary") & "<br><br><br><br><br><br><br>" & DefaultNames("SignTeasurer")
            If Not Organization.tblTranslations Is Nothing AndAlso Organization.tblTranslations.Rows.Count = 1 Then
                r = Organization.tblTranslations.Rows(0)
                txt.Text = r.Item("SignSecretary") & "<br><br><br><br><br><br><br>" & r.Item("SignTeasurer")
            End If

            txt = Report.GetComponents("txtPresident")
            txt.Text = DefaultNames("SignPresident")
            If Not r Is Nothing Then
                txt.Text = r("SignPresident")
            End If
        End If
        ' Cancellation templates get only the secretary and treasurer signatures.
        If mReportType = ReportTypes.InvoiceCancellation Or mReportType = ReportTypes.ReceiptCancellation Then
            txt = Report.GetComponents("txtOtherSigns")
            txt.Text = DefaultNames("SignSecretary") & "<br><br><br><br><br><br><br>" & DefaultNames("SignTeasurer")
            If Not Organization.tblTranslations Is Nothing AndAlso Organization.tblTranslations.Rows.Count = 1 Then
                r = Organization.tblTranslations.Rows(0)
                txt.Text = r.Item("SignSecretary") & "<br><br><br><br><br><br><br>" & r.Item("SignTeasurer")
            End If
        End If
        ' For receipts the accountant signature is set only when a translation row exists;
        ' otherwise the template's own text stays.
        If mReportType = ReportTypes.Receipt Then
            txt = Report.GetComponents("txtHeadPersonal")
            txt.Text = "ΠΡΟΣΩΠΙΚΑ ΣΤΟΙΧΕΙΑ"
            If Not Organization.tblTranslations Is Nothing AndAlso Organization.tblTranslations.Rows.Count = 1 Then
                r = Organization.tblTranslations.Rows(0)
                txt = Report.GetComponents("txtAccoutant")
                txt.Text = r.Item("SignAccountant")
            End If
        End If


    End Sub
    ''' <summary>
    ''' Only receipts get a suggested file name; for id 15, member 7 and a member template it is
    ''' "Rcpt_15_Member_7", and every other type passes an empty name.
    ''' </summary>
    Public Sub Save()
        ' ============================================================================
        ' ============================================================================
        ' Αποθήκευση PDF    
        ' ============================================================================
        ' ============================================================================
        Dim suggestedName As String = ""
        If mReportType = ReportTypes.Receipt Then
            If IsForMember Then
                suggestedName = "Rcpt_" & mVoucherID & "_Member_" & IdMember
            Else
                suggestedName = "Rcpt_" & mVoucherID & "_Friend_" & IdMember
            End If
        End If
        SaveReportAs(Report, SaveFile, suggestedName)
    End Sub
    ''' <summary>
    ''' Runs in two phases: data loading inside one Try, then report building inside a second Try
    ''' only if the first set no error. Each phase stores its error in Exc, logs it and shows it, so
    ''' no exception leaves this method.
    ''' </summary>
    Private Sub LoadInvoice()
        ' All parameters are created on each call, but only those the report type needs are added
        ' to the shared command.
        Dim idVoucher As New VistaDB.Provider.VistaDBParameter("@idVoucher", VistaDB.VistaDBType.BigInt, 8, 1)
        Dim idCancel As New VistaDB.Provider.VistaDBParameter("@idCancel", VistaDB.VistaDBType.BigInt, 8, 1)
        Dim idAPD As New VistaDB.Provider.VistaDBParameter("@idAPD", VistaDB.VistaDBType.Int, 4, 1)
        Dim idReceipt As New VistaDB.Provider.VistaDBParameter("@idReceipt", VistaDB.VistaDBType.Int, 4, 1)
        Dim Outcome As New VistaDB.Provider.VistaDBParameter("@isOutcome", VistaDB.VistaDBType.Bit, 1, 1)
        Dim Voucher As DataRow = Nothing
        Dim MemberInsuranceFund As DataRow = Nothing, Income As DataRow = Nothing
        Dim dr As DataRow = Nothing
        Dim Member As DataRow = Nothing
        Dim Receipt As DataRow = Nothing
        Dim ReceiptTemplate As DataRow = Nothing
        Dim NewRow As DataRow = Nothing
        Dim TotalAmount As Decimal = 0


        Exc = ""
        Try

            ' Cleared first so that a failed reload does not leave the flag True from a previous
            ' document.
            ReportRendered = False
            idVoucher.Value = mVoucherID
            idCancel.Value = mVoucherID
            Select Case mReportType
                Case ReportTypes.Outcome
                    Outcome.Value = 1
                    cmdSP.CommandText = "usp_GetVoucher"
                    cmdSP.Parameters.Add(idVoucher)
                    cmdSP.Parameters.Add(Outcome)
                Case ReportTypes.Income
                    Outcome.Value = 0
                    cmdSP.CommandText = "usp_GetVoucher"
                    cmdSP.Parameters.Add(idVoucher)
                    cmdSP.Parameters.Add(Outcome)
                Case ReportTypes.APD
                    ' CInt raises an overflow for ids beyond the Integer range; the Catch below
                    ' turns that into a logged error message.
                    idAPD.Value = CInt(mVoucherID)
                    cmdSP.Parameters.Add(idAPD)
                    cmdSP.CommandText = "usp_GetAPDForReport"
                Case ReportTypes.Receipt
                    idReceipt.Value = mVoucherID
                    cmdSP.Parameters.Add(idReceipt)
                    cmdSP.CommandText = "usp_GetReceiptForPrint"
                Case ReportTypes.InvoiceCancellation
                    cmdSP.Parameters.Add(idCancel)
                    cmdSP.CommandText = "usp_GetInvoiceCancellation"
                Case ReportTypes.ReceiptCancellation
                    cmdSP.Parameters.Add(idCancel)
                    cmdSP.CommandText = "usp_GetReceiptCancellation"
            End Select
            adGen.SelectCommand = cmdSP
            ' Clears the shared dataset so tables from an earlier load do not mix with these
            ' results.
            ClearDataset()
            Conn.Open()
            If Not mReportType = ReportTypes.Receipt Then
                ' Non-receipt procedures return one result set; a missing voucher leaves Voucher
                ' as Nothing and is reported in the second phase.
                adGen.Fill(dsGen, "voucher")
                If dsGen.Tables("voucher").Rows.Count > 0 Then
                    Voucher = dsGen.Tables("voucher").Rows(0)
                End If
            Else
                ' The receipt procedure returns six result sets that are renamed by position, so
                ' their order in the procedure must match these six lines.
                adGen.Fill(dsGen)
                dsGen.Tables(0).TableName = "tblReceipt"
                dsGen.Tables(1).TableName = "ReceiptFields"
                dsGen.Tables(2).TableName = "ReceiptMemberFields"
                dsGen.Tables(3).TableName = "MemberFields"
                dsGen.Tables(4).TableName = "tblMember"
                dsGen.Tables(5).TableName = "template"
                ' Rows(0) raises an exception when a set is empty; it is caught below and shown as
                ' an error.
                Member = dsGen.Tables("tblMember").Rows(0)
                Receipt = dsGen.Tables("tblReceipt").Rows(0)
                ReceiptTemplate = dsGen.Tables("template").Rows(0)
                IdMember = Member.Item("idMember")
                IsForMember = ReceiptTemplate.Item("forMembers")
                DSRecipPrintData = New dsReceiptForPrint
                ' Builds one Member row for each member field chosen for the receipt, with the
                ' field's label and the member's value from that column.
                For Each dr In dsGen.Tables("ReceiptMemberFields").Rows
                    NewRow = DSRecipPrintData.Tables("Member").NewRow
                    ' A custom label is used only when exactly one MemberFields row matches;
                    ' otherwise the built-in table supplies it, which yields Nothing for an
                    ' unknown name.
                    If dsGen.Tables("MemberFields").Select("FieldName='" & dr.Item("FieldName") & "'").Length = 1 Then
                        NewRow.Item("Label") = dsGen.Tables("MemberFields").Select("FieldName='" & dr.Item("FieldName") & "'")(0).Item("Label")
                    Else
                        NewRow.Item("Label") = BuiltInMemberFields.Item(dr.Item("FieldName"))
                    End If
                    NewRow.Item("Text") = Member.Item(dr.Item("FieldName"))
                    DSRecipPrintData.Tables("Member").Rows.Add(NewRow)
                Next

                ' Field names are grouped by prefix: TXT copies text, DAT formats a date, BOL
                ' prints yes or no, all into the Member table; names with other prefixes are
                ' skipped here.
                For Each dr In dsGen.Tables("ReceiptFields").Rows
                    If CStr(dr.Item("FieldName")).IndexOf("TXT") = 0 Then
                        NewRow = DSRecipPrintData.Tables("Member").NewRow
                        NewRow.Item("Label") = dr.Item("Label")
                        NewRow.Item("Text") = Receipt.Item(dr.Item("FieldName"))
                        DSRecipPrintData.Tables("Member").Rows.Add(NewRow)
                    ElseIf CStr(dr.Item("FieldName")).IndexOf("DAT") = 0 Then
                        NewRow = DSRecipPrintData.Tables("Member").NewRow
                        NewRow.Item("Label") = dr.Item("Label")
                        ' A null date prints "- -" instead of failing on CDate.
                        If Receipt.Item(dr.Item("FieldName")) IsNot System.DBNull.Value Then
                            NewRow.Item("Text") = CDate(Receipt.Item(dr.Item("FieldName"))).ToString(FormatDateSimple)
                        Else
                            NewRow.Item("Text") = "- -"
                        End If

                        DSRecipPrintData.Tables("Member").Rows.Add(NewRow)

                    ElseIf CStr(dr.Item("FieldName")).IndexOf("BOL") = 0 Then
                        NewRow = DSRecipPrintData.Tables("Member").NewRow
                        NewRow.Item("Label") = dr.Item("Label")
                        If CBool(Receipt.Item(dr.Item("FieldName"))) Then
                            NewRow.Item("Text") = "ΝΑΙ"
                        Else
                            NewRow.Item("Text") = "ΟΧΙ"
                        End If
                        DSRecipPrintData.Tables("Member").Rows.Add(NewRow)
                    End If
                Next
                ' A second pass puts only AMT fields into the Receipt table, which holds the
                ' amount lines separately from the text lines.
                For Each dr In dsGen.Tables("ReceiptFields").Rows
                    If CStr(dr.Item("FieldName")).IndexOf("AMT") = 0 Then
                        NewRow = DSRecipPrintData.Tables("Receipt").NewRow
                        NewRow.Item("Label") = dr.Item("Label")
                        NewRow.Item("Amount") = Receipt.Item(dr.Item("FieldName"))
                        DSRecipPrintData.Tables("Receipt").Rows.Add(NewRow)
                    End If
                Next
                ' The printed total is recalculated from the income rows linked to this receipt,
                ' not taken from the receipt row itself.
                cmdTXT.CommandText = "SELECT SUM(Amount) AS Total FROM tblIncomes WHERE idReceipt=" & mVoucherID
                TotalAmount = cmdTXT.ExecuteScalar()
                NewRow = DSRecipPrintData.Tables("Headers").NewRow
                NewRow.Item("MainTitle") = ReceiptTemplate.Item("MainTitle")
                NewRow.Item("SubTitle") = ReceiptTemplate.Item("SubTitle")
                NewRow.Item("RecipNum") = Receipt.Item("ReceiptNum")
                NewRow.Item("DateReceipt") = Receipt.Item("DateReceipt")
                NewRow.Item("TotalText") = EuroConvert.LongToEuroFullText(TotalAmount, EuroTextFormats.FirstPerson)
                ' An empty date label falls back to the organization's city.
                If CStr(ReceiptTemplate.Item("DateLabel")).Length = 0 Then
                    NewRow.Item("DateLabel") = Organization.City
                Else
                    NewRow.Item("DateLabel") = ReceiptTemplate.Item("DateLabel")
                End If
                NewRow.Item("SumLabel") = ReceiptTemplate.Item("SumaryLabel")
                NewRow.Item("Total") = TotalAmount
                DSRecipPrintData.Tables("Headers").Rows.Add(NewRow)

            End If
        Catch ex As System.Exception
            Exc = ex.Message
        Finally
            ' Runs on success and failure alike: the shared connection is closed and the shared
            ' command's parameters are cleared so the next call starts with none.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try


        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            Try
                ' Each branch below loads its template, binds the data, fills signatures,
                ' compiles, hooks rendering status and shows the report in VW1 before enabling
                ' print and save.
                If Not mReportType = ReportTypes.Receipt Then
                    If Voucher Is Nothing Then
                        MsgBox("Δεν βρέθηκε η καταχώρηση εντάλματος!", MsgBoxStyle.Exclamation, MSGError)
                    ElseIf mReportType < ReportTypes.APD Then
                        If mReportType = ReportTypes.Outcome Then
                            ' For a payment voucher not linked to an expense receipt (idAPD 0),
                            ' the explanation gains comments, document type and number, tax
                            ' comments and a breakdown of deductions.
                            If Voucher.Item("idAPD") = 0 Then
                                Voucher.Item("Explanation") = Voucher.Item("Explanation") & "<br>" & Voucher.Item("Comments") & "<br>(" & Voucher.Item("InvoiceType") & " " & Voucher.Item("Receipt") & ")"
                                If CStr(Voucher.Item("TaxComments")).Length > 0 Then
                                    Voucher.Item("Explanation") = Voucher.Item("Explanation") & "<br>" & CStr(Voucher.Item("TaxComments"))
                                End If
                                If Voucher.Item("MTPYAmount") > 0 Then
                                    ' Percentages are stored as whole numbers and divided by 100
                                    ' for the "P" format, so 4 is shown as a percentage of 4 under
                                    ' the current culture.
                                    Voucher.Item("Explanation") = Voucher.Item("Explanation") & "<br>" & "Κρατήσεις υπέρ Μ.Τ.Π.Υ. (" & CDec(Voucher.Item("MTPYPercent") / 100).ToString("P") & "): " & CDec(Voucher.Item("MTPYAmount")).ToString("C") & "<br>" & _
                                              "... Χαρτόσημο (" & CDec(Voucher.Item("MTPYStampPercent") / 100).ToString("P") & ") : " & CDec(Voucher.Item("MTPYStampAmount")).ToString("C") & "<br>" & _
                                              "... Ο.Γ.Α. χαρτοσήμου (" & CDec(Voucher.Item("MTPYOGAPercent") / 100).ToString("P") & "): " & CDec(Voucher.Item("MTPYOGAAmount")).ToString("C")
                                End If
                                If Voucher.Item("IKAEmployeeAmount") > 0 Then
                                    Voucher.Item("Explanation") = Voucher.Item("Explanation") & "<br>" & "Ι.Κ.Α. - Ε.Τ.Α.Μ. Εργαζομένου: " & CDec(Voucher.Item("IKAEmployeeAmount")).ToString("C")
                                End If
                                ' The summary line adds tax, employee insurance and the three MTPY
                                ' amounts; StampAmount is not part of this sum.
                                If Voucher.Item("IKAEmployeeAmount") > 0 Or Voucher.Item("MTPYAmount") > 0 Then
                                    Voucher.Item("Explanation") = Voucher.Item("Explanation") & "<br>" & "....................................................<br>" & _
                                                                    "Σύνολο φόρου & κρατήσεων: " & CDec(Voucher.Item("TaxAmount") + Voucher.Item("IKAEmployeeAmount") + Voucher.Item("MTPYAmount") + Voucher.Item("MTPYStampAmount") + Voucher.Item("MTPYOGAAmount")).ToString("C")
                                End If
                                ' The printed amount becomes the net payable: with VoucherAmount
                                ' 100, TaxAmount 20, StampAmount 2 and the rest 0, it shows 78.
                                ' The change is made only in the in-memory row.
                                Voucher.Item("VoucherAmount") = Voucher.Item("VoucherAmount") - (Voucher.Item("TaxAmount") + Voucher.Item("StampAmount") + Voucher.Item("MTPYAmount") + Voucher.Item("MTPYStampAmount") + _
                                                                Voucher.Item("MTPYOGAAmount") + Voucher.Item("IKAEmployeeAmount"))
                            Else
                                ' Vouchers linked to an expense receipt keep their explanation but
                                ' get the same net amount.
                                Voucher.Item("VoucherAmount") = Voucher.Item("VoucherAmount") - (Voucher.Item("TaxAmount") + Voucher.Item("StampAmount") + Voucher.Item("MTPYAmount") + Voucher.Item("MTPYStampAmount") + _
                                                            Voucher.Item("MTPYOGAAmount") + Voucher.Item("IKAEmployeeAmount"))
                            End If
                        ElseIf Voucher.Item("idReceipt") > 0 Then
                            ' Collection vouchers linked to a receipt show its number and invoice
                            ' date; the others append comments and use Customer as Supplier when
                            ' Supplier is null or empty.
                            Voucher.Item("Explanation") = Voucher.Item("Explanation") & "<br>" & Voucher.Item("Receipt") & " - " & CDate(Voucher.Item("InvoiceDate")).ToString(FormatDateSimple) & _
                                                            "<br>" & Voucher.Item("Comments")
                        Else
                            Voucher.Item("Explanation") = Voucher.Item("Explanation") & "<br>" & Voucher.Item("Comments")
                            If Voucher.Item("Supplier") Is System.DBNull.Value Then
                                Voucher.Item("Supplier") = Voucher.Item("Customer")
                            ElseIf CStr(Voucher.Item("Supplier")).Length = 0 Then
                                Voucher.Item("Supplier") = Voucher.Item("Customer")
                            End If
                        End If

                        ' A fresh report object is created so nothing from a previous template or
                        ' data binding is carried over.
                        Report = New StiReport
                        Report.Load(ReportRes.clsReports.Voucher)
                        Report.RegData(dsGen.Tables("voucher"))
                        FillOrgDetails()
                        Report.Compile()
                        ' The handler is attached to CompiledReport, which exists only after
                        ' Compile.
                        AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
                        Report.CompiledReport.ViewerControl = VW1
                        Report.CompiledReport.Show()
                        fMain.btnPrint.Enabled = True
                        fMain.btnSave.Enabled = True
                        ReportRendered = True
                    ElseIf mReportType = ReportTypes.APD Then
                        ' Expense receipts are shown from the stored procedure data without
                        ' changes.
                        Report = New StiReport
                        Report.Load(ReportRes.clsReports.APD)
                        Report.RegData(dsGen.Tables("voucher"))
                        FillOrgDetails()
                        Report.Compile()
                        AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
                        Report.CompiledReport.ViewerControl = VW1
                        Report.CompiledReport.Show()
                        fMain.btnPrint.Enabled = True
                        fMain.btnSave.Enabled = True
                        ReportRendered = True
                    ElseIf mReportType = ReportTypes.InvoiceCancellation Then
                        ' Turns line feeds into HTML breaks and then drops carriage returns, so
                        ' "a" CR LF "b" becomes "a<br>b" in the report.
                        Voucher.Item("Reason") = CStr(Voucher.Item("Reason")).Replace(vbLf, "<br>")
                        Voucher.Item("Reason") = CStr(Voucher.Item("Reason")).Replace(vbCr, "")
                        Voucher.Item("Reason") = CStr(Voucher.Item("Reason")).Replace(vbCrLf, "")
                        Report = New StiReport
                        Report.Load(ReportRes.clsReports.InvoiceCancellation)
                        Report.RegData(dsGen.Tables("voucher"))
                        FillOrgDetails()
                        Report.Compile()
                        AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
                        Report.CompiledReport.ViewerControl = VW1
                        Report.CompiledReport.Show()
                        fMain.btnPrint.Enabled = True
                        fMain.btnSave.Enabled = True
                        ReportRendered = True
                    ElseIf mReportType = ReportTypes.ReceiptCancellation Then
                        ' The same line break handling is applied to receipt cancellations.
                        Voucher.Item("Reason") = CStr(Voucher.Item("Reason")).Replace(vbLf, "<br>")
                        Voucher.Item("Reason") = CStr(Voucher.Item("Reason")).Replace(vbCr, "")
                        Voucher.Item("Reason") = CStr(Voucher.Item("Reason")).Replace(vbCrLf, "")
                        Report = New StiReport
                        Report.Load(ReportRes.clsReports.ReceiptCancellation)
                        Report.RegData(dsGen.Tables("voucher"))
                        FillOrgDetails()
                        Report.Compile()
                        AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
                        Report.CompiledReport.ViewerControl = VW1
                        Report.CompiledReport.Show()
                        fMain.btnPrint.Enabled = True
                        fMain.btnSave.Enabled = True
                        ReportRendered = True
                    End If
                Else
                    ' Receipts are bound to the typed dataset built in the first phase rather than
                    ' to the shared dataset.
                    Report = New StiReport
                    Report.Load(ReportRes.clsReports.Receipt)
                    Report.RegData(DSRecipPrintData)
                    FillOrgDetails()
                    Report.Compile()
                    AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
                    Report.CompiledReport.ViewerControl = VW1
                    Report.CompiledReport.Show()
                    fMain.btnPrint.Enabled = True
                    fMain.btnSave.Enabled = True
                    ReportRendered = True
                End If
            Catch ex As Exception
                Exc = ex.Message
            End Try
            If Exc.Length > 0 Then
                LogError(New StackTrace, Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shows a status text while the report renders and processes pending window messages so the
    ''' form keeps repainting.
    ''' </summary>
    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub
End Class
