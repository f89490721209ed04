Imports Stimulsoft
Imports Stimulsoft.Base.Localization
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dialogs
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.CrossTab

Public Class frmReceiptsReport
    Private Report As New Stimulsoft.Report.StiReport
    Public ReportRendered As Boolean
    Private mSQL As String
    Public Sub New(SQL As String)

        mSQL = SQL

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
        AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler
    End Sub

    Private Sub ViwerHandler(sender As Object, e As EventArgs)
    End Sub
    Private Sub frmReceiptsReport_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' ButtonStates refreshes the main form's buttons for this form once it becomes active.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmReceiptsReport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The key must match the one registered in Load.
        RemoveForm("fReceiptsReport")
        Deactivating()
        fReceiptsReport = Nothing
    End Sub

    ''' <summary>
    ''' KeyPreview is set on the form so these keys arrive here even while the viewer has focus.
    ''' </summary>
    Private Sub frmReceiptsReport_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' ********************************************************************************************
        ' Αν ο χρήστης πατήσει Control-P, φέρνουμε το παράθυρο της εκτύπωσης της αναφοράς
        ' πέρνοντας έτσι τον έλεγχο, ενώ αν πατήσει Control-S αποθηκεύουμε την αναφορά σε pdf
        ' ********************************************************************************************
        If e.Control AndAlso e.KeyCode = Keys.P Then
            If fMain.btnPrint.Enabled Then
                Print()
            End If
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Save()
        End If
    End Sub

    Private Sub frmReceiptsReport_Load(sender As System.Object, e As EventArgs) Handles MyBase.Load

        ReportRendered = False
        MdiParent = fMain

        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml") ' Greek translation
            StiConfig.LoadLocalization(rs)
        End Using
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fReceiptsReport", Nothing, Nothing)
        Me.Text = "Επισκόπηση πίνακα αποδείξεων"
        LoadData()
    End Sub

    Public Sub Print()

        Exc = ""
        Try
            Report.Print()
        Catch ex As Exception
            Exc = ex.Message()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Name, Exc, "")
            MsgBox(Exc, vbCritical, MSGError)
        End If

    End Sub

    Public Sub Save()
        SaveReportAs(Report, SaveFile, "")
    End Sub


    Private Sub LoadData()
        Dim dr As System.Data.DataRow = Nothing

        Exc = ""
        Try
            ReportRendered = False
            Focus()
            ClearDataset()
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            cmdTXT.CommandText = mSQL
            ' The fetched rows go into dsGen under the table name receipts, and dsGen is then
            ' registered with the report.
            adGen.Fill(dsGen, "receipts")

            Report = New Stimulsoft.Report.StiReport
            Report.RegData(dsGen)
            Report.Load(ReportRes.clsReports.Receipts)
            FillOrgDetails()
            Report.Compile()
            ' CompiledReport exists only after Compile, so the rendering handler is attached here
            ' and not on Report.
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()
            ' Print and Save stay disabled if any step above throws, and the Ctrl-P and Ctrl-S
            ' handlers check these flags.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message()
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Name, Exc, "")
            MsgBox(Exc, vbCritical, MSGError)
        End If
    End Sub

    Private Sub OnRendering(sender As Object, e As EventArgs)
        ' Καθώς το Stimulsoft είναι πολύ αργό στην ετοιμασία μεγάλων αναφορών
        ' εμφανίζουμε ενημερωτικό μήνυμα για να δώσει κουράγιο στον χρήστη
        ' Επίσης για να γίνει η ομαλή μετάβαση από το προηγούμενο μήνυμα (Γίνεται Έλεγχος..., Αναζήτηση αποδείξεων).
        ' Δυστυχώς το μήνυμα αποτυπώνεται στο τέλος της προετοιμασίας της αναφοράς και οχι στην αρχή, άρα
        ' αυξάνεται ψευδοαισθητά ο χρόνος αναμονής (αλλα oxi του επεξεργαστή)
        CType(sender, Stimulsoft.Report.StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' DoEvents lets the status text repaint while rendering holds the UI thread.
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub FillOrgDetails()
        Dim i As Integer
        Dim dr As System.Data.DataRow = Nothing
        Dim drOrganization() As System.Data.DataRow = Nothing

        i = 0
        SetOrganizationHeader(Report)
        ' The template loaded from Receipts must contain text components named txtHeader and
        ' txtFooter, or txt is Nothing and setting Text throws. This runs after Load and before
        ' Compile, so the compiled report picks up these texts.
        Dim txt As StiText = Report.GetComponents.Item("txtHeader")
        txt.Text = "ΚΑΤΑΣΤΑΣΗ ΕΚΔΟΘΕΙΣΩΝ ΑΠΟΔΕΙΞΕΩΝ ΕΙΣΠΡΑΞΗΣ"
        txt = Report.GetComponents.Item("txtFooter")
        txt.Text = "ΚΑΤΑΣΤΑΣΗ ΕΚΔΟΘΕΙΣΩΝ ΑΠΟΔΕΙΞΕΩΝ ΕΙΣΠΡΑΞΗΣ<br>" & Organization.City & ": " & Date.Now.ToString(FormatDateSimple)

    End Sub


End Class
