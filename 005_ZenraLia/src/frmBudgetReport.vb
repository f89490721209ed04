' Shows one budget, either a live one or one from the history, as a Stimulsoft report in an MDI
' child form. Load registers the form and sets its caption, then calls LoadData. LoadData calls a
' stored procedure that fills the shared dsGen. It reorders the income and outcome rows so that
' each cumulator row is directly followed by the rows that cumulate into it, then sums their
' forecasts into the cumulator. LoadReports then loads a template, binds dsGen to it, fills the
' label texts and shows the compiled report in VW1. The main window's Print and Save buttons are
' disabled on Load and are enabled again only after rendering succeeds.
Imports VistaDB.Provider
Imports Stimulsoft.Report
Imports System.Reflection
Imports System.Windows.Forms
Imports System.IO.Path

Public Class frmBudgetReport

    ''' <summary>
    ''' tblIncomes and tblOutcomes point to the same DataTable objects inside dsGen. Changes made
    ''' later through dsGen.Tables("tblIncomes") and dsGen.Tables("tblOutcomes") are therefore what
    ''' these fields see.
    ''' </summary>
    Dim tblOrganization, tblOutcomes, tblIncomes As DataTable
    ''' <summary>
    ''' mIdBudget is a budget id or a history id, depending on mFromHistory. BudgetYear comes from
    ''' the first organization row and is used for the forecast column headings.
    ''' </summary>
    Dim mIdBudget, BudgetYear As Integer
    Dim Report As New StiReport
    ''' <summary>
    ''' Set to False at the start of LoadData and to True only at the end of a successful
    ''' LoadReports.
    ''' </summary>
    Public ReportRendered As Boolean
    Dim mFromHistory As Boolean

    Public Sub New(ByVal IdBudget As Integer, ByVal FromHistory As Boolean)

        mIdBudget = IdBudget
        mFromHistory = FromHistory
        ReportRendered = False

        ' Loads the localization from the embedded resource into the global Stimulsoft
        ' configuration before the viewer control is created. The Using block disposes the stream.
        Using rs As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using

        ' This call is required by the designer.
        InitializeComponent()

        AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
        AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler
    End Sub

    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmBudgetReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Records this form as the active one so the toolbar can be refreshed for it.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmBudgetReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Unregisters under the same key that Load uses, then drops the global reference to this
        ' form.
        RemoveForm("fBudgetReport")
        Deactivating()
        fBudgetReport = Nothing

    End Sub

    Private Sub frmBudgetReport_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' The shortcuts follow the main toolbar. They are checked against the buttons' Enabled
        ' state, so Ctrl+P or Ctrl+S does nothing until LoadReports has rendered the report.
        If e.Control AndAlso e.KeyCode = Keys.P Then
            If fMain.btnPrint.Enabled Then Print()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Save()
        End If
    End Sub

    Private Sub frmBudgetReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = fMain
        ' Disabled here and enabled again only by LoadReports once the report is shown.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False

        ' The key must match the one passed to RemoveForm in FormClosing.
        LoadedForms.Add(Me, "fBudgetReport")

        If mFromHistory Then
            Me.Text = "Επισκόπηση προϋπολογισμού από το ιστορικό"
        Else
            Me.Text = "Επισκόπηση προϋπολογισμού"
        End If

        VW1.LoadConfig()
        LoadData()
    End Sub

    Public Sub Save()

        SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub LoadData()
        ' Both parameters are built, but only the one that matches the budget source is added to
        ' cmdSP.
        Dim idParam As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim idhistoryParam As New VistaDBParameter("@idHistory", VistaDBType.Int, 4, 1)
        Dim column As DataColumn
        Dim BudgetRow, IncomeRow, OutcomeRow, HistoryRow As DataRow
        Dim cur As Integer = 0
        Dim CumulatingIncomes, CumulatingOutcomes As DataTable
        Exc = ""
        Try

            ReportRendered = False

            ' The table indices 0, 1 and 2 below assume that the procedure's three result sets are
            ' the first tables in dsGen.
            ClearDataset()

            adGen.SelectCommand = cmdSP

            Conn.Open()
            If mFromHistory Then
                idhistoryParam.Value = mIdBudget
                cmdSP.Parameters.Add(idhistoryParam)
                cmdSP.CommandText = "usp_GetHistBudgetForReport"
            Else
                idParam.Value = mIdBudget
                cmdSP.Parameters.Add(idParam)
                cmdSP.CommandText = "usp_GetBudgetForReport"
            End If

            adGen.Fill(dsGen)

            tblOrganization = dsGen.Tables.Item(0)
            tblIncomes = dsGen.Tables.Item(1)
            tblOutcomes = dsGen.Tables.Item(2)

            ' If the organization table has no rows, this throws. The error is caught, logged and
            ' shown, and no report is loaded.
            BudgetYear = tblOrganization.Rows(0).Item("BudgetYear")

            ' RegData in LoadReports registers the tables by name, so the tables are renamed here
            ' before binding.
            dsGen.Tables(0).TableName = "tblOrganization"
            dsGen.Tables.Item(1).TableName = "tblIncomes"
            dsGen.Tables.Item(2).TableName = "tblOutcomes"

            'Order incomes and outcomes so that cumulators are directly followed by cumulated
            CumulatingIncomes = dsGen.Tables("tblIncomes").Clone  'copy the structure
            ' Builds the new order in a clone. Plain rows, which are neither cumulators nor
            ' cumulated, come first. Each top-level cumulator follows, directly followed by the
            ' rows whose CumulateTo equals its idDrawingBudget. Example: plain A, cumulator C with
            ' id 7, and X and Y with CumulateTo 7 give the order A, C, X, Y. A row matching
            ' neither filter, such as a cumulator with a nonzero CumulateTo, is not copied.
            For Each BudgetRow In dsGen.Tables("tblIncomes").Select("isCumulator = 0 AND CumulateTo = 0")
                IncomeRow = CumulatingIncomes.NewRow
                For Each column In dsGen.Tables("tblIncomes").Columns
                    IncomeRow(column.ColumnName) = BudgetRow(column.ColumnName)
                Next
                CumulatingIncomes.Rows.Add(IncomeRow)
            Next

            For Each BudgetRow In dsGen.Tables("tblIncomes").Select("isCumulator = 1 AND CumulateTo = 0")
                IncomeRow = CumulatingIncomes.NewRow
                For Each column In dsGen.Tables("tblIncomes").Columns
                    IncomeRow(column.ColumnName) = BudgetRow(column.ColumnName)
                Next
                CumulatingIncomes.Rows.Add(IncomeRow)
                ' The filter is built by appending the cumulator's idDrawingBudget value to the
                ' filter string.
                For Each HistoryRow In dsGen.Tables("tblIncomes").Select("isCumulator = 0 AND CumulateTo = " & BudgetRow("idDrawingBudget"))
                    IncomeRow = CumulatingIncomes.NewRow
                    For Each column In dsGen.Tables("tblIncomes").Columns
                        IncomeRow(column.ColumnName) = HistoryRow(column.ColumnName)
                    Next
                    CumulatingIncomes.Rows.Add(IncomeRow)
                Next

            Next

            ' Clears and refills the same table instead of replacing it, so tblIncomes and the
            ' table name still refer to the reordered rows.
            dsGen.Tables("tblIncomes").Rows.Clear()

            For Each IncomeRow In CumulatingIncomes.Rows
                BudgetRow = dsGen.Tables("tblIncomes").NewRow
                For Each column In dsGen.Tables("tblIncomes").Columns
                    BudgetRow(column.ColumnName) = IncomeRow(column.ColumnName)
                Next
                dsGen.Tables("tblIncomes").Rows.Add(BudgetRow)
            Next

            ' Applies the same ordering to outcomes as to incomes above.
            CumulatingOutcomes = dsGen.Tables("tblOutcomes").Clone  'copy the structure
            For Each BudgetRow In dsGen.Tables("tblOutcomes").Select("isCumulator = 0 AND CumulateTo = 0")
                OutcomeRow = CumulatingOutcomes.NewRow
                For Each column In dsGen.Tables("tblOutcomes").Columns
                    OutcomeRow(column.ColumnName) = BudgetRow(column.ColumnName)
                Next
                CumulatingOutcomes.Rows.Add(OutcomeRow)
            Next

            For Each BudgetRow In dsGen.Tables("tblOutcomes").Select("isCumulator = 1 AND CumulateTo = 0")
                OutcomeRow = CumulatingOutcomes.NewRow
                For Each column In dsGen.Tables("tblOutcomes").Columns
                    OutcomeRow(column.ColumnName) = BudgetRow(column.ColumnName)
                Next
                CumulatingOutcomes.Rows.Add(OutcomeRow)
                For Each HistoryRow In dsGen.Tables("tblOutcomes").Select("isCumulator = 0 AND CumulateTo = " & BudgetRow("idDrawingBudget"))
                    OutcomeRow = CumulatingOutcomes.NewRow
                    For Each column In dsGen.Tables("tblOutcomes").Columns
                        OutcomeRow(column.ColumnName) = HistoryRow(column.ColumnName)
                    Next
                    CumulatingOutcomes.Rows.Add(OutcomeRow)
                Next
            Next

            dsGen.Tables("tblOutcomes").Rows.Clear()

            For Each OutcomeRow In CumulatingOutcomes.Rows
                BudgetRow = dsGen.Tables("tblOutcomes").NewRow
                For Each column In dsGen.Tables("tblOutcomes").Columns
                    BudgetRow(column.ColumnName) = OutcomeRow(column.ColumnName)
                Next
                dsGen.Tables("tblOutcomes").Rows.Add(BudgetRow)
            Next

            'Calculate cumulator values

            For Each IncomeRow In tblIncomes.Select("isCumulator=1")

                ' Runs after the reordering, on the same table. Each cumulator gets the sums of
                ' its children's forecasts. For example, X with ForecastCurr 100 and Y with 50
                ' give C a ForecastCurr of 150. A cumulator with no children gets the result of
                ' Compute over no rows.
                IncomeRow("ForecastPrev") = tblIncomes.Compute("SUM(ForecastPrev)", "CumulateTo=" & IncomeRow("idDrawingBudget"))
                IncomeRow("ForecastCurr") = tblIncomes.Compute("SUM(ForecastCurr)", "CumulateTo=" & IncomeRow("idDrawingBudget"))
            Next

            For Each OutcomeRow In tblOutcomes.Select("isCumulator=1")
                OutcomeRow("ForecastPrev") = tblOutcomes.Compute("SUM(ForecastPrev)", "CumulateTo=" & OutcomeRow("idDrawingBudget"))
                OutcomeRow("ForecastCurr") = tblOutcomes.Compute("SUM(ForecastCurr)", "CumulateTo=" & OutcomeRow("idDrawingBudget"))
            Next

        Catch vEx As Exception
            Exc = vEx.Message
        Finally
            ' Runs whether or not the fill succeeded. Clearing the parameters lets the shared
            ' cmdSP be reused with a different parameter on the next call.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' The report is built only when no error was recorded.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReports()
        End If

    End Sub

    Private Sub LoadReports()
        Dim radSettings As DataRow = Nothing
        Dim LabelDS As String = ""
        Dim SignMembers As String = ""
        Dim SignPresident As String = ""
        Dim SignSecretary As String = ""
        Dim SignTeasurer As String = ""

        Exc = ""
        Try
            ' Starts from the default label texts. These are replaced by the organization's
            ' translation row only when there is exactly one such row.
            LabelDS = DefaultNames.Item("LabelDS")
            SignMembers = DefaultNames.Item("SignMembers")
            SignPresident = DefaultNames.Item("SignPresident")
            SignSecretary = DefaultNames.Item("SignSecretary")
            SignTeasurer = DefaultNames.Item("SignTeasurer")

            If Organization.tblTranslations IsNot Nothing AndAlso Organization.tblTranslations.Rows.Count = 1 Then
                radSettings = Organization.tblTranslations.Rows(0)
                LabelDS = radSettings.Item("LabelDS")
                SignMembers = radSettings.Item("SignMembers")
                SignPresident = radSettings.Item("SignPresident")
                SignSecretary = radSettings.Item("SignSecretary")
                SignTeasurer = radSettings.Item("SignTeasurer")
            End If

            ' FirstBudgetSelected picks the template. The previous-year headings below are set
            ' only for the other template.
            If FirstBudgetSelected Then
                Report.Load(ReportRes.clsReports.FirstBudget)
            Else
                Report.Load(ReportRes.clsReports.Budget)
            End If

            ' Binds the reordered dsGen, so the report shows cumulators with their computed totals
            ' followed by their children.
            Report.RegData(dsGen)

            SetOrganizationHeader(Report)

            CType(Report.GetComponents("txtLabelDS"), Stimulsoft.Report.Components.StiText).Text = LabelDS
            CType(Report.GetComponents("txtSignMembers"), Stimulsoft.Report.Components.StiText).Text = SignMembers
            CType(Report.GetComponents("txtSignPresident"), Stimulsoft.Report.Components.StiText).Text = SignPresident
            CType(Report.GetComponents("txtSignSecretary"), Stimulsoft.Report.Components.StiText).Text = SignSecretary
            CType(Report.GetComponents("txtSignTeasurer"), Stimulsoft.Report.Components.StiText).Text = SignTeasurer

            CType(Report.GetComponents("txtCity"), Stimulsoft.Report.Components.StiText).Text = Organization.City & ", "

            If Not FirstBudgetSelected Then
                ' Subtraction binds tighter than concatenation, so the heading shows the year
                ' before BudgetYear.
                CType(Report.GetComponents("txtProvIncPrev"), Stimulsoft.Report.Components.StiText).Text = "ΠΡΟΒΛ. " & BudgetYear - 1
            End If
            CType(Report.GetComponents("txtProvIncCurr"), Stimulsoft.Report.Components.StiText).Text = "ΠΡΟΒΛ. " & BudgetYear
            If Not FirstBudgetSelected Then
                CType(Report.GetComponents("txtProvOutPrev"), Stimulsoft.Report.Components.StiText).Text = "ΠΡΟΒΛ. " & BudgetYear - 1
            End If
            CType(Report.GetComponents("txtProvOutCurr"), Stimulsoft.Report.Components.StiText).Text = "ΠΡΟΒΛ. " & BudgetYear

            ' The Rendering handler is attached to the compiled report, not to Report. That
            ' compiled report is the one shown in VW1.
            Report.Compile()
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()

            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True

            ' Reached only if every step above succeeded. On any failure ReportRendered stays
            ' False and the buttons stay disabled.
            ReportRendered = True
        Catch vEx As Exception
            Exc = vEx.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub Print()

        Exc = ""
        Try

            ' Prints the same Report object that LoadReports loaded and compiled. Errors are
            ' logged and shown like the loading errors.
            Report.Print()

        Catch vEx As Exception
            Exc = vEx.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' Lets pending window messages run so that the status text appears while rendering is in
        ' progress.
        Application.DoEvents() 'needed while rendering to show the above string in the statusbar 
    End Sub

End Class
