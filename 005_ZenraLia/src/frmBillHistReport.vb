' Shows a Stimulsoft report of bills and their payment records inside the main MDI window. The
' constructor stores two SQL filter fragments. Load sets the report localization, registers the
' form and calls LoadData. LoadData builds a two-statement query from those fragments, fills the
' shared dataset and registers it with a fresh report. FillOrgDetails then loads the report
' template, sets the header and footer, compiles it and shows it in the viewer. Print and Save
' both act on the current Report, and the main window's print and save buttons are enabled only
' once rendering succeeds.
Imports Stimulsoft.Report

Public Class frmBillHistReport

    ''' <summary>
    ''' LoadData replaces this instance and FillOrgDetails loads the template into it; Print and
    ''' Save use whichever instance is current.
    ''' </summary>
    Private Report As New StiReport
    Private mCriteria As String
    ''' <summary>
    ''' Appended the same way to the payments query, where only the aliases O and B exist.
    ''' </summary>
    Private mCriteriaForOutcomes As String
    ''' <summary>
    ''' Set to True only as the last step of a successful FillOrgDetails.
    ''' </summary>
    Public ReportRendered As Boolean

    Private Sub frmBillHistReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Unregisters under the same key used in Load and drops the global reference to this form.
    ''' </summary>
    Private Sub frmBillHistReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fBillHistReport")
        Deactivating()
        fBillHistReport = Nothing
    End Sub

    Private Sub frmBillHistReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ReportRendered = False
        MdiParent = fMain
        ' The localization comes from an embedded resource and is loaded before any report is
        ' built; the Using block disposes the stream.
        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using
        ' Both buttons stay disabled until FillOrgDetails finishes without error.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fBillHistReport")
        Me.Text = "Ιστορικό πληρωμών (για παραστατικά από το πρόχειρο παραστατικών)"
        Me.LoadData()
    End Sub

    ''' <summary>
    ''' Returns two statements separated by a semicolon, so one Fill produces two tables in this
    ''' order: bills newest first, then payments grouped by bill, newest first within each bill.
    ''' </summary>
    Function SQL() As String
        ' STRGen is a shared builder and is emptied first so text from an earlier query is not
        ' carried into this one.
        STRGen.Remove(0, STRGen.Length)
        STRGen.Append("SELECT idBill,Receipt,DateBill,Amount,FPA,(I.Title) AS InvoiceType,(SUP.Title) AS Supplier,AFM,(C.Title) AS Category ")
        STRGen.Append(" FROM tblBills AS B ")
        STRGen.Append(" JOIN LookupSuppliers AS SUP ")
        STRGen.Append(" ON B.idSupplier=SUP.idSupplier ")
        STRGen.Append(" JOIN LookupInvoiceTypes AS I ")
        STRGen.Append(" ON B.idInvoiceType=I.ID ")
        STRGen.Append(" JOIN LookupSupplierCategories AS C ")
        STRGen.Append(" ON SUP.idCategory=C.ID ")
        STRGen.Append(mCriteria)
        STRGen.Append(" ORDER BY DateBill DESC; ")
        STRGen.Append(" SELECT idOutcome,DateOutcome,O.Amount,O.idBill FROM tblOutcomes AS O ")
        STRGen.Append(" JOIN tblBills AS B ")
        STRGen.Append(" ON O.idBill=B.idBill ")
        STRGen.Append(mCriteriaForOutcomes)
        STRGen.Append(" ORDER BY O.idBill,DateOutcome DESC; ")
        Return STRGen.ToString
    End Function

    Private Sub LoadData()
        Dim SourceView As DataView = Nothing
        Dim rTable As DataTable = Nothing
        Dim r As DataRow = Nothing
        Exc = ""
        Try
            ReportRendered = False
            Me.Focus()
            ' The code below addresses the result tables by index 0 and 1, so dsGen must hold only
            ' this query's results.
            ClearDataset()
            cmdTXT.CommandText = SQL()
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen)
            ' The tables are renamed so the registered data is known to the report by these names
            ' rather than by the adapter's default names.
            dsGen.Tables(0).TableName = "Bills"
            dsGen.Tables(1).TableName = "Outcomes"
            Report = New StiReport
            Report.RegData(dsGen)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' The connection is closed whether or not Fill failed; the cmdSP parameters are
            ' cleared here as well.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' FillOrgDetails runs only after a successful load, so Exc is still empty when it starts.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            Me.FillOrgDetails()
        End If
    End Sub

    Private Sub FillOrgDetails()
        Try
            ' Loads the template into the report that already holds the data registered in
            ' LoadData.
            Report.Load(ReportRes.clsReports.BillHistory)
            SetOrganizationHeader(Report)
            DirectCast(Report.GetComponents("txtHeader"), Components.StiText) _
                        .Text = "ΙΣΤΟΡΙΚΟ ΠΛΗΡΩΜΩΝ ΠΑΡΑΣΤΑΤΙΚΩΝ"
            DirectCast(Report.GetComponents("txtFooter"), Components.StiText) _
                    .Text = "ΙΣΤΟΡΙΚΟ ΠΛΗΡΩΜΩΝ ΠΑΡΑΣΤΑΤΙΚΩΝ" & "<br>" & Organization.Title

            ' The Rendering handler and the viewer are attached to the compiled instance, so this
            ' order of steps is required.
            Report.Compile()
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Sets the status text and pumps the message queue so the window keeps repainting while the
    ''' report renders.
    ''' </summary>
    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub

    Public Sub Print()
        Exc = ""
        Try
            Report.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub Save()
        ' Delegates to SaveReportAs using the shared SaveFile setting.
        SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub New(ByVal Criteria As String, ByVal CriteriaForOutcomes As String)
        MyBase.New()

        ' The fragments are stored here and read later by SQL when Load triggers LoadData.
        mCriteria = Criteria
        mCriteriaForOutcomes = CriteriaForOutcomes
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
        AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler
    End Sub

End Class
