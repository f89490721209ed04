' Shows a withdrawals report inside the main MDI window. LoadData runs the given query into the
' shared dataset, builds a display name for each member and registers the data with a new report.
' LoadReport then loads the withdrawals template, fills in the header, footer and criteria texts,
' compiles the report and shows it in the viewer VW1. The main form's Print and Save buttons are
' enabled only after that render succeeds, and Print and Save act on the same Report. Errors are
' collected in the shared Exc, logged and then shown in a message box.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Viewer
Imports Stimulsoft.Report.Components
Imports System.Reflection
Imports System.Diagnostics
Imports ReportRes

Public Class frmWithdrawalsReport
    Dim Withdrawals As DataTable
    ''' <summary>
    ''' Set to True only after LoadReport has shown the compiled report; Load resets it to False.
    ''' </summary>
    Public ReportRendered As Boolean
    Dim Report As New StiReport
    ''' <summary>
    ''' Criteria text kept by LoadData so LoadReport can put it in txtCriteria.
    ''' </summary>
    Private mCriteria As String

    Private Sub frmWithdrawalsReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Marks this form as the active one before the shared toolbar buttons are refreshed.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmWithdrawalsReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Uses the same key that Load registers in LoadedForms, then clears the global reference
        ' to the form.
        RemoveForm("fWithdrawalsReport")
        Deactivating()
        fWithdrawalsReport = Nothing
    End Sub

    Private Sub frmWithdrawalsReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ReportRendered = False
        Me.MdiParent = fMain
        Using rs As IO.Stream = [Assembly].GetExecutingAssembly().GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using
        ' Print and Save stay off until a report has actually been rendered.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        ReportRendered = False
        LoadedForms.Add(Me, "fWithdrawalsReport")
        Me.Text = "Αναλήψεις"
    End Sub

    Public Sub LoadData(ByVal SQL As String, ByVal Criteria As String)
        Dim dRow As DataRow = Nothing

        ' Cleared first so the check after Finally sees only errors from this run.
        Exc = ""
        Try
            mCriteria = Criteria
            ClearDataset()
            cmdTXT.CommandText = SQL
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "Withdraws")
            Withdrawals = dsGen.Tables("Withdraws")
            For Each dRow In Withdrawals.Rows
                ' Builds Member from name parts; e.g. LastName "Smith", FirstName "John",
                ' FatherName "Paul" gives "Smith John / Paul", and an empty FatherName gives
                ' "Smith John".
                If CStr(dRow("FatherName")).Length = 0 Then
                    dRow("Member") = dRow("LastName") & " " & dRow("FirstName")
                Else
                    dRow("Member") = dRow("LastName") & " " & dRow("FirstName") & " / " & dRow("FatherName")
                End If

            Next
            Report = New StiReport
            Report.RegData(dsGen)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs whether or not Fill succeeded, so the connection is not left open.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' The report is built only when the query step raised no error.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReport()
        End If
    End Sub

    Private Sub LoadReport()
        Dim i As Integer
        Dim row As DataRow = Nothing
        Dim rarray() As DataRow = Nothing

        i = 0
        Try
            Report.Load(clsReports.Withdrawals)
            SetOrganizationHeader(Report)
            ' Header and footer both show the organization's budget year.
            CType(Report.GetComponents.Item("txtHeader"), StiText).Text = "ΑΝΑΛΗΨΕΙΣ ΟΙΚ. ΕΤΟΥΣ " & Organization.Budget.BudgetYear
            CType(Report.GetComponents.Item("txtFooter"), StiText).Text = "ΑΝΑΛΗΨΕΙΣ ΟΙΚ. ΕΤΟΥΣ " & Organization.Budget.BudgetYear & "<br>" & Organization.Title
            CType(Report.GetComponents.Item("txtCriteria"), StiText).Text = mCriteria
            Report.Compile()
            ' CompiledReport exists only after Compile, so the handler is attached here.
            AddHandler Report.CompiledReport.Rendering, New EventHandler(AddressOf OnRendering)
            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Sub Print()
        Exc = ""
        Try
            Report.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Sub Save()
        ' Saving is handed off to SaveReportAs together with the current Report.
        SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' Lets the window repaint and show the status text while rendering.
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
