' Shows the assessment (Απολογισμός) report for one budget as an MDI child inside a Stimulsoft
' viewer. Loading the form disables the main toolbar's print and save buttons and the menu entries
' that open this form. LoadData then runs a stored procedure into the shared dataset dsGen,
' reorders income and outcome rows so each cumulator row is followed by the rows it sums, and
' fills in the cumulator totals. Only when that succeeds does LoadReports bind dsGen to the report
' template, set labels and headers, compile and show the report, and re-enable print and save.
' Print, Save and the Ctrl+P/Ctrl+S shortcuts all act on the single Report field, and closing the
' form re-enables the menu entries and clears the global fAssessment reference.
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Viewer

Public Class frmAssessment

    ''' <summary>
    ''' Holds the four result sets of usp_GetAssessment in the order returned: organization,
    ''' incomes, outcomes and rest rows. The income and outcome fields keep the unordered originals,
    ''' not the reordered tables that end up in dsGen.
    ''' </summary>
    Private tblOrganization As DataTable
    Private tblOutcomes As DataTable
    Private tblIncomes As DataTable
    Private tblRest As DataTable
    Dim mIdBudget As Integer
    ''' <summary>
    ''' One report instance per form: LoadReports loads and compiles it, and Print and Save then use
    ''' it.
    ''' </summary>
    Dim Report As New Stimulsoft.Report.StiReport
    ''' <summary>
    ''' Becomes True only after LoadReports has compiled and shown the report without an exception.
    ''' </summary>
    Public ReportRendered As Boolean

    Public Sub New(ByVal IdBudget As Integer)
        Me.mIdBudget = IdBudget
        Me.ReportRendered = False
        ' Loads the report localization from an embedded resource before InitializeComponent
        ' creates the viewer VW1.
        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            Stimulsoft.Report.StiConfig.LoadLocalization(rs)
        End Using
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler VW1.ClickSaveButton, AddressOf Me.ViwerHandler
        AddHandler VW1.ClickPrintButton, AddressOf Me.ViwerHandler

    End Sub
    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


    Private Sub frmAssessment_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Marks this form as the active one and refreshes the shared toolbar buttons through
        ' ButtonStates.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmAssessment_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Re-enables the menu entries that Load disabled, so the assessment can be opened again
        ' from the main menu or from the budget codes form.
        fMain.mnuAssessment.Enabled = True
        If Not fBudgetCodes Is Nothing Then
            fBudgetCodes.mnuAssesment.Enabled = True
        End If
        ' Removes the form from LoadedForms, where Load registered it under the same key.
        RemoveForm("fAssessment")
        Deactivating()
        fAssessment = Nothing

    End Sub

    Private Sub frmAssessment_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' The shortcuts follow the main toolbar. Print and save are enabled only after LoadReports
        ' succeeds, so Ctrl+P and Ctrl+S do nothing before the report is shown.
        If e.Control AndAlso e.KeyCode = Keys.P Then
            If fMain.btnPrint.Enabled Then
                Print()
            Else
                Exit Sub
            End If

        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then
                Save()
            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub frmAssessment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Print and save stay disabled until LoadReports has shown the report. The menu entries
        ' stay disabled until the form closes.
        Me.MdiParent = fMain
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        fMain.mnuAssessment.Enabled = False
        If Not fBudgetCodes Is Nothing Then
            fBudgetCodes.mnuAssesment.Enabled = False
        End If

        LoadedForms.Add(Me, "fAssessment")
        Me.Text = "Απολογισμός"
        Me.VW1.LoadConfig()
        ' Loads the data and, only if that succeeds, builds and shows the report, all during Load.
        LoadData()
    End Sub

    Public Sub Save()
        ' Saves this form's Report through the shared SaveReportAs helper.
        SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub LoadData()
        Dim prm As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim x As Integer = 0

        Dim Income As DataRow = Nothing
        Dim Outcome As DataRow = Nothing

        Dim AmountForecastSum As Object = Nothing
        Dim AmountDoneSum As Object = Nothing

        Dim newRow As DataRow = Nothing
        Dim incRow As DataRow = Nothing
        Dim subRows() As DataRow = Nothing
        Dim col As DataColumn = Nothing
        ' These locals shadow the fields of the same name. Inside this method the unqualified
        ' names are the new reordered tables, while Me.tblIncomes and Me.tblOutcomes are the
        ' procedure's results.
        Dim tblIncomes As DataTable = Nothing
        Dim tblOutcomes As DataTable = Nothing

        Exc = ""
        Try
            ClearDataset()
            ' The copy loops below write into these seven columns. Every column of the procedure's
            ' income and outcome results must also exist here, or the copy throws.
            tblIncomes = New DataTable("tblIncomes")
            tblOutcomes = New DataTable("tblOutcomes")

            tblIncomes.Columns.Add("idDrawingBudget", System.Type.GetType("System.Int32"))
            tblIncomes.Columns.Add("BudgetCode", System.Type.GetType("System.String"))
            tblIncomes.Columns.Add("Title", System.Type.GetType("System.String"))
            tblIncomes.Columns.Add("AmountForecast", System.Type.GetType("System.Decimal"))
            tblIncomes.Columns.Add("AmountDone", System.Type.GetType("System.Decimal"))
            tblIncomes.Columns.Add("isCumulator", System.Type.GetType("System.Boolean"))
            tblIncomes.Columns.Add("CumulateTo", System.Type.GetType("System.Int32"))

            tblOutcomes.Columns.Add("idDrawingBudget", System.Type.GetType("System.Int32"))
            tblOutcomes.Columns.Add("BudgetCode", System.Type.GetType("System.String"))
            tblOutcomes.Columns.Add("Title", System.Type.GetType("System.String"))
            tblOutcomes.Columns.Add("AmountForecast", System.Type.GetType("System.Decimal"))
            tblOutcomes.Columns.Add("AmountDone", System.Type.GetType("System.Decimal"))
            tblOutcomes.Columns.Add("isCumulator", System.Type.GetType("System.Boolean"))
            tblOutcomes.Columns.Add("CumulateTo", System.Type.GetType("System.Int32"))

            prm.Value = Me.mIdBudget
            ' cmdSP is shared. The parameter is removed again in Finally, so the next user of
            ' cmdSP does not inherit it.
            cmdSP.Parameters.Add(prm)
            cmdSP.CommandText = "usp_GetAssessment"
            adGen.SelectCommand = cmdSP

            Conn.Open()
            adGen.Fill(dsGen)
            Me.tblOrganization = dsGen.Tables(0)
            Me.tblIncomes = dsGen.Tables(1)
            Me.tblOutcomes = dsGen.Tables(2)
            Me.tblRest = dsGen.Tables(3)
            ' Remove further down finds the original income and outcome tables by these names.
            dsGen.Tables(0).TableName = "tblOrganization"
            dsGen.Tables(1).TableName = "tblIncomes"
            dsGen.Tables(2).TableName = "tblOutcomes"
            dsGen.Tables(3).TableName = "tblRest"

            ' Σύνθεση πινάκων εσόδων, εξόδων
            For Each Income In Me.tblIncomes.Select("isCumulator=0 AND CumulateTo=0")
                newRow = tblIncomes.NewRow()
                For Each col In Income.Table.Columns
                    newRow(col.ColumnName) = Income.Item(col.ColumnName)
                Next
                tblIncomes.Rows.Add(newRow)
            Next

            ' Each cumulator row is copied and then immediately followed by the rows whose
            ' CumulateTo equals its idDrawingBudget, so children appear right under their total. A
            ' row whose CumulateTo matches no cumulator is not copied at all.
            For Each Income In Me.tblIncomes.Select("isCumulator=1")
                newRow = tblIncomes.NewRow()
                For Each col In Income.Table.Columns
                    newRow(col.ColumnName) = Income.Item(col.ColumnName)
                Next

                tblIncomes.Rows.Add(newRow)
                subRows = Me.tblIncomes.Select("CumulateTo=" & Income.Item("idDrawingBudget"))
                For Each incRow In subRows
                    newRow = tblIncomes.NewRow()
                    For Each col In incRow.Table.Columns
                        newRow(col.ColumnName) = incRow.Item(col.ColumnName)
                    Next
                    tblIncomes.Rows.Add(newRow)
                Next
            Next

            ' Outcomes get the same ordering as incomes: stand-alone rows first, then each
            ' cumulator with its children.
            For Each Outcome In Me.tblOutcomes.Select("isCumulator=0 AND CumulateTo=0")
                newRow = tblOutcomes.NewRow()
                For Each col In Outcome.Table.Columns
                    newRow(col.ColumnName) = Outcome.Item(col.ColumnName)
                Next
                tblOutcomes.Rows.Add(newRow)
            Next

            For Each Outcome In Me.tblOutcomes.Select("isCumulator=1")
                newRow = tblOutcomes.NewRow()
                For Each col In Outcome.Table.Columns
                    newRow(col.ColumnName) = Outcome.Item(col.ColumnName)
                Next
                tblOutcomes.Rows.Add(newRow)
                subRows = Me.tblOutcomes.Select("CumulateTo=" & Outcome.Item("idDrawingBudget"))
                For Each incRow In subRows
                    newRow = tblOutcomes.NewRow()
                    For Each col In incRow.Table.Columns
                        newRow(col.ColumnName) = incRow.Item(col.ColumnName)
                    Next
                    tblOutcomes.Rows.Add(newRow)
                Next
            Next

            ' Cumulator totals are recomputed from their direct children in the new table. For
            ' example, children with AmountForecast 120.456 and 30 give 150.456, which is
            ' formatted as "150.46" and parsed back, so the total is 150.46. A cumulator with no
            ' children gets a SUM of DBNull and is set to 0.
            For Each tempRow As DataRow In tblIncomes.Select("isCumulator=1")
                AmountForecastSum = tblIncomes.Compute("SUM(AmountForeCast)", "CumulateTo=" & tempRow.Item("idDrawingBudget"))
                AmountDoneSum = tblIncomes.Compute("SUM(AmountDone)", "CumulateTo=" & tempRow.Item("idDrawingBudget"))
                If AmountForecastSum Is DBNull.Value Then
                    tempRow.Item("AmountForeCast") = 0
                Else
                    ' Formatting and parsing both use the current culture, so the round trip only
                    ' rounds the value to two decimals.
                    tempRow.Item("AmountForeCast") = CDec(CDec(AmountForecastSum).ToString("0.00"))
                End If
                If AmountDoneSum Is DBNull.Value Then
                    tempRow.Item("AmountDone") = 0
                Else
                    tempRow.Item("AmountDone") = CDec(CDec(AmountDoneSum).ToString("0.00"))
                End If
            Next


            ' Outcome cumulators get the same child totals, with the same rounding and zero for no
            ' children.
            For Each tempRow As DataRow In tblOutcomes.Select("isCumulator=1")
                AmountForecastSum = tblOutcomes.Compute("SUM(AmountForeCast)", "CumulateTo=" & tempRow.Item("idDrawingBudget"))
                AmountDoneSum = tblOutcomes.Compute("SUM(AmountDone)", "CumulateTo=" & tempRow.Item("idDrawingBudget"))
                If AmountForecastSum Is DBNull.Value Then
                    tempRow.Item("AmountForeCast") = 0
                Else
                    tempRow.Item("AmountForeCast") = CDec(CDec(AmountForecastSum).ToString("0.00"))
                End If
                If AmountDoneSum Is DBNull.Value Then
                    tempRow.Item("AmountDone") = 0
                Else
                    tempRow.Item("AmountDone") = CDec(CDec(AmountDoneSum).ToString("0.00"))
                End If
            Next

            ' Prefixes each rest row's FundSource with its position in row order, so the first
            ' becomes "1. " followed by its text, the second "2. ", and so on.
            If Me.tblRest.Rows.Count > 0 Then
                For Each tempRow As DataRow In tblRest.Rows
                    x += 1
                    tempRow.Item("FundSource") = x & ". " & tempRow.Item("FundSource")
                Next
            End If

            ' Swaps the unordered tables for the reordered ones under the same names, so the
            ' report bound to dsGen sees the ordered rows with their totals.
            dsGen.Tables.Remove("tblIncomes")
            dsGen.Tables.Remove("tblOutcomes")
            dsGen.Tables.Add(tblIncomes)
            dsGen.Tables.Add(tblOutcomes)

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs on success and failure alike, so the connection is closed and the shared
            ' command is reset even when Fill throws.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' The report is built only when no step above has set Exc.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReports()
        End If
    End Sub

    Private Sub LoadReports()
        Dim TXT As StiText
        Dim row As DataRow = Nothing
        Dim LabelDS As String = ""
        Dim SignMembers As String = ""
        Dim SignPresident As String = ""
        Dim SignSecretary As String = ""
        Dim SignTeasurer As String = ""

        Exc = ""
        Try
            ' Label and signature texts default to DefaultNames and are replaced only when the
            ' organization has exactly one translation row.
            LabelDS = DefaultNames("LabelDS")
            SignMembers = DefaultNames("SignMembers")
            SignPresident = DefaultNames("SignPresident")
            SignSecretary = DefaultNames("SignSecretary")
            SignTeasurer = DefaultNames("SignTeasurer")
            If Not Organization.tblTranslations Is Nothing Then
                If Organization.tblTranslations.Rows.Count = 1 Then
                    row = Organization.tblTranslations.Rows(0)
                    LabelDS = row.Item("LabelDS")
                    SignMembers = row.Item("SignMembers")
                    SignPresident = row.Item("SignPresident")
                    SignSecretary = row.Item("SignSecretary")
                    SignTeasurer = row.Item("SignTeasurer")
                End If
            End If
            ' Loads the template from the ReportRes resource and binds it to the dataset that
            ' LoadData built.
            Report.Load(ReportRes.clsReports.Assessment)
            Report.RegData(dsGen)
            SetOrganizationHeader(Report)

            TXT = CType(Report.GetComponents("txtLabelDS"), StiText)
            TXT.Text = LabelDS
            TXT = CType(Report.GetComponents("txtSignMembers"), StiText)
            TXT.Text = SignMembers
            TXT = CType(Report.GetComponents("txtSignPresident"), StiText)
            TXT.Text = SignPresident
            TXT = CType(Report.GetComponents("txtSignSecretary"), StiText)
            TXT.Text = SignSecretary
            TXT = CType(Report.GetComponents("txtSignTeasurer"), StiText)
            TXT.Text = SignTeasurer

            TXT = CType(Report.GetComponents("txtProvIncPrev"), StiText)
            TXT.Text = "ΠΡΟΥΠ/ΤΑ"
            TXT = CType(Report.GetComponents("txtProvIncCurr"), StiText)
            TXT.Text = "ΠΡΑΓΜ/ΤΑ"

            TXT = CType(Report.GetComponents("txtProvOutPrev"), StiText)
            TXT.Text = "ΠΡΟΥΠ/ΤΑ"
            TXT = CType(Report.GetComponents("txtProvOutCurr"), StiText)
            TXT.Text = "ΠΡΑΓΜ/ΤΑ"

            ' An active budget, or one that is neither active nor closed, gets the provisional
            ' title with today's date. The ElseIf therefore covers exactly an inactive, closed
            ' budget, which gets the final title dated 31 December of its year.
            If Organization.Budget.IsActive Or (Not Organization.Budget.IsActive And Not Organization.Budget.IsClosed) Then
                TXT = CType(Report.GetComponents("txtYearHeader"), StiText)
                TXT.Text = "ΠΡΟΣΩΡΙΝΟΣ ΑΠΟΛΟΓΙΣΜΟΣ" _
                    & "<br>" & "ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ " & Organization.Budget.BudgetYear

                TXT = CType(Report.GetComponents("txtAnalysis"), StiText)
                TXT.Text = "ΑΝΑΛΥΣΗ ΧΡΗΜΑΤΙΚΟΥ ΥΠΟΛΟΙΠΟΥ " _
                             & "ΤΗΝ " & Date.Now.ToString(FormatDateSimple)

                TXT = CType(Report.GetComponents("txtRestNow"), StiText)
                TXT.Text = "ΧΡΗΜΑΤΙΚΟ ΥΠΟΛΟΙΠΟ " _
                           & Date.Now.ToString(FormatDateSimple)

            ElseIf Organization.Budget.IsClosed Then
                TXT = CType(Report.GetComponents("txtYearHeader"), StiText)
                TXT.Text = "ΑΠΟΛΟΓΙΣΜΟΣ" _
                    & "<br>" & "ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ " & Organization.Budget.BudgetYear

                TXT = CType(Report.GetComponents("txtAnalysis"), StiText)
                TXT.Text = "ΑΝΑΛΥΣΗ ΧΡΗΜΑΤΙΚΟΥ ΥΠΟΛΟΙΠΟΥ " _
                             & "ΤΗΣ 31<sup>ης</sup> ΔΕΚΕΜΒΡΙΟΥ " & Organization.Budget.BudgetYear

                TXT = CType(Report.GetComponents("txtRestNow"), StiText)
                TXT.Text = "ΧΡΗΜΑΤΙΚΟ ΥΠΟΛΟΙΠΟ " _
                    & "31/12/" & Organization.Budget.BudgetYear
            End If
            ' Compiling creates CompiledReport. The rendering handler and the viewer are attached
            ' to that compiled instance, not to Report itself, before Show.
            Report.Compile()
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = CType(Me.VW1, IStiViewerControl)
            Report.CompiledReport.Show()
            ' Print and save are enabled only once the report is shown. If an exception occurs,
            ' they stay disabled and ReportRendered stays False.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub Print()
        Exc = ""
        Try
            ' Prints the report that LoadReports compiled. Errors are logged and shown in the same
            ' way as in the other steps.
            Report.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mReport As Stimulsoft.Report.StiReport = CType(sender, Stimulsoft.Report.StiReport)
        ' Sets a preparation status on the report being rendered and processes pending window
        ' messages, so the UI repaints while rendering runs.
        mReport.StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub

End Class
