' Shows a log report in a window inside the main form. At construction the form receives a SQL
' query and a users table. On load it runs the query into the shared dataset and copies each row
' into the report table. Each copied row gets a formatted date, the user's name and an action
' title. It then loads, compiles and shows the report template in the viewer VW1. After the report
' renders, the main form's print and save buttons are enabled, and Print, Save and the Ctrl+P and
' Ctrl+S keys act on the current Report.
Imports System.Data
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports ReportRes
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient

Public Class frmLogReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaced by a new instance in LoadReport, so Print and Save act on the initial unloaded
    ''' instance until a load succeeds.
    ''' </summary>
    Private Report As New Stimulsoft.Report.StiReport
    ''' <summary>
    ''' Reset to False when loading starts and set True only after the report is shown without
    ''' error.
    ''' </summary>
    Public ReportRendered As Boolean

    Private tblLog As DataTable
    ''' <summary>
    ''' LogTable points at the "Log" table inside LOGData, so rows added to it are the data the
    ''' report receives through RegData.
    ''' </summary>
    Private LOGData As dsLOG
    Private LogTable As DataTable
    ''' <summary>
    ''' Users table from the constructor, searched by idUser to resolve names and the admin flag.
    ''' </summary>
    Private mTBLUsers As DataTable
    Private mSQL As String

    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmLogReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me

        ButtonStates()
    End Sub

    Private Sub frmLogReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fLogReport")
        Deactivating()
        fLogReport = Nothing
    End Sub

    Private Sub frmLogReport_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' The keys follow the main form's button states, which stay disabled until the report
        ' renders, so both shortcuts do nothing before that.
        If e.Control AndAlso e.KeyCode = Keys.P AndAlso fMain.btnPrint.Enabled = True Then
            Call Print()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S AndAlso fMain.btnSave.Enabled = True Then
            Call Save()
        End If
    End Sub

    Private Sub frmLogReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        ReportRendered = False

        Me.MdiParent = fMain

        Dim myAssembly As [Reflection].Assembly = System.[Reflection].Assembly.GetExecutingAssembly()
        Using rs As IO.Stream = myAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using

        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fLogReport")
        Text = "Επισκόπηση αρχείου καταγραφής ενεργειών"
        Call LoadData()
    End Sub

    Public Sub Print()
        Exc = ""

        Try
            Report.Print()
        Catch Ex As Exception
            Exc = Ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub Save()
        SaveReportAs(Report, SaveFile)
    End Sub

    Private Sub LoadData()
        Dim TMPRow As DataRow = Nothing
        Exc = ""

        Try
            ReportRendered = False
            Me.Focus()

            ClearDataset()
            ' The query text is set only after the connection opens; it is the SQL string passed
            ' to the constructor.
            adGen.SelectCommand = cmdTXT

            Conn.Open()
            cmdTXT.CommandText = mSQL
            adGen.Fill(dsGen, "log")

            Me.tblLog = dsGen.Tables("log")
        Catch Ex As Exception
            Exc = Ex.Message
        Finally
            ' Runs whether or not Fill failed, so the connection is closed on both paths.
            Conn.Close()
        End Try

        ' Επεξεργαζόμαστε και γεμίζουμε το πίνακα της έκθεσης
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, MSGError)
        Else
            ' The report is built only when the query produced no error.
            Call LoadReport()
        End If
    End Sub

    Private Sub LoadReport()
        Dim TMPRow As DataRow = Nothing
        Dim TBLRow As DataRow = Nothing
        Dim UserRows() As DataRow = Nothing
        Exc = ""

        Try
            ' Προσθέτουμε τις εγγραφές στον πίνακα της έκθεσης
            For Each TMPRow In Me.tblLog.Rows
                TBLRow = LogTable.NewRow
                ' Stored as text with day, month, four-digit year and 24-hour hours and minutes,
                ' without seconds.
                TBLRow!DateLog = CDate(TMPRow!DateLog).ToString("dd/MM/yyyy HH:mm")
                ' The filter is built by joining the id into the expression; only exactly one
                ' match gives a name, and zero or several matches give "- - -".
                UserRows = mTBLUsers.Select("idUser=" & TMPRow!idUser)

                If UserRows.Length = 1 Then
                    If UserRows(0)!isAdmin Then
                        TBLRow!FullName = UserRows(0)!FullName & " (Διαχειριστής)"
                    Else
                        TBLRow!FullName = UserRows(0)!FullName
                    End If
                Else
                    TBLRow!FullName = "- - -"
                End If

                ' The action value is converted to a string to serve as the lookup key for its
                ' title.
                TBLRow!Action = UserActionTitles.Item(CStr(TMPRow!Action))
                TBLRow!Comments = TMPRow!Comments
                LogTable.Rows.Add(TBLRow)
            Next TMPRow

            ' Γεμίζω την έκθεση
            Report = New StiReport
            ' Data is registered before the template loads. FillOrgDetails edits template
            ' components, so it must run before Compile.
            Report.RegData(LOGData)
            Report.Load(ReportRes.clsReports.LogReport)
            FillOrgDetails()
            Report.Compile()
            ' Attached to the compiled report, because that instance is the one rendered and shown
            ' in VW1.
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = Me.VW1
            Report.CompiledReport.Show()
            ' Ενεργοποιούμε το εικονίδιο εκτύπωσης της φόρμας και το μενού
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch Ex As Exception
            Exc = Ex.Message
        End Try

        ' Αν υπάρχουν σφάλματα, καταγράφουμε και επιστρέφουμε
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' Lets the window process pending messages so the status text can appear during rendering.
        Application.DoEvents()
    End Sub

    Private Sub FillOrgDetails()
        Dim TMPRow As DataRow
        Dim OrgRows() As DataRow
        Dim i As Integer = 0

        SetOrganizationHeader(Report)

        ' Σειρές Τίτλου και Υποσέλιδου
        DirectCast(Report.GetComponents().Item("txtTitle"), StiText).Text = "ΑΡΧΕΙΟ ΚΑΤΑΓΡΑΦΗΣ ΕΝΕΡΓΕΙΩΝ"
        ' The footer joins the fixed title and the organization title with an HTML line break.
        DirectCast(Report.GetComponents().Item("txtFooter"), StiText).Text = "ΑΡΧΕΙΟ ΚΑΤΑΓΡΑΦΗΣ ΕΝΕΡΓΕΙΩΝ" & "<br>" & Organization.Title
    End Sub

    Public Sub New(ByVal SQL As String, ByVal tblUsers As DataTable)
        ' Αρχικοποίηση του form
        MyBase.New()

        ' Both values must be set here, before Load runs LoadData with mSQL.
        mTBLUsers = tblUsers
        mSQL = SQL
        LOGData = New dsLOG
        LogTable = LOGData.Tables("Log")

        ' Αυτός ο κώδικας απαιτείται από το Windows Form Designer
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
        ' Both viewer buttons are routed to ViwerHandler, which has an empty body.
        AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler

    End Sub

End Class
