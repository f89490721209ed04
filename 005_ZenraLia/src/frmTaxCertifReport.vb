' Shows a tax-withholding certificate for one certificate id as a Stimulsoft report inside the
' main MDI window. Load disables the main Print and Save buttons, registers the form, then calls
' LoadCertificate. LoadCertificate fills the shared dataset from a stored procedure and names its
' tables. Only if that succeeds does LoadReport bind the data, compile the report, show it in the
' viewer and re-enable the buttons.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Report.Print

Public Class frmTaxCertifReport
    Private mIdCertif As Integer
    Private Report As New Stimulsoft.Report.StiReport
    ''' <summary>
    ''' Set to True only after the compiled report has been shown without error.
    ''' </summary>
    Public ReportRendered As Boolean

    Public Sub New(ByVal IdCertif As Integer)
        mIdCertif = IdCertif


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmTaxCertifReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmTaxCertifReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Removes the registration made in Load under the same key.
        RemoveForm("fTaxCertifReport")
        Deactivating()
        fTaxCertifReport = Nothing
    End Sub

    Private Sub frmTaxCertifReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = fMain

        ' These stay disabled until LoadReport succeeds, so there is nothing to print or save
        ' before then.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False

        Me.Text = "Προβολή βεβαίωσης παρακράτησης φόρου"
        LoadedForms.Add(Me, "fTaxCertifReport")

        LoadCertificate()
    End Sub

    Private Sub LoadCertificate()
        Dim p1 As New VistaDB.Provider.VistaDBParameter("@idCertif", VistaDB.VistaDBType.Int, 4, 1)
        Dim dtRow As DataRow = Nothing

        Exc = ""
        Try
            ' The dataset is cleared first so that table positions 0 to 2 hold only this
            ' procedure's result sets.
            ClearDataset()

            p1.Value = mIdCertif
            cmdSP.Parameters.Add(p1)
            cmdSP.CommandText = "usp_GetTaxCertificate"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)

            ' The tables are named by position, so the procedure must return supplier, certificate
            ' and items in that order under the names the report uses.
            dsGen.Tables(0).TableName = "Supplier"
            dsGen.Tables(1).TableName = "Certificate"
            dsGen.Tables(2).TableName = "CertifItems"

            Report = New Stimulsoft.Report.StiReport

            ' Each item row gets its TaxLabel from its TaxPercent before the data is handed to the
            ' report.
            For Each dtRow In dsGen.Tables("CertifItems").Rows
                dtRow("TaxLabel") = GetTaxLabel(dtRow("TaxPercent"))
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' Clearing the parameters lets the shared command be reused by later calls.
            cmdSP.Parameters.Clear()
        End Try

        ' The report is loaded only when the data step recorded no error.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        Else
            LoadReport()
        End If
    End Sub

    Private Sub LoadReport()
        Exc = ""
        Try
            Report.Load(ReportRes.clsReports.TaxCertificate)
            Report.RegData(dsGen)
            SetOrganizationHeader(Report)
            Report.Compile()

            ' The handler is attached to the compiled report, which exists only after Compile.
            AddHandler Me.Report.CompiledReport.Rendering, AddressOf Me.OnRendering
            Me.Report.CompiledReport.ViewerControl = Me.VW1
            Me.Report.CompiledReport.Show()

            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            Me.ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub Print()
        Exc = ""
        Try
            Me.Report.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MSGError)
        End If
    End Sub

    Public Sub Save()
        SaveReportAs(Me.Report, Me.SaveFile, "")
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' Lets the window repaint so the status text is shown during rendering.
        Application.DoEvents()
    End Sub

End Class
