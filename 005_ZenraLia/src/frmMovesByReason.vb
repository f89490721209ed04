''' <summary>
''' A child window of the main MDI form that reports income or expense totals by reason over a date
''' range inside the organization's budget year. On load it takes the window slot, disables the menu
''' entry and the Print/Save buttons, and sets the default range through ResetFilter. Apply runs
''' LoadData, which fills dsGen from one of two stored procedures. Only on success does it call
''' Loadreports, which computes the Sumary columns, loads the matching template, shows it in VW1 and
''' enables Print/Save. The ValueChanged handlers keep both dates inside the budget year, no later
''' than today in the current year, and in order.
''' </summary>
Public Class frmMovesByReason

    ''' <summary>
    ''' Replaced with a fresh instance on every Loadreports run; Print and Save act on whichever
    ''' instance is current.
    ''' </summary>
    Private Report As New Stimulsoft.Report.StiReport
    ''' <summary>
    ''' Set only in Loadreports, after the report has been shown.
    ''' </summary>
    Public ReportRendered As Boolean
    Dim tblCumulators As DataTable
    Dim tblReasons As DataTable
    Dim tblAmounts As DataTable

    Private Sub frmMovesByReason_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmMovesByReason_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes what Load did (menu disabled, form registered) and clears the global reference,
        ' so the menu can open a new instance.
        fMain.mnuMevesByReason.Enabled = True
        RemoveForm("fMovesByReason")
        Deactivating()
        fMovesByReason = Nothing
    End Sub

    Private Sub frmMovesByReason_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = fMain
        ' Print and Save stay disabled until Loadreports shows a report.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        fMain.mnuMevesByReason.Enabled = False
        LoadedForms.Add(Me, "fMovesByReason")
        Me.Text = "Κινήσεις κατά αιτιολογία"
        ResetFilter()
    End Sub

    Private Sub LoadData()
        ' These parameters are built anew on each call and removed from the shared cmdSP in
        ' Finally, so repeated runs never add duplicate parameters.
        Dim prmBudget, prmDateStart, prmDateEnd As VistaDB.Provider.VistaDBParameter
        prmBudget = New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        prmDateStart = New VistaDB.Provider.VistaDBParameter("@DateStart", VistaDB.VistaDBType.Date)
        prmDateEnd = New VistaDB.Provider.VistaDBParameter("@DateEnd", VistaDB.VistaDBType.Date)

        Exc = ""
        Try
            fMain.btnPrint.Enabled = False
            fMain.btnSave.Enabled = False
            ClearDataset()
            prmBudget.Value = Organization.Budget.IdBudget
            ' Bounds are sent with 00:00 and 23:59 so that movements on both the first and the
            ' last selected day fall inside the range.
            prmDateStart.Value = DateFrom.Value.ToString("dd/MM/yyyy 00:00")
            prmDateEnd.Value = DateTo.Value.ToString("dd/MM/yyyy 23:59")
            cmdSP.Parameters.Add(prmBudget)
            cmdSP.Parameters.Add(prmDateStart)
            cmdSP.Parameters.Add(prmDateEnd)
            If rdoIncomes.Checked Then
                cmdSP.CommandText = "usp_GetIncomesByReason"
            Else
                cmdSP.CommandText = "usp_GetOutcomesByReason"
            End If
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' The procedure must return three result sets in this order; they are renamed so the
            ' lookups below and the report's RegData can find them by name.
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "tblCumulators"
            dsGen.Tables(1).TableName = "tblReasons"
            dsGen.Tables(2).TableName = "tblAmounts"
            tblCumulators = dsGen.Tables("tblCumulators")
            tblReasons = dsGen.Tables("tblReasons")
            tblAmounts = dsGen.Tables("tblAmounts")
            ' Empty decimal columns that Loadreports fills with totals.
            tblCumulators.Columns.Add(New DataColumn("Sumary", System.Type.GetType("System.Decimal")))
            tblReasons.Columns.Add(New DataColumn("Sumary", System.Type.GetType("System.Decimal")))
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs on success and on failure alike; the error check after it stops Loadreports
            ' from running on a failed or partial fill.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
        Loadreports()
    End Sub

    Private Sub Loadreports()
        Dim Row As DataRow = Nothing
        Dim Rows As DataRow() = Nothing
        Exc = ""
        Try
            For Each Row In tblCumulators.Rows
                ' Each cumulator gets the sum of SumPaid over amount rows whose CumulateTo equals
                ' its idDrawingBudget. For example, amounts of 100 and 50 with CumulateTo=7 give
                ' 150 for cumulator 7. When no row matches, Compute returns DBNull, which is
                ' passed through NullDecimal.
                Row("Sumary") = NullDecimal(tblAmounts.Compute("SUM(SumPaid)", "CumulateTo=" & Row("idDrawingBudget")))
            Next Row
            ' Appends a placeholder cumulator row with id 0, blank code and title, and a zero
            ' total.
            Row = tblCumulators.NewRow()
            Row("idDrawingBudget") = 0
            Row("BudgetCode") = ""
            Row("Title") = ""
            Row("Sumary") = 0.0
            tblCumulators.Rows.Add(Row)

            If rdoIncomes.Checked Then
                ' A reason row takes SumPaid only when exactly one amount row matches both its
                ' type ID and its budget line. With zero matches, or with two or more, it gets 0
                ' rather than a sum.
                For Each Row In tblReasons.Rows
                    Rows = tblAmounts.Select("idIncomeType=" & Row("ID") & " AND idDrawingBudget=" & Row("idDrawingBudget"))
                    If Rows.Length = 1 Then
                        Row("Sumary") = Rows(0)("SumPaid")
                    Else
                        Row("Sumary") = 0
                    End If
                Next
            Else
                ' Same rule as the income branch, matched on idOutcomeType.
                For Each Row In tblReasons.Rows
                    Rows = tblAmounts.Select("idOutcomeType=" & Row("ID") & " AND idDrawingBudget=" & Row("idDrawingBudget"))
                    If Rows.Length = 1 Then
                        Row("Sumary") = Rows(0)("SumPaid")
                    Else
                        Row("Sumary") = 0
                    End If
                Next
            End If
            ' A fresh report object ensures no template or data from the previous run is carried
            ' over.
            Report = New Stimulsoft.Report.StiReport
            If rdoIncomes.Checked Then
                Report.Load(ReportRes.clsReports.IncomesByReasonReport)
                ' Title and footer show the range in FormatDateSimple; the footer adds the
                ' organization title on a second line.
                DirectCast(Report.GetComponents("txtTitle"), Stimulsoft.Report.Components.StiText).Text = "<b>ΕΣΟΔΑ ΑΠΟ " + CDate(DateFrom.Value).ToString(FormatDateSimple) + " ΕΩΣ " + CDate(DateTo.Value).ToString(FormatDateSimple) + "</b>"
                DirectCast(Report.GetComponents("txtFooter"), Stimulsoft.Report.Components.StiText).Text = "<b>ΕΣΟΔΑ ΑΠΟ " + CDate(DateFrom.Value).ToString(FormatDateSimple) + " ΕΩΣ " + CDate(DateTo.Value).ToString(FormatDateSimple) + "<br>" + Organization.Title + "</b>"
            Else
                Report.Load(ReportRes.clsReports.OutcomesByReasonReport)
                DirectCast(Report.GetComponents("txtTitle"), Stimulsoft.Report.Components.StiText).Text = "<b>ΕΞΟΔΑ ΑΠΟ " + CDate(DateFrom.Value).ToString(FormatDateSimple) + " ΕΩΣ " + CDate(DateTo.Value).ToString(FormatDateSimple) + "</b>"
                DirectCast(Report.GetComponents("txtFooter"), Stimulsoft.Report.Components.StiText).Text = "<b>ΕΞΟΔΑ ΑΠΟ " + CDate(DateFrom.Value).ToString(FormatDateSimple) + " ΕΩΣ " + CDate(DateTo.Value).ToString(FormatDateSimple) + "<br>" + Organization.Title + "</b>"
            End If
            ' Order matters: data and header go in before Compile, and the Rendering handler and
            ' viewer are attached to the compiled report, not the template.
            Report.RegData(dsGen)
            SetOrganizationHeader(Report)
            Report.Compile()
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()
            ' Reached only if every step above succeeded, so Print/Save never point at a
            ' half-built report.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub


    Public Sub Print()
        Exc = ""
        Try
            ' Prints the current Report; failures are logged and shown rather than thrown.
            Report.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub [Save]()
        ' Hands the current report to the shared save routine.
        SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Shows a status text and pumps the message loop so the window stays responsive while the
        ' report renders.
        DirectCast(sender, Stimulsoft.Report.StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        LoadData()
    End Sub

    Private Sub ResetFilter()
        ' DateTo is moved first when the budget year is in the future. Otherwise setting DateFrom
        ' to 1 January would exceed the older DateTo, and DateFrom's handler would clamp it back.
        ' DateTo then ends on today for the current year, or 31 December for any other year.
        If Organization.Budget.BudgetYear > Date.Now.Year Then DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
        If Organization.Budget.BudgetYear = Date.Now.Year Then
            DateTo.Value = CDate(Date.Now.ToString(FormatDateSimple))
        Else
            DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        End If
        rdoIncomes.Checked = True
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ResetFilter()
    End Sub

    Private Sub DateFrom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged
        ' Times are dropped by formatting and reparsing before comparing. In the current year
        ' DateFrom is held between 1 January and today; in other years it is held within the
        ' budget year. In both cases it is finally pulled back to DateTo if it is later.
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then DateFrom.Value = CDate(Date.Now.ToString(FormatDateSimple))
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate(DateTo.Value.ToString(FormatDateSimple)) Then DateFrom.Value = CDate(DateTo.Value.ToString(FormatDateSimple))
        Else
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then DateFrom.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate(DateTo.Value.ToString(FormatDateSimple)) Then DateFrom.Value = CDate(DateTo.Value.ToString(FormatDateSimple))
        End If
    End Sub

    Private Sub DateTo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged
        ' Mirrors the DateFrom rules, except that the last check raises DateTo to DateFrom when it
        ' is earlier, so the range is never inverted.
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateTo.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateTo.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then DateTo.Value = CDate(Date.Now.ToString(FormatDateSimple))
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate(DateFrom.Value.ToString(FormatDateSimple)) Then DateTo.Value = CDate(DateFrom.Value.ToString(FormatDateSimple))
        Else
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateTo.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateTo.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate(DateFrom.Value.ToString(FormatDateSimple)) Then DateTo.Value = CDate(DateFrom.Value.ToString(FormatDateSimple))
        End If

    End Sub

End Class
