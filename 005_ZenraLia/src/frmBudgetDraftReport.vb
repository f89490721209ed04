' Builds the draft budget for the year after the given budget as a Stimulsoft report and shows it
' in an MDI child form. The Load handler sets the path of the saved forecasts file and then calls
' LoadData. LoadData reads organization, income and expense rows through a stored procedure. It
' moves each current forecast into the previous column and fills the current column from the
' forecasts file when that file exists. LoadData calls LoadReports only if it recorded no error in
' the shared Exc field, and LoadReports binds the data, compiles and shows the report that Print
' and Save then use.
Imports VB = Microsoft.VisualBasic
Imports System.Data

Public Class frmBudgetDraftReport
    Private mBudget As cBudget
    Private mCodes As DataTable
    Private tblOrganization As DataTable
    Private tblOutcomes As DataTable
    Private tblIncomes As DataTable
    Private mIdBudget As Integer
    ''' <summary>
    ''' Budget year as returned by the database, kept before LoadData overwrites the table value
    ''' with the next year; the column headings use it and it plus one.
    ''' </summary>
    Private BudgetYear As Integer
    Private Report As New Stimulsoft.Report.StiReport
    Private DSNewForecasts As DataSet
    ''' <summary>
    ''' Used funds for the new year; it goes into UsedFunds and is the starting value of the income
    ''' total.
    ''' </summary>
    Private mUsedFundsNew As Decimal
    ''' <summary>
    ''' Set in the Load handler, so LoadData, which reads it, must run after that.
    ''' </summary>
    Private DataFile As String
    ''' <summary>
    ''' Reset at the start of LoadData and set True only after LoadReports has shown the report.
    ''' </summary>
    Public ReportRendered As Boolean

    ''' <summary>
    ''' The localization resource is loaded before InitializeComponent creates the viewer control.
    ''' </summary>
    Public Sub New(ByVal Codes As DataTable, ByVal Budget As cBudget, ByVal UsedFundsNew As Decimal)
        mCodes = Codes
        mBudget = Budget
        mUsedFundsNew = UsedFundsNew
        ReportRendered = False
        'Set the language to Greek
        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ZenraLia.grk.xml")
            Stimulsoft.Report.StiConfig.LoadLocalization(rs)
        End Using
        InitializeComponent()
        AddHandler VW1.ClickSaveButton, New EventHandler(AddressOf ViwerHandler)
        AddHandler VW1.ClickPrintButton, New EventHandler(AddressOf ViwerHandler)
    End Sub
    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    ''' <summary>
    ''' Registers this form as the active one and refreshes the button states whenever it gains
    ''' focus.
    ''' </summary>
    Private Sub frmBudgetDraftReport_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Unregisters the form under the same key the Load handler used and clears the global
    ''' fBudgetDraftReport reference.
    ''' </summary>
    Private Sub frmBudgetDraftReport_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fBudgetDraftReport")
        Deactivating()
        fBudgetDraftReport = Nothing
    End Sub

    ''' <summary>
    ''' Ctrl+P and Ctrl+S follow the main window's buttons, which Load disables and LoadReports
    ''' enables only after a successful show.
    ''' </summary>
    Private Sub frmBudgetDraftReport_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.P Then
            If fMain.btnPrint.Enabled = True Then
                Print()
            End If
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled = True Then
                Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The buttons stay disabled until LoadReports succeeds, so a failed load leaves printing and
    ''' saving off.
    ''' </summary>
    Private Sub frmBudgetDraftReport_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.MdiParent = fMain
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fBudgetDraftReport")
        ' Here + binds tighter than &, so the year is raised numerically before concatenation: a
        ' budget year Y gives a title ending in Y+1.
        Me.Text = "Κατάρτιση νέου προϋπολογισμού για το οικονομικό έτος " & mBudget.BudgetYear + 1

        ' For budget year Y and tax number A, the path is ClientsPath followed by FCA_ and Y+1
        ' with the .xsd extension.
        Me.DataFile = ClientsPath & "FC" & Organization.AFM & "_" & mBudget.BudgetYear + 1 & ".xsd"

        VW1.LoadConfig()

        LoadData()
    End Sub
    Private Sub LoadData()
        ' The value passed here is only a placeholder; the real budget id is assigned before the
        ' parameter is added to the command.
        Dim Param As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)

        Dim BudgItem As DataRow = Nothing
        Dim BudgItem2 As DataRow = Nothing
        Dim ItemCtr As Integer = 0
        Dim dt As DataTable = Nothing
        Dim dtCumul As DataTable = Nothing
        Dim dtOutcomesCumul As DataTable = Nothing
        Dim s() As DataRow = Nothing
        Dim IncomesTotal As Decimal = 0
        Dim BudgItemInc As DataRow = Nothing
        Dim BudgItemOut As DataRow = Nothing
        Dim col As DataColumn = Nothing

        ' Clearing the shared error text means the check after the Try reflects only this call.
        Exc = ""

        Try

            ReportRendered = False
            DSNewForecasts = New DataSet
            ' If the file is missing, dt stays Nothing and the Else branch below just shifts
            ' forecasts and zeroes the current ones.
            If System.IO.File.Exists(Me.DataFile) Then
                DSNewForecasts.ReadXml(Me.DataFile, System.Data.XmlReadMode.ReadSchema)
                dt = DSNewForecasts.Tables("forecasts")
            End If

            ClearDataset()
            Param.Value = Me.mBudget.IdBudget
            cmdSP.Parameters.Add(Param)

            'Load Data from database
            cmdSP.CommandText = "usp_GetBudgetForReport"
            adGen.SelectCommand = cmdSP

            Conn.Open()

            adGen.Fill(dsGen)
            ' The procedure's result sets arrive in the order organization, incomes, expenses, and
            ' the report is bound to these names.
            dsGen.Tables(0).TableName = "tblOrganization"
            dsGen.Tables(1).TableName = "tblIncomes"
            dsGen.Tables(2).TableName = "tblOutcomes"

            tblOrganization = dsGen.Tables(0)
            tblIncomes = dsGen.Tables(1)
            tblOutcomes = dsGen.Tables(2)

            Me.BudgetYear = tblOrganization.Rows(0)("BudgetYear")
            'the year of the xsd data is the year of the new forecasts
            'Take care so as to place the used funds and incomes of the forecast year to previous fields
            tblOrganization.Rows(0)("BudgetYear") = Me.mBudget.BudgetYear + 1
            tblOrganization.Rows(0)("UsedFundsPrev") = dsGen.Tables("tblOrganization").Rows(0)("UsedFunds")
            tblOrganization.Rows(0)("UsedFunds") = Me.mUsedFundsNew
            tblOrganization.Rows(0)("SumIncomesPrev") = dsGen.Tables("tblOrganization").Rows(0)("SumIncomes")
            tblOrganization.Rows(0)("SumIncomes") = 0

            ' Example: used funds 1,000 plus non-cumulating income forecasts of 300 and 200 gives
            ' SumIncomes 1,500; without a forecasts file it stays 1,000.
            IncomesTotal = Me.mUsedFundsNew

            If dt IsNot Nothing Then

                ' The incomes are rebuilt in display order: top-level plain items first, then each
                ' top-level cumulator followed directly by the items that cumulate into it. Rows
                ' that match none of these filters are not copied and drop out.
                dtCumul = dsGen.Tables("tblIncomes").Clone
                'Drawing Budget items creation
                For Each BudgItem In dsGen.Tables("tblIncomes").Select("isCumulator = 0 AND CumulateTo = 0")
                    BudgItemInc = dtCumul.NewRow
                    For Each col In dsGen.Tables("tblIncomes").Columns
                        BudgItemInc(col.ColumnName) = BudgItem(col.ColumnName)
                    Next
                    dtCumul.Rows.Add(BudgItemInc)
                Next
                For Each BudgItem2 In dsGen.Tables("tblIncomes").Select("isCumulator = 1 AND CumulateTo = 0")
                    BudgItemInc = dtCumul.NewRow
                    For Each col In dsGen.Tables("tblIncomes").Columns
                        BudgItemInc(col.ColumnName) = BudgItem2(col.ColumnName)
                    Next
                    dtCumul.Rows.Add(BudgItemInc)
                    For Each BudgItem In dsGen.Tables("tblIncomes").Select("isCumulator = 0 AND CumulateTo = " & BudgItem2("idDrawingBudget"))
                        BudgItemInc = dtCumul.NewRow
                        For Each col In dsGen.Tables("tblIncomes").Columns
                            BudgItemInc(col.ColumnName) = BudgItem(col.ColumnName)
                        Next
                        dtCumul.Rows.Add(BudgItemInc)
                    Next
                Next

                ' The rows are copied back into the original table, not swapped for the clone, so
                ' tblIncomes and the dsGen table stay the same object.
                dsGen.Tables("tblIncomes").Rows.Clear()
                For Each BudgItemInc In dtCumul.Rows
                    BudgItem = dsGen.Tables("tblIncomes").NewRow
                    For Each col In dsGen.Tables("tblIncomes").Columns
                        BudgItem(col.ColumnName) = BudgItemInc(col.ColumnName)
                    Next
                    dsGen.Tables("tblIncomes").Rows.Add(BudgItem)
                Next

                ' The same reordering is applied to the expense rows.
                dtOutcomesCumul = dsGen.Tables("tblOutcomes").Clone
                For Each BudgItem In dsGen.Tables("tblOutcomes").Select("isCumulator = 0 AND CumulateTo = 0")
                    BudgItemOut = dtOutcomesCumul.NewRow
                    For Each col In dsGen.Tables("tblOutcomes").Columns
                        BudgItemOut(col.ColumnName) = BudgItem(col.ColumnName)
                    Next
                    dtOutcomesCumul.Rows.Add(BudgItemOut)
                Next
                For Each BudgItem2 In dsGen.Tables("tblOutcomes").Select("isCumulator = 1 AND CumulateTo = 0")
                    BudgItemOut = dtOutcomesCumul.NewRow
                    For Each col In dsGen.Tables("tblOutcomes").Columns
                        BudgItemOut(col.ColumnName) = BudgItem2(col.ColumnName)
                    Next
                    dtOutcomesCumul.Rows.Add(BudgItemOut)
                    For Each BudgItem In dsGen.Tables("tblOutcomes").Select("isCumulator = 0 AND CumulateTo = " & BudgItem2("idDrawingBudget"))
                        BudgItemOut = dtOutcomesCumul.NewRow
                        For Each col In dsGen.Tables("tblOutcomes").Columns
                            BudgItemOut(col.ColumnName) = BudgItem(col.ColumnName)
                        Next
                        dtOutcomesCumul.Rows.Add(BudgItemOut)
                    Next
                Next

                dsGen.Tables("tblOutcomes").Rows.Clear()
                For Each BudgItemOut In dtOutcomesCumul.Rows
                    BudgItem = dsGen.Tables("tblOutcomes").NewRow
                    For Each col In dsGen.Tables("tblOutcomes").Columns
                        BudgItem(col.ColumnName) = BudgItemOut(col.ColumnName)
                    Next
                    dsGen.Tables("tblOutcomes").Rows.Add(BudgItem)
                Next

                For Each BudgItem2 In tblIncomes.Select("isCumulator=1")
                    BudgItem2("ForecastPrev") = tblIncomes.Compute("SUM(ForecastPrev)", "CumulateTo=" & BudgItem2("idDrawingBudget"))
                Next
                For Each BudgItem2 In tblOutcomes.Select("isCumulator=1")
                    BudgItem2("ForecastPrev") = tblOutcomes.Compute("SUM(ForecastPrev)", "CumulateTo=" & BudgItem2("idDrawingBudget"))
                Next
                'Changeover of forecast values
                For Each BudgItem In tblIncomes.Rows
                    BudgItem("ForecastPrev") = BudgItem("ForecastCurr")
                    ' The BudgetCode is placed inside quotes in a DataTable filter expression, so
                    ' the match is on the text value.
                    s = dt.Select("BudgetCode='" & BudgItem("BudgetCode") & "'")
                    If s.Length = 1 Then
                        BudgItem("ForecastCurr") = s(0)("ForeCast")
                        ' Cumulators are left out of the total because their values are recomputed
                        ' below as the sum of their items.
                        If Not CBool(BudgItem("isCumulator")) Then IncomesTotal += s(0)("ForeCast")
                    Else
                        BudgItem("ForecastCurr") = 0
                    End If
                Next
                ' Expense forecasts change over the same way but do not add to the income total.
                For Each BudgItem In tblOutcomes.Rows
                    BudgItem("ForecastPrev") = BudgItem("ForecastCurr")
                    s = dt.Select("BudgetCode='" & BudgItem("BudgetCode") & "'")
                    If s.Length = 1 Then
                        BudgItem("ForecastCurr") = s(0)("ForeCast")
                    Else
                        BudgItem("ForecastCurr") = 0
                    End If
                Next

                ' Cumulators are recomputed after the changeover. Example: a cumulator whose items
                ' have new forecasts of 100 and 50 shows 150.
                For Each BudgItem2 In tblIncomes.Select("isCumulator=1")
                    BudgItem2("ForecastCurr") = tblIncomes.Compute("SUM(ForecastCurr)", "CumulateTo=" & BudgItem2("idDrawingBudget"))
                Next
                For Each BudgItem2 In tblOutcomes.Select("isCumulator=1")
                    BudgItem2("ForecastCurr") = tblOutcomes.Compute("SUM(ForecastCurr)", "CumulateTo=" & BudgItem2("idDrawingBudget"))
                Next

            Else
                For Each BudgItem In tblIncomes.Rows
                    BudgItem("ForecastPrev") = BudgItem("ForecastCurr")
                    BudgItem("ForecastCurr") = 0
                Next
                For Each BudgItem In tblOutcomes.Rows
                    BudgItem("ForecastPrev") = BudgItem("ForecastCurr")
                    BudgItem("ForecastCurr") = 0
                Next
            End If
            ' Set on every successful pass, so SumIncomes is never left at the 0 written above.
            dsGen.Tables("tblOrganization").Rows(0)("SumIncomes") = IncomesTotal
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs even on failure, so the connection is closed and the shared command loses its
            ' parameter before the next use.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' Errors are logged and shown outside the Try, and the report is built only after a clean
        ' load.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReports()
        End If

    End Sub
    ''' <summary>
    ''' Fills the report template with the loaded data and the signature labels, compiles it, and
    ''' shows it in the viewer.
    ''' </summary>
    Private Sub LoadReports()
        Dim n As String = ""
        Dim p As String = Organization.Title
        Dim a As DataRow = Nothing
        Dim LabelDS As String = ""
        Dim SignMembers As String = ""
        Dim SignPresident As String = ""
        Dim SignSecretary As String = ""
        Dim SignTeasurer As String = ""

        Exc = ""
        Try
            LabelDS = DefaultNames("LabelDS")
            SignMembers = DefaultNames("SignMembers")
            SignPresident = DefaultNames("SignPresident")
            SignSecretary = DefaultNames("SignSecretary")
            SignTeasurer = DefaultNames("SignTeasurer")

            ' Translated labels replace the defaults only when exactly one translation row exists.
            If Organization.tblTranslations IsNot Nothing AndAlso Organization.tblTranslations.Rows.Count = 1 Then
                a = Organization.tblTranslations.Rows(0)
                LabelDS = a("LabelDS")
                SignMembers = a("SignMembers")
                SignPresident = a("SignPresident")
                SignSecretary = a("SignSecretary")
                SignTeasurer = a("SignTeasurer")
            End If

            Report.Load(ReportRes.clsReports.BudgetDraft)

            ' Registers dsGen with the table names set in LoadData as the report's data.
            Report.RegData(dsGen)

            SetOrganizationHeader(Report)

            Dim c As Stimulsoft.Report.Components.StiText = Report.GetComponents("txtLabelDS")
            c.Text = LabelDS
            c = Report.GetComponents("txtSignMembers")
            c.Text = SignMembers
            c = Report.GetComponents("txtSignPresident")
            c.Text = SignPresident
            c = Report.GetComponents("txtSignSecretary")
            c.Text = SignSecretary
            c = Report.GetComponents("txtSignTeasurer")
            c.Text = SignTeasurer

            ' Previous-forecast columns use the database year and current-forecast columns use the
            ' next year.
            c = Report.GetComponents("txtProvIncPrev")
            c.Text = "Προβλ. " & Me.BudgetYear
            c = Report.GetComponents("txtProvIncCurr")
            c.Text = "Προβλ. " & Me.BudgetYear + 1
            c = Report.GetComponents("txtProvOutPrev")
            c.Text = "Προβλ. " & Me.BudgetYear
            c = Report.GetComponents("txtProvOutCurr")
            c.Text = "Προβλ. " & Me.BudgetYear + 1

            ' The Rendering handler and the viewer are attached to the compiled report, which
            ' exists only after Compile.
            Report.Compile()

            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = VW1

            ' ReportRendered is set only if Show returns without an exception.
            Report.CompiledReport.Show()
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True

            Me.ReportRendered = True

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If


    End Sub
    ''' <summary>
    ''' Prints the shown report; a failure is logged and shown in a message box instead of being
    ''' rethrown.
    ''' </summary>
    Public Sub Print()
        Exc = ""
        Try
            Report.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Passes the report to the shared save routine with the SaveFile setting.
    ''' </summary>
    Public Sub Save()
        SaveReportAs(Report, SaveFile, "")
    End Sub

    ''' <summary>
    ''' Sets a status message on the report and lets the UI handle pending messages while rendering
    ''' runs.
    ''' </summary>
    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, Stimulsoft.Report.StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub

End Class
