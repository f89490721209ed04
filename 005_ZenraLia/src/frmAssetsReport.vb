' An MDI child form that runs a caller-supplied SQL query into the shared dataset, binds the rows
' to an asset-register report template and shows the compiled report in the viewer VW1. LoadData
' fills dsGen's "assets" table and registers it with a fresh report, then calls LoadReport to set
' the header, footer and criteria texts and compile. Print and Save act on whatever report the
' field holds. Errors pass through the shared Exc string and are logged and shown in a message
' box.
#Region "Imports"
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Diagnostics
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Engine
Imports Stimulsoft.Report.Export
Imports System.Data
Imports System.Data.SqlClient

#End Region

Public Class frmAssetsReport
    ''' <summary>
    ''' Set True only after the compiled report has been shown successfully.
    ''' </summary>
    Public ReportRendered As Boolean
    Private Report As New StiReport()
    ''' <summary>
    ''' Criteria text from LoadData, written into the txtCriteria box by LoadReport.
    ''' </summary>
    Private mCriteria As String

    Private Sub frmAssetsReport_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub
    Private Sub frmAssetsReport_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Unregisters the form and clears the global reference, so the next open creates a new
        ' instance.
        RemoveForm("fAssetsReport")
        Deactivating()
        fAssetsReport = Nothing
    End Sub
    Private Sub frmAssetsReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ReportRendered = False
        Me.MdiParent = fMain
        Using rs As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using
        ' Print and Save stay disabled until LoadReport renders a report.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        ReportRendered = False
        LoadedForms.Add(Me, "fAssetsReport")
        Me.Text = "Επισκόπηση μητρώου παγίων"
    End Sub
    Public Sub LoadData(ByVal SQL As String, ByVal Criteria As String)
        Dim dr As DataRow = Nothing
        Exc = ""
        Try
            mCriteria = Criteria
            ClearDataset()
            cmdTXT.CommandText = SQL
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "assets")
            ' A new report is created on each load, so data registered by an earlier load is not
            ' reused.
            Report = New StiReport
            Report.RegData(dsGen)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' A failed query stops here, before LoadReport, so no report is built from a partial fill.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        LoadReport()
    End Sub
    Private Sub LoadReport()
        Dim dr As DataRow = Nothing
        Dim drs() As DataRow = Nothing
        Dim i As Integer = 0
        Try
            Report.Load(ReportRes.clsReports.AssetsReport)
            SetOrganizationHeader(Report)
            Dim Text As StiText
            Text = CType(Report.GetComponents()("txtHeader"), StiText)
            Text.Text = "ΜΗΤΡΩΟ ΠΑΓΙΩΝ"
            Text = CType(Report.GetComponents()("txtFooter"), StiText)
            Text.Text = "ΜΗΤΡΩΟ ΠΑΓΙΩΝ<br>" & Organization.Title
            Text = CType(Report.GetComponents()("txtCriteria"), StiText)
            Text.Text = mCriteria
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
        ' Exc is not cleared in LoadReport; this relies on LoadData having reset it before the
        ' call.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub
    Public Sub Print()
        Exc = ""
        Try
            Report.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub
    Public Sub Save()
        SaveReportAs(Report, SaveFile)
    End Sub
    ''' <summary>
    ''' Updates the status text while rendering, and DoEvents keeps the form responsive.
    ''' </summary>
    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub
End Class
