' Shows a deposits report inside the main MDI window. LoadData runs the given SQL into the shared
' dataset, registers it with a fresh StiReport and then hands off to LoadReport. LoadReport loads
' the report template, fills in the header, footer and criteria texts, compiles the report and
' shows it in the viewer. Print and Save both use that same Report field, so they depend on
' LoadData having run first. The main window's print and save buttons are disabled on load and
' enabled only after a report is shown, and errors at each step are logged and shown in a message
' box instead of being thrown.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports System.Data.SqlClient
Imports ZenraLia.ReportRes


Public Class frmDepositsReport
    Private Deposits As DataTable
    Public ReportRendered As Boolean
    ''' <summary>
    ''' A new instance replaces this on every LoadData call, so data from an earlier query is not
    ''' carried over.
    ''' </summary>
    Private Report As New StiReport    

    Private Sub frmDepositsReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Marks this form as myMod's active form, then ButtonStates refreshes the shared toolbar.
        myMod.ActivatedForm = Me       
        myMod.ButtonStates()
    End Sub

    Private Sub frmDepositsReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Removes the form from LoadedForms under the same key that Load registers it with.
        myMod.RemoveForm("fDepositsReport")
        myMod.Deactivating()
        myMod.fDepositsReport = Nothing
    End Sub

    Private Sub frmDepositsReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReportRendered = False
        Me.MdiParent = myMod.fMain
        'Set lang attributes
        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            ' Loads the report engine's localization from an embedded resource, and the Using
            ' block disposes the stream once it has been read.
            StiConfig.LoadLocalization(rs)
        End Using
        myMod.fMain.btnPrint.Enabled = False
        myMod.fMain.btnSave.Enabled = False
        ReportRendered = False
        myMod.LoadedForms.Add(Me, "fDepositsReport")
        Me.Text = "Καταθέσεις"
    End Sub

    Private mCriteria As String

    Public Sub LoadData(ByVal SQL As String, ByVal Criteria As String)
        myMod.Exc = ""
        Try
            ' Kept so that LoadReport can print the criteria text on the report.
            mCriteria = Criteria
            myMod.ClearDataset()
            myMod.cmdTXT.CommandText = SQL
            myMod.adGen.SelectCommand = myMod.cmdTXT
            myMod.Conn.Open()
            myMod.adGen.Fill(myMod.dsGen, "Deposits")
            Deposits = myMod.dsGen.Tables("Deposits")
            Report = New StiReport()
            Report.RegData(myMod.dsGen)            
        Catch ex As Exception
            myMod.Exc = ex.Message
        Finally
            ' Runs even when Open or Fill fails, so the shared connection is not left open.
            myMod.Conn.Close()
            myMod.cmdSP.Parameters.Clear()
        End Try
        ' LoadReport runs only when the query succeeded. It does not reset Exc itself and relies
        ' on the value being cleared here.
        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)
        Else            
            LoadReport()
        End If
    End Sub

    Private Sub LoadReport()
        Dim Item As Integer
        Dim cRow As DataRow = Nothing
        Dim aRows() As DataRow = Nothing
        Item = 0
        Try

            Report.Load(ReportRes.clsReports.DepositsReport)
            myMod.SetOrganizationHeader(Report)
            CType(Report.GetComponents("txtHeader"), Components.StiText).Text = "ΚΑΤΑΘΕΣΕΙΣ ΟΙΚ. ΕΤΟΥΣ " & myMod.Organization.Budget.BudgetYear
            CType(Report.GetComponents("txtFooter"), Components.StiText).Text = "ΚΑΤΑΘΕΣΕΙΣ ΟΙΚ. ΕΤΟΥΣ " & myMod.Organization.Budget.BudgetYear & "<br>" & myMod.Organization.Title
            CType(Report.GetComponents("txtCriteria"), Components.StiText).Text = mCriteria
            Report.Compile()
            ' The handler is attached to the compiled instance, which is the one that renders, not
            ' to the template held in Report.
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = Me.VW1
            Report.CompiledReport.Show()
            'Enable buttons
            myMod.fMain.btnPrint.Enabled = True
            myMod.fMain.btnSave.Enabled = True
            ' This becomes True only if every step above succeeded. If any step throws, the print
            ' and save buttons stay disabled.
            ReportRendered = True
        Catch ex As Exception
            myMod.Exc = ex.Message
        End Try
        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)
        End If
    End Sub

    Public Sub Print()
        myMod.Exc = ""
        Try
            Report.Print()
        Catch ex As Exception
            myMod.Exc = ex.Message
        End Try
        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)
        End If
    End Sub

    Public Sub Save()
        myMod.SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        Dim rpt As StiReport = DirectCast(sender, StiReport)
        rpt.StatusString = "Προετοιμασία αναφοράς"
        ' Lets the form repaint so the status text appears while rendering continues.
        Application.DoEvents()        
    End Sub

End Class
