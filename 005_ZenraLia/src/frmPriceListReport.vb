''' <summary>
''' Shows a price-list DataTable, given to the constructor, as a Stimulsoft report in an MDI child
''' form of fMain. Load registers the form, disables fMain's print and save buttons and calls
''' LoadReport. LoadReport binds the table, sets the header and footer texts, compiles the report,
''' shows it in VW1 and then turns those buttons back on. Print and Save act on the Report field and
''' can also be triggered with Ctrl+P and Ctrl+S, but only while fMain's matching buttons are
''' enabled. ReportRendered becomes True only when LoadReport finishes without an exception.
''' </summary>
Public Class frmPriceListReport
    Private Report As New Stimulsoft.Report.StiReport
    Private mPriceList As DataTable
    Public ReportRendered As Boolean

    Private Sub frmPriceListReport_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmPriceListReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes the registration made in Load and clears the shared fPriceListReport reference.
        RemoveForm("fPriceListReport")
        Deactivating()
        fPriceListReport = Nothing
    End Sub

    Private Sub frmPriceListReport_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.P Then
            If fMain.btnPrint.Enabled Then Me.Print()

        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Me.Save()
        End If
    End Sub

    Private Sub frmPriceListReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ReportRendered = False
        Me.MdiParent = fMain
        ' The localization must be loaded before LoadReport builds the report, which is why it
        ' runs first.
        Using rs As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            Stimulsoft.Report.StiConfig.LoadLocalization(rs)
        End Using
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fPriceListReport", Nothing, Nothing)

        Me.Text = "Τιμοκατάλογος εισφορών"
        Me.LoadReport()
    End Sub

    Public Sub Print()
        ' Clears the shared Exc so that an old message is not logged again.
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
        SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Report As Stimulsoft.Report.StiReport = CType(sender, Stimulsoft.Report.StiReport)
        Report.StatusString = "Προετοιμασία αναφοράς"
        ' Lets the UI process pending messages so the status text can appear while rendering
        ' continues.
        Application.DoEvents()
    End Sub

    Private Sub LoadReport()
        Exc = ""
        Try
            ' A fresh report replaces the field's initial instance on every call.
            Report = New Stimulsoft.Report.StiReport
            Report.RegData(mPriceList)
            Report.Load(ReportRes.clsReports.PriceList)
            SetOrganizationHeader(Report)
            Dim txt As Stimulsoft.Report.Components.StiText = Report.GetComponents("txtHeader")
            txt.Text = "ΤΙΜΟΚΑΤΑΛΟΓΟΣ ΕΙΣΦΟΡΩΝ"
            txt = Report.GetComponents("txtFooter")
            txt.Text = "ΤΙΜΟΚΑΤΑΛΟΓΟΣ ΕΙΣΦΟΡΩΝ" & "<br>" & Organization.Title
            Report.Compile()
            ' The handler goes on the compiled instance, because that instance is the one that
            ' renders and is shown.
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

    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    Public Sub New(ByVal tblPriceList As DataTable)
        ' The table is stored here because Load later reads it through LoadReport.
        mPriceList = tblPriceList
        InitializeComponent()
        AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
        AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler
    End Sub

End Class
