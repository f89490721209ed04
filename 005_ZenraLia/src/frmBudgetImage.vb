' Builds two kinds of budget report for one budget id and shows them in Stimulsoft viewers inside
' this MDI child form. On load it runs usp_GetAssessment, reorders and totals the income and
' outcome rows, and shows the assessment report in VW1. When the user applies date, remainder and
' budget-code criteria, it runs usp_GetBudgetImage and fills four more reports, each in its own
' viewer. Both paths share dsGen, cmdSP, adGen and Conn, clear the command's parameters in
' Finally, and collect failures in the shared Exc string, which is logged and shown; reports load
' only when Exc stays empty. Save and Print choose a report by the selected tab index, so the tab
' order must match their Select Case mapping.
Imports System.Drawing.Printing
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Print
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Base
Imports VistaDB.Provider
Imports System.Reflection
Imports System.Drawing.Drawing2D

''' <summary>
''' The form registers itself under the key "fBudgetImage" in Load and removes that key on closing,
''' and it disables the main menu entry while it is open.
''' </summary>
Public Class frmBudgetImage

    ''' <summary>
    ''' Outcome rows from the first result set of usp_GetBudgetImage. ApplyCriteria clears and
    ''' refills this same table object in the new order, so this field, dsGen and the report bound
    ''' to it all see the same rows.
    ''' </summary>
    Private tblBudgetImageOutcomes As DataTable
    Private tblBudgetImageIncomes As DataTable
    ''' <summary>
    ''' Renamed inside dsGen so that reports bound to the whole dataset can find it by name.
    ''' </summary>
    Private tblOutcomesDetails As DataTable
    Private tblIncomesDetails As DataTable

    Private mIdBudget As Integer

    ''' <summary>
    ''' Each of the five reports is tied to one viewer and one tab index. Save and Print map tab 0
    ''' to this report, tab 1 to repOutcomeAnalysis, tab 2 to repImageIncomes, tab 3 to
    ''' repIncomeAnalysis and tab 4 to Report.
    ''' </summary>
    Private repImageOutComes As New StiReport
    Private repImageIncomes As New StiReport
    Private repIncomeAnalysis As New StiReport
    Private repOutcomeAnalysis As New StiReport
    ''' <summary>
    ''' Assessment report, filled by LoadAssessment and shown in VW1.
    ''' </summary>
    Private Report As New StiReport
    ''' <summary>
    ''' Set to False when ApplyCriteria starts and set to True only after LoadReports has shown all
    ''' four criteria reports. The assessment path never changes it.
    ''' </summary>
    Public ReportRendered As Boolean

    ''' <summary>
    ''' Tables filled by usp_GetAssessment. tblIncomes and tblOutcomes keep the raw result tables
    ''' even after LoadAssessment removes those tables from dsGen and puts reordered copies in their
    ''' place.
    ''' </summary>
    Private tblOrganization, tblOutcomes, tblIncomes, tblRest As DataTable

    ''' <summary>
    ''' The localization is read from an embedded resource before InitializeComponent creates the
    ''' viewer controls. The save and print buttons of all five viewers are then routed to
    ''' ViwerHandler.
    ''' </summary>
    Public Sub New(ByVal IdBudget As Integer)
        mIdBudget = IdBudget
        ReportRendered = False
        Using rs As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using

        '''' This call is required by the Windows Form Designer.
        InitializeComponent()

        '''' Add any initialization after the InitializeComponent() call.
        AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
        AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler
        AddHandler vwIncomes.ClickSaveButton, AddressOf ViwerHandler
        AddHandler vwIncomes.ClickPrintButton, AddressOf ViwerHandler
        AddHandler vwOutcomes.ClickSaveButton, AddressOf ViwerHandler
        AddHandler vwOutcomes.ClickPrintButton, AddressOf ViwerHandler
        AddHandler vwImageIncomes.ClickSaveButton, AddressOf ViwerHandler
        AddHandler vwImageIncomes.ClickPrintButton, AddressOf ViwerHandler
        AddHandler vwImageOutcomes.ClickSaveButton, AddressOf ViwerHandler
        AddHandler vwImageOutcomes.ClickPrintButton, AddressOf ViwerHandler
    End Sub

    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' The shared ActivatedForm is set to this form before ButtonStates runs.
    ''' </summary>
    Private Sub frmBudgetImage_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes what Load set up: re-enables the menu entry, removes the "fBudgetImage" registration
    ''' and clears the global reference to this form.
    ''' </summary>
    Private Sub frmBudgetImage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuBudgetImage.Enabled = True
        RemoveForm("fBudgetImage")
        Deactivating()
        fBudgetImage = Nothing
    End Sub

    ''' <summary>
    ''' Print and Save stay disabled until LoadAssesReports or LoadReports shows a report. The menu
    ''' entry is disabled so the form cannot be opened twice. ClearFields must run first, so the
    ''' date pickers hold the budget year before the assessment is loaded.
    ''' </summary>
    Private Sub frmBudgetImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = fMain
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        fMain.mnuBudgetImage.Enabled = False
        LoadedForms.Add(Me, "fBudgetImage", Nothing, Nothing)
        Me.Text = "Πρόχειρος απολογισμός (με κριτήρια)"
        ClearFields()
        LoadAssessment()
    End Sub

    ''' <summary>
    ''' Resets the criteria so they cover the whole budget year. The date strings are written day
    ''' first, so they parse as the first and last day of that year only under a culture that reads
    ''' the day before the month.
    ''' </summary>
    Private Sub ClearFields()
        Me.txtBudgetCodes.Text = ""
        Me.txtRemFrom.Text = "0"
        Me.txtRemTo.Text = "0"
        ShowEuro(Me.txtRemFrom)
        ShowEuro(Me.txtRemTo)
        DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
        DateTo.Value = "31/12/" & Organization.Budget.BudgetYear
    End Sub

    ''' <summary>
    ''' Reads the criteria, fills dsGen from usp_GetBudgetImage and puts both tables into report
    ''' order. It calls LoadReports only if no exception was caught.
    ''' </summary>
    Private Sub ApplyCriteria()
        Dim params As New VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim pDateFrom As New VistaDBParameter("@DateFrom", VistaDB.VistaDBType.DateTime)
        Dim pDateTo As New VistaDBParameter("@DateTo", VistaDB.VistaDBType.DateTime)
        Dim pRemFrom As New VistaDBParameter("@RemFrom", VistaDB.VistaDBType.Decimal)
        Dim pRemTo As New VistaDBParameter("@RemTo", VistaDB.VistaDBType.Decimal)
        Dim pBudgetCodes As New VistaDBParameter("@BudgetCodes", VistaDB.VistaDBType.VarChar, 100, 1)
        Dim tblOutcomes As DataTable = Nothing, tblIncomes As DataTable = Nothing
        Dim rowIncome As DataRow = Nothing, rowOutcome As DataRow = Nothing
        Dim newrowIncome As DataRow = Nothing, newrowOutcome As DataRow = Nothing
        Dim col As DataColumn = Nothing
        Exc = ""
        Try
            ReportRendered = False
            ' ClearDataset runs before Fill, so the table indexes below refer to this call's
            ' result sets.
            ClearDataset()
            params.Value = mIdBudget
            pDateFrom.Value = DateFrom.Value
            pDateTo.Value = DateTo.Value
            ' CDec parses the box text. Text it cannot convert throws, ends in the Catch, and no
            ' report is loaded.
            pRemFrom.Value = CDec(txtRemFrom.Text)
            pRemTo.Value = CDec(txtRemTo.Text)
            pBudgetCodes.Value = Trim(txtBudgetCodes.Text)
            ' The parameters are added to the shared cmdSP. The Finally clears them, so the next
            ' call on cmdSP, such as the one in LoadAssessment, starts with an empty collection.
            cmdSP.Parameters.AddRange(New VistaDBParameter() {params, pDateFrom, pDateTo, pRemFrom, pRemTo, pBudgetCodes})
            cmdSP.CommandText = "usp_GetBudgetImage"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' Four result sets are expected, in this order: outcomes, outcome details, incomes and
            ' income details.
            adGen.Fill(dsGen)
            tblBudgetImageOutcomes = dsGen.Tables(0)
            tblOutcomesDetails = dsGen.Tables(1) '<- not used currently
            tblBudgetImageIncomes = dsGen.Tables(2)
            tblIncomesDetails = dsGen.Tables(3) '<- not used currently
            ' Renaming the tables lets the reorder code below and the analysis reports bound to
            ' dsGen reach them by name.
            tblBudgetImageOutcomes.TableName = "tblBudgetImageOutcomes"
            tblBudgetImageIncomes.TableName = "tblBudgetImageIncomes"
            tblOutcomesDetails.TableName = "tblOutcomesDetails"
            tblIncomesDetails.TableName = "tblIncomesDetails"
            '
            ' Re-order income datatable
            '
            tblIncomes = dsGen.Tables("tblBudgetImageIncomes").Clone
            ' First come the plain rows that do not belong to any cumulator.
            For Each rowIncome In dsGen.Tables("tblBudgetImageIncomes").Select("isCumulator = 0 AND CumulateTo = 0")
                newrowIncome = tblIncomes.NewRow
                For Each col In dsGen.Tables("tblBudgetImageIncomes").Columns
                    newrowIncome(col.ColumnName) = rowIncome(col.ColumnName)
                Next
                tblIncomes.Rows.Add(newrowIncome)
            Next
            ' Next comes each top-level cumulator, that is, one with CumulateTo 0, followed at
            ' once by the plain rows that cumulate into it. Cumulators with a nonzero CumulateTo,
            ' and the plain rows pointing to them, are not copied at all.
            For Each rowIncome In dsGen.Tables("tblBudgetImageIncomes").Select("isCumulator = 1 AND CumulateTo = 0")
                newrowIncome = tblIncomes.NewRow
                For Each col In dsGen.Tables("tblBudgetImageIncomes").Columns
                    newrowIncome(col.ColumnName) = rowIncome(col.ColumnName)
                Next
                tblIncomes.Rows.Add(newrowIncome)
                ' The filter is built from the cumulator's id. For id 7 it reads "isCumulator = 0
                ' AND CumulateTo = 7".
                For Each row As DataRow In dsGen.Tables("tblBudgetImageIncomes").Select("isCumulator = 0 AND CumulateTo = " & rowIncome("idDrawingBudget"))
                    newrowIncome = tblIncomes.NewRow
                    For Each col In dsGen.Tables("tblBudgetImageIncomes").Columns
                        newrowIncome(col.ColumnName) = row(col.ColumnName)
                    Next
                    tblIncomes.Rows.Add(newrowIncome)
                Next
            Next
            ' The rows are copied back into the same table object instead of replacing it, so
            ' tblBudgetImageIncomes and the dsGen entry still refer to one table. Here rowOutcome
            ' just holds each new income row.
            dsGen.Tables("tblBudgetImageIncomes").Rows.Clear()
            For Each rowIncome In tblIncomes.Rows
                rowOutcome = dsGen.Tables("tblBudgetImageIncomes").NewRow
                For Each col In dsGen.Tables("tblBudgetImageIncomes").Columns
                    rowOutcome(col.ColumnName) = rowIncome(col.ColumnName)
                Next
                dsGen.Tables("tblBudgetImageIncomes").Rows.Add(rowOutcome)
            Next
            '
            ' Re-order outcome datatable
            '
            tblOutcomes = dsGen.Tables("tblBudgetImageOutcomes").Clone
            For Each rowOutcome In dsGen.Tables("tblBudgetImageOutcomes").Select("isCumulator = 0 AND CumulateTo = 0")
                newrowOutcome = tblOutcomes.NewRow
                For Each col In dsGen.Tables("tblBudgetImageOutcomes").Columns
                    newrowOutcome(col.ColumnName) = rowOutcome(col.ColumnName)
                Next
                tblOutcomes.Rows.Add(newrowOutcome)
            Next
            For Each rowOutcome In dsGen.Tables("tblBudgetImageOutcomes").Select("isCumulator = 1 AND CumulateTo = 0")
                newrowOutcome = tblOutcomes.NewRow
                For Each col In dsGen.Tables("tblBudgetImageOutcomes").Columns
                    newrowOutcome(col.ColumnName) = rowOutcome(col.ColumnName)
                Next
                tblOutcomes.Rows.Add(newrowOutcome)
                For Each row As DataRow In dsGen.Tables("tblBudgetImageOutcomes").Select("isCumulator = 0 AND CumulateTo = " & rowOutcome("idDrawingBudget"))
                    newrowOutcome = tblOutcomes.NewRow
                    For Each col In dsGen.Tables("tblBudgetImageOutcomes").Columns
                        newrowOutcome(col.ColumnName) = row(col.ColumnName)
                    Next
                    tblOutcomes.Rows.Add(newrowOutcome)
                Next
            Next
            dsGen.Tables("tblBudgetImageOutcomes").Rows.Clear()
            For Each rowOutcome In tblOutcomes.Rows
                ' Here rowIncome just holds each new outcome row.
                rowIncome = dsGen.Tables("tblBudgetImageOutcomes").NewRow
                For Each col In dsGen.Tables("tblBudgetImageOutcomes").Columns
                    rowIncome(col.ColumnName) = rowOutcome(col.ColumnName)
                Next
                dsGen.Tables("tblBudgetImageOutcomes").Rows.Add(rowIncome)
            Next

        Catch ex As Exception
            ' Only the message is kept. The Finally still closes Conn and clears the parameters
            ' when an error occurs.
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReports()
        End If
    End Sub

    ''' <summary>
    ''' Builds the assessment data. It reorders incomes and outcomes into new tables, recomputes the
    ''' cumulator totals, numbers the fund-source rows, then swaps the new tables into dsGen under
    ''' the old names.
    ''' </summary>
    Private Sub LoadAssessment()
        Dim params As New VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim row As DataRow = Nothing, newRow As DataRow = Nothing, counter As Integer = 0
        Dim Amount As Object = Nothing, AmountDone As Object = Nothing
        Dim newIncomes As DataTable = Nothing, newOutcomes As DataTable = Nothing
        Dim col As DataColumn = Nothing
        Exc = ""
        Try
            ClearDataset()
            newIncomes = New DataTable("tblIncomes")
            newOutcomes = New DataTable("tblOutcomes")
            ' The copy loops below write every column of the source row by name. The result sets
            ' must therefore have no column outside these seven, or the assignment throws and the
            ' Catch ends the load.
            newIncomes.Columns.Add("idDrawingBudget", Type.GetType("System.Int32"))
            newIncomes.Columns.Add("BudgetCode", Type.GetType("System.String"))
            newIncomes.Columns.Add("Title", Type.GetType("System.String"))
            newIncomes.Columns.Add("AmountForecast", Type.GetType("System.Decimal"))
            newIncomes.Columns.Add("AmountDone", Type.GetType("System.Decimal"))
            newIncomes.Columns.Add("isCumulator", Type.GetType("System.Boolean"))
            newIncomes.Columns.Add("CumulateTo", Type.GetType("System.Int32"))
            newOutcomes.Columns.Add("idDrawingBudget", Type.GetType("System.Int32"))
            newOutcomes.Columns.Add("BudgetCode", Type.GetType("System.String"))
            newOutcomes.Columns.Add("Title", Type.GetType("System.String"))
            newOutcomes.Columns.Add("AmountForecast", Type.GetType("System.Decimal"))
            newOutcomes.Columns.Add("AmountDone", Type.GetType("System.Decimal"))
            newOutcomes.Columns.Add("isCumulator", Type.GetType("System.Boolean"))
            newOutcomes.Columns.Add("CumulateTo", Type.GetType("System.Int32"))

            params.Value = mIdBudget
            cmdSP.Parameters.Add(params)
            cmdSP.CommandText = "usp_GetAssessment"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)
            ' The result sets are expected in this order: organization, incomes, outcomes and
            ' rest.
            tblOrganization = dsGen.Tables(0)
            tblIncomes = dsGen.Tables(1)
            tblOutcomes = dsGen.Tables(2)
            tblRest = dsGen.Tables(3)
            dsGen.Tables(0).TableName = "tblOrganization"
            dsGen.Tables(1).TableName = "tblIncomes"
            dsGen.Tables(2).TableName = "tblOutcomes"
            dsGen.Tables(3).TableName = "tblRest"

            ' Plain income rows that belong to no cumulator come first.
            For Each row In tblIncomes.Select("isCumulator=0 AND CumulateTo=0")
                newRow = newIncomes.NewRow
                For Each col In row.Table.Columns
                    newRow(col.ColumnName) = row(col.ColumnName)
                Next
                newIncomes.Rows.Add(newRow)
            Next
            ' Unlike ApplyCriteria, every cumulator is taken whatever its CumulateTo, followed by
            ' the plain chapters that cumulate to it. A cumulator is therefore listed only once.
            For Each row In tblIncomes.Select("isCumulator=1")
                newRow = newIncomes.NewRow
                For Each col In row.Table.Columns
                    newRow(col.ColumnName) = row(col.ColumnName)
                Next
                newIncomes.Rows.Add(newRow)
                For Each drawing As DataRow In tblIncomes.Select("isCumulator=0 AND CumulateTo=" & row("idDrawingBudget"))
                    newRow = newIncomes.NewRow
                    For Each col In drawing.Table.Columns
                        newRow(col.ColumnName) = drawing(col.ColumnName)
                    Next
                    newIncomes.Rows.Add(newRow)
                Next
            Next
            ' Outcomes are ordered the same way as incomes.
            For Each row In tblOutcomes.Select("isCumulator=0 AND CumulateTo=0")
                newRow = newOutcomes.NewRow
                For Each col In row.Table.Columns
                    newRow(col.ColumnName) = row(col.ColumnName)
                Next
                newOutcomes.Rows.Add(newRow)
            Next
            For Each row In tblOutcomes.Select("isCumulator=1")
                newRow = newOutcomes.NewRow
                For Each col In row.Table.Columns
                    newRow(col.ColumnName) = row(col.ColumnName)
                Next
                newOutcomes.Rows.Add(newRow)
                For Each drawing As DataRow In tblOutcomes.Select("isCumulator=0 AND CumulateTo=" & row("idDrawingBudget"))
                    newRow = newOutcomes.NewRow
                    For Each col In drawing.Table.Columns
                        newRow(col.ColumnName) = drawing(col.ColumnName)
                    Next
                    newOutcomes.Rows.Add(newRow)
                Next
            Next
            ' Each cumulator's two amounts are replaced by the sum over rows with CumulateTo equal
            ' to its id. Each sum is rounded to two decimals by formatting with "0.00" and parsing
            ' back. For example, members of 100.50 and 20.257 give 120.757, which is stored as
            ' 120.76. With no members, Compute returns DBNull and the amount becomes 0. The filter
            ' has no isCumulator term, so a cumulator that cumulates to this id is added with
            ' whatever amount it holds when this row is reached.
            For Each row In newIncomes.Select("isCumulator=1")
                ' "AmountForeCast" still finds the AmountForecast column, because column lookup
                ' falls back to a case-insensitive match.
                Amount = newIncomes.Compute("SUM(AmountForeCast)", "CumulateTo=" & row("idDrawingBudget"))
                AmountDone = newIncomes.Compute("SUM(AmountDone)", "CumulateTo=" & row("idDrawingBudget"))
                If Amount Is DBNull.Value Then
                    row("AmountForeCast") = 0
                Else
                    row("AmountForeCast") = CDec(CDec(Amount).ToString("0.00"))
                End If
                If AmountDone Is DBNull.Value Then
                    row("AmountDone") = 0
                Else
                    row("AmountDone") = CDec(CDec(AmountDone).ToString("0.00"))
                End If
            Next
            For Each row In newOutcomes.Select("isCumulator=1")
                Amount = newOutcomes.Compute("SUM(AmountForeCast)", "CumulateTo=" & row("idDrawingBudget"))
                AmountDone = newOutcomes.Compute("SUM(AmountDone)", "CumulateTo=" & row("idDrawingBudget"))
                If Amount Is DBNull.Value Then
                    row("AmountForeCast") = 0
                Else
                    row("AmountForeCast") = CDec(CDec(Amount).ToString("0.00"))
                End If
                If AmountDone Is DBNull.Value Then
                    row("AmountDone") = 0
                Else
                    row("AmountDone") = CDec(CDec(AmountDone).ToString("0.00"))
                End If
            Next
            ' Prefixes each fund source with its position. Rows X and Y become "1. X" and "2. Y".
            If tblRest.Rows.Count > 0 Then
                For Each row In tblRest.Rows
                    counter += 1
                    row("FundSource") = counter & ". " & row("FundSource")
                Next
            End If
            ' The raw tables are removed first, so the reordered tables can take the same names.
            ' The assessment report bound to dsGen then reads the reordered rows.
            dsGen.Tables.Remove("tblIncomes")
            dsGen.Tables.Remove("tblOutcomes")
            dsGen.Tables.Add(newIncomes)
            dsGen.Tables.Add(newOutcomes)

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadAssesReports()
        End If
    End Sub

    ''' <summary>
    ''' Loads the assessment template, binds it to dsGen and fills in the header and column texts,
    ''' then compiles it and shows it in VW1.
    ''' </summary>
    Private Sub LoadAssesReports()
        Dim txt As StiText
        Exc = ""
        Try
            Report.Load(ReportRes.clsReports.Assessment)
            Report.RegData(dsGen)
            SetOrganizationHeader(Report)
            txt = CType(Report.GetComponents("txtProvIncPrev"), StiText)
            txt.Text = "ΠΡΟΥΠ/ΤΑ"
            txt = CType(Report.GetComponents("txtProvIncCurr"), StiText)
            txt.Text = "ΠΡΑΓΜ/ΤΑ"
            txt = CType(Report.GetComponents("txtProvOutPrev"), StiText)
            txt.Text = "ΠΡΟΥΠ/ΤΑ"
            txt = CType(Report.GetComponents("txtProvOutCurr"), StiText)
            txt.Text = "ΠΡΑΓΜ/ΤΑ"
            ' If the budget is active, or neither active nor closed, the header is provisional and
            ' dated today. The ElseIf branch is reached only when the budget is inactive and
            ' closed, and then the header uses 31 December of the budget year. An active budget
            ' takes the first branch even if it is flagged as closed.
            If Organization.Budget.IsActive = True Or (Organization.Budget.IsActive = False And Organization.Budget.IsClosed = False) Then
                txt = CType(Report.GetComponents("txtYearHeader"), StiText)
                txt.Text = "ΠΡΟΣΩΡΙΝΟΣ ΑΠΟΛΟΓΙΣΜΟΣ" & "<br>" & "ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ" & " " & Organization.Budget.BudgetYear
                txt = CType(Report.GetComponents("txtAnalysis"), StiText)
                txt.Text = "ΑΝΑΛΥΣΗ ΧΡΗΜΑΤΙΚΟΥ ΥΠΟΛΟΙΠΟΥ ΤΗΝ" & " " & Date.Now.ToString(FormatDateSimple)
                txt = CType(Report.GetComponents("txtRestNow"), StiText)
                txt.Text = "ΧΡΗΜΑΤΙΚΟ ΥΠΟΛΟΙΠΟ" & " " & Date.Now.ToString(FormatDateSimple)
            ElseIf Organization.Budget.IsClosed = True Then
                txt = CType(Report.GetComponents("txtYearHeader"), StiText)
                txt.Text = "ΑΠΟΛΟΓΙΣΜΟΣ" & "<br>" & "ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ" & " " & Organization.Budget.BudgetYear
                txt = CType(Report.GetComponents("txtAnalysis"), StiText)
                txt.Text = "ΑΝΑΛΥΣΗ ΧΡΗΜΑΤΙΚΟΥ ΥΠΟΛΟΙΠΟΥ ΤΗΣ 31<sup>ης</sup> ΔΕΚΕΜΒΡΙΟΥ " & Organization.Budget.BudgetYear
                txt = CType(Report.GetComponents("txtRestNow"), StiText)
                txt.Text = "ΧΡΗΜΑΤΙΚΟ ΥΠΟΛΟΙΠΟ 31/12/" & Organization.Budget.BudgetYear
            End If
            ' The texts are set on the template before Compile, so they carry into the compiled
            ' instance. The rendering handler and the viewer must be attached to CompiledReport,
            ' which exists only after this call.
            Report.Compile()

            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Saves the report on the selected tab. An index outside 0 to 4 does nothing.
    ''' </summary>
    Public Sub Save()
        Dim tabIndex As Integer = 0
        tabIndex = tbReports.SelectedIndex
        Select Case tabIndex
            Case 0 : SaveReportAs(repImageOutComes, SaveFile, "")
            Case 1 : SaveReportAs(repOutcomeAnalysis, SaveFile, "")
            Case 2 : SaveReportAs(repImageIncomes, SaveFile, "")
            Case 3 : SaveReportAs(repIncomeAnalysis, SaveFile, "")
            Case 4 : SaveReportAs(Report, SaveFile, "")
        End Select
    End Sub
    ''' <summary>
    ''' Prints the report on the selected tab. A print failure is logged and shown instead of being
    ''' raised.
    ''' </summary>
    Public Sub Print()
        Dim tabIndex As Integer = 0
        Exc = ""
        Try
            tabIndex = tbReports.SelectedIndex
            Select Case tabIndex
                Case 0 : repImageOutComes.Print()
                Case 1 : repOutcomeAnalysis.Print()
                Case 2 : repImageIncomes.Print()
                Case 3 : repIncomeAnalysis.Print()
                Case 4 : Report.Print()
            End Select
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' The two image reports are bound to their single tables. The two analysis reports are bound
    ''' to the whole dsGen and find their tables by the names set in ApplyCriteria.
    ''' </summary>
    Private Sub LoadReports()
        Dim txt As StiText

        Exc = ""
        Try
            repImageIncomes.Load(ReportRes.clsReports.ImageIncomes)
            repImageIncomes.RegData(tblBudgetImageIncomes)
            repImageOutComes.Load(ReportRes.clsReports.ImageOutcomes)
            repImageOutComes.RegData(tblBudgetImageOutcomes)
            repOutcomeAnalysis.Load(ReportRes.clsReports.OutcomeAnalysis)
            repOutcomeAnalysis.RegData(dsGen)
            repIncomeAnalysis.Load(ReportRes.clsReports.IncomeAnalysis)
            repIncomeAnalysis.RegData(dsGen)

            SetOrganizationHeader(repImageIncomes)
            SetOrganizationHeader(repImageOutComes)
            SetOrganizationHeader(repIncomeAnalysis)
            SetOrganizationHeader(repOutcomeAnalysis)

            ' Each of the four reports shows the chosen period and the organization's city. The
            ' dates are formatted with FormatDateSimple.
            txt = CType(repImageIncomes.GetComponents("txtTimeFrame"), StiText)
            txt.Text = DateFrom.Value.ToString(FormatDateSimple) & " ΕΩΣ " & DateTo.Value.ToString(FormatDateSimple)
            txt = CType(repImageIncomes.GetComponents("txtCity"), StiText)
            txt.Text = Organization.City & ", "
            txt = CType(repImageOutComes.GetComponents("txtTimeFrame"), StiText)
            txt.Text = DateFrom.Value.ToString(FormatDateSimple) & " ΕΩΣ " & DateTo.Value.ToString(FormatDateSimple)
            txt = CType(repImageOutComes.GetComponents("txtCity"), StiText)
            txt.Text = Organization.City & ", "

            txt = CType(repIncomeAnalysis.GetComponents("txtTimeFrame"), StiText)
            txt.Text = DateFrom.Value.ToString(FormatDateSimple) & " ΕΩΣ " & DateTo.Value.ToString(FormatDateSimple)
            txt = CType(repIncomeAnalysis.GetComponents("txtCity"), StiText)
            txt.Text = Organization.City & ", "
            txt = CType(repOutcomeAnalysis.GetComponents("txtTimeFrame"), StiText)
            txt.Text = DateFrom.Value.ToString(FormatDateSimple) & " ΕΩΣ " & DateTo.Value.ToString(FormatDateSimple)
            txt = CType(repOutcomeAnalysis.GetComponents("txtCity"), StiText)
            txt.Text = Organization.City & ", "

            ' All four reports are compiled before any handler or viewer is attached. If any step
            ' throws, the later steps are skipped, ReportRendered stays False and Print and Save
            ' keep their current state.
            repImageIncomes.Compile()
            repImageOutComes.Compile()
            repIncomeAnalysis.Compile()
            repOutcomeAnalysis.Compile()

            AddHandler repImageIncomes.CompiledReport.Rendering, AddressOf OnRendering
            AddHandler repImageOutComes.CompiledReport.Rendering, AddressOf OnRendering
            AddHandler repIncomeAnalysis.CompiledReport.Rendering, AddressOf OnRendering
            AddHandler repOutcomeAnalysis.CompiledReport.Rendering, AddressOf OnRendering
            repImageIncomes.CompiledReport.ViewerControl = vwImageIncomes
            repImageOutComes.CompiledReport.ViewerControl = vwImageOutcomes
            repIncomeAnalysis.CompiledReport.ViewerControl = vwIncomes
            repOutcomeAnalysis.CompiledReport.ViewerControl = vwOutcomes
            repImageIncomes.CompiledReport.Show()
            repImageOutComes.CompiledReport.Show()
            repIncomeAnalysis.CompiledReport.Show()
            repOutcomeAnalysis.CompiledReport.Show()
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ApplyCriteria()
    End Sub

    ''' <summary>
    ''' Strips the euro sign when the box gets focus, so the user edits a plain number. Leave and
    ''' Enter put the formatting back through ShowEuro.
    ''' </summary>
    Private Sub txtRemFrom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemFrom.GotFocus
        txtRemFrom.Text = Trim(txtRemFrom.Text.Replace("€", ""))
    End Sub

    Private Sub txtRemFrom_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRemFrom.KeyUp
        ' Pressing Enter reformats the amount without leaving the box.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter Then ShowEuro(txtRemFrom)
    End Sub

    Private Sub txtRemFrom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemFrom.Leave
        ShowEuro(txtRemFrom)
    End Sub

    ''' <summary>
    ''' Same handling as txtRemFrom: the euro sign is removed on focus and restored on Leave or
    ''' Enter.
    ''' </summary>
    Private Sub txtRemTo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemTo.GotFocus
        txtRemTo.Text = Trim(txtRemTo.Text.Replace("€", ""))
    End Sub

    Private Sub txtRemTo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRemTo.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter Then ShowEuro(txtRemTo)
    End Sub

    Private Sub txtRemTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemTo.Leave
        ShowEuro(txtRemTo)
    End Sub

    ''' <summary>
    ''' Shared by all five compiled reports. It sets the status text, then lets pending window
    ''' messages run so the UI can repaint during a long render.
    ''' </summary>
    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Keeps the start date from falling before 1 January of the budget year. The picker value is
    ''' compared after formatting with FormatDateSimple and parsing back. Setting Value here raises
    ''' ValueChanged again, but the new value passes the check, so the handler stops.
    ''' </summary>
    Private Sub DateFrom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged
        If CDate(DateFrom.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then
            DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
        End If
    End Sub

    ''' <summary>
    ''' Keeps the end date from going past 31 December of the budget year, in the same way DateFrom
    ''' is kept in range.
    ''' </summary>
    Private Sub DateTo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged
        If CDate("31/12/" & Organization.Budget.BudgetYear) < CDate(DateTo.Value.ToString(FormatDateSimple)) Then
            DateTo.Value = "31/12/" & Organization.Budget.BudgetYear
        End If
    End Sub


End Class
