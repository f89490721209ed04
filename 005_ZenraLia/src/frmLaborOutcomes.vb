' Lets the user choose a date range inside the budget year, one labor unit or all of them, and a
' simple or detailed layout, then shows the matching labor outcomes as a Stimulsoft report in the
' form's viewer. Load registers the form with the main MDI window, fills the unit combo and resets
' the filter. Apply runs LoadData, which fills the shared dsGen through usp_GetLaborOutcomes and
' calls Loadreports only if that succeeded. Print and Save act on whatever Report was last
' assigned. Every method clears Exc first and reports failures through LogError and a message box
' after its Try block.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Public Class frmLaborOutcomes
    ''' <summary>
    ''' Replaced with a new StiReport on each render, so Print and Save always work on the most
    ''' recent one.
    ''' </summary>
    Dim Report As New StiReport
    ''' <summary>
    ''' Set True after Show succeeds and False when building the report throws; a failed LoadData
    ''' leaves it unchanged.
    ''' </summary>
    Public ReportRendered As Boolean
    ''' <summary>
    ''' Points at the dsGen table that LoadData fills; Loadreports writes MonthName into its rows
    ''' before the report is bound.
    ''' </summary>
    Dim tblLaborOutcomes As DataTable

    Private Sub frmLaborOutcomes_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmLaborOutcomes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Load disabled this menu entry, so it stays off while the form is open and is turned back
        ' on here.
        fMain.mnuLaborOutcomes.Enabled = True
        RemoveForm("fLaborOutcomes")
        Deactivating()
        fLaborOutcomes = Nothing
    End Sub

    Private Sub frmLaborOutcomes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = fMain
        ' Print and save stay disabled until Loadreports has shown a report.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        fMain.mnuLaborOutcomes.Enabled = False
        LoadedForms.Add(Me, "fLaborOutcomes")
        Me.Text = "Δαπάνες μονάδων"
        ' PopulateCombos must run before ResetFilter, because ResetFilter selects index 0, which
        ' is the "all units" item added here.
        PopulateCombos()
        ResetFilter()
    End Sub

    Private Sub PopulateCombos()
        Dim row As DataRow = Nothing
        Dim ComboItem As cComboItem = Nothing
        Exc = ""
        Try
            With cboLabor
                .Items.Clear()
                ComboItem = New cComboItem("Όλες οι μονάδες", 0)
                ' The "%" tag is what LoadData sends as @Code when no single unit is chosen; the
                ' other items carry the unit's Code.
                ComboItem.Tag = "%"
                .Items.Add(ComboItem)
            End With

            ' Fill adds rows to the shared dsGen, so it is cleared before each query.
            ClearDataset()

            cmdTXT.CommandText = "SELECT Code,Title FROM WorkFlowLabors ORDER BY Title"
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "Labors")

            For Each row In dsGen.Tables("Labors").Rows
                ComboItem = New cComboItem(row("Title"), 0)
                ComboItem.Tag = row("Code")
                cboLabor.Items.Add(ComboItem)
            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs on both paths, so the connection is closed before any error message blocks the
            ' UI.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical, MSGError)
        End If
    End Sub

    Private Sub ResetFilter()
        ' The strings are parsed with the current culture, which must read day first for "31/12/"
        ' to be a valid date. If the budget year is the current year, the range ends today;
        ' otherwise it ends on 31 December of that year.
        DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
        If Organization.Budget.BudgetYear = Date.Now.Year Then
            DateTo.Value = CDate(Date.Now.ToString(FormatDateSimple))
        Else
            DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        End If
        ' Index 0 is the "all units" item, whose tag is "%".
        cboLabor.SelectedIndex = 0
        rdoSimple.Checked = True
    End Sub

    Private Sub LoadData()
        Exc = ""
        Try
            fMain.btnPrint.Enabled = False
            fMain.btnSave.Enabled = False

            ClearDataset()

            'Παράμετροι
            cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1))
            cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Code", VistaDB.VistaDBType.NVarChar, 50, 1))
            cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@DateFrom", VistaDB.VistaDBType.DateTime))
            cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@DateTo", VistaDB.VistaDBType.DateTime))
            cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Simple", VistaDB.VistaDBType.Bit, 1, 1))

            ' All five parameters are removed again in Finally, so the next Apply can add them
            ' without duplicate names.
            cmdSP.Parameters("@idBudget").Value = Organization.Budget.IdBudget
            cmdSP.Parameters("@Code").Value = CType(cboLabor.SelectedItem, cComboItem).Tag
            ' Dates are sent as text with 00:00 and 23:59 so the range covers the whole of both
            ' days. For example, a DateTo on the 5th includes rows up to 23:59 on the 5th.
            cmdSP.Parameters("@DateFrom").Value = DateFrom.Value.ToString("dd/MM/yyyy 00:00")
            cmdSP.Parameters("@DateTo").Value = DateTo.Value.ToString("dd/MM/yyyy 23:59")
            ' The same radio button also chooses the report template in Loadreports, so the query
            ' mode and the layout always match.
            cmdSP.Parameters("@Simple").Value = ToByte(rdoSimple.Checked)

            cmdSP.CommandText = "usp_GetLaborOutcomes"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "LaborOutcomes")
            tblLaborOutcomes = dsGen.Tables("LaborOutcomes")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical, MSGError)
        Else
            ' The report is only built when the query returned without error.
            Loadreports()
        End If

    End Sub

    Private Sub Loadreports()
        Dim row As DataRow = Nothing
        Dim LabelLabor As String = ""
        Dim LabelLabors As String = ""
        Exc = ""
        Try
            For Each row In tblLaborOutcomes.Rows
                ' MonthName is filled from AmountMonth through MonthNames, so the query result
                ' must already contain both columns.
                row("MonthName") = MonthNames(row("AmountMonth"))
            Next
            Report = New StiReport
            If rdoSimple.Checked Then
                Report.Load(ReportRes.clsReports.LaborOutcomesSimple)
            Else
                Report.Load(ReportRes.clsReports.LaborOutcomes)
            End If
            ' The defaults are replaced only when the translations table exists and holds exactly
            ' one row.
            LabelLabors = DefaultNames("LabelLabors")
            LabelLabor = DefaultNames("LabelLabor")

            If Organization.tblTranslations IsNot Nothing Then
                If Organization.tblTranslations.Rows.Count = 1 Then
                    row = Organization.tblTranslations.Rows(0)
                    LabelLabors = row("LabelLabors")
                    LabelLabor = row("LabelLabor")
                End If
            End If
            ' Both templates must contain txtHeader, txtFooter and txtLabelLabor. If one is
            ' missing, setting its text throws and the catch path reports the error.
            Dim Text As StiText = CType(Report.GetComponents("txtHeader"), StiText)
            Text.Text = "<b>" & LabelLabors & " ΑΠΟ " & DateFrom.Value.ToString(FormatDateSimple) & " ΕΩΣ " & DateTo.Value.ToString(FormatDateSimple) & "</b>"
            Text = CType(Report.GetComponents("txtFooter"), StiText)
            Text.Text = "<b>" & LabelLabors & " ΑΠΟ " & DateFrom.Value.ToString(FormatDateSimple) & " ΕΩΣ " & DateTo.Value.ToString(FormatDateSimple) & "<br>" &
                Organization.Title & "</b>"
            Text = CType(Report.GetComponents("txtLabelLabor"), StiText)
            Text.Text = LabelLabor
            ' Data is registered after the texts are set and before Compile. CompiledReport is
            ' only available once Compile has run.
            Report.RegData(dsGen)
            SetOrganizationHeader(Report)
            Report.Compile()
            ' The handler is attached to the compiled instance, because that is the one that
            ' renders in VW1.
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()
            ' Reached only when Show did not throw, which keeps the buttons in step with
            ' ReportRendered.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message
            ReportRendered = False
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical, MSGError)
        End If
    End Sub

    Public Sub Print()
        Exc = ""
        Try
            Report.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical, MSGError)
        End If
    End Sub

    Public Sub Save()
        SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' DoEvents lets the status text repaint during rendering, so other UI events can also run
        ' at this point.
        Application.DoEvents()
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ResetFilter()
    End Sub

    Private Sub DateFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged
        ' DateFrom is kept within the budget year, no later than today when that year is current,
        ' and no later than DateTo. Each value goes through FormatDateSimple text so the
        ' comparison ignores the time of day. Assigning Value here raises this event again, but
        ' the second pass finds the date in range and changes nothing.
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then
                DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            End If
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then
                DateFrom.Value = CDate(Date.Now.ToString(FormatDateSimple))
            End If
            ' For example, if DateTo is the 10th and DateFrom is moved to the 12th, DateFrom is
            ' pulled back to the 10th.
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate(DateTo.Value.ToString(FormatDateSimple)) Then
                DateFrom.Value = CDate(DateTo.Value.ToString(FormatDateSimple))
            End If
        Else
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then
                DateFrom.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            End If
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then
                DateFrom.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            End If
            If CDate(DateFrom.Value.ToString(FormatDateSimple)) > CDate(DateTo.Value.ToString(FormatDateSimple)) Then
                DateFrom.Value = CDate(DateTo.Value.ToString(FormatDateSimple))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors DateFrom_ValueChanged with the same year and today limits, except that DateTo is
    ''' pushed forward so it is never earlier than DateFrom.
    ''' </summary>
    Private Sub DateTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then
                DateTo.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            End If
            If CDate(DateTo.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then
                DateTo.Value = CDate(Date.Now.ToString(FormatDateSimple))
            End If
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate(DateFrom.Value.ToString(FormatDateSimple)) Then
                DateTo.Value = CDate(DateFrom.Value.ToString(FormatDateSimple))
            End If
        Else
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then
                DateTo.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            End If
            If CDate(DateTo.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then
                DateTo.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            End If
            If CDate(DateTo.Value.ToString(FormatDateSimple)) < CDate(DateFrom.Value.ToString(FormatDateSimple)) Then
                DateTo.Value = CDate(DateFrom.Value.ToString(FormatDateSimple))
            End If
        End If

    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Each Apply reruns the query and rebuilds the report from scratch.
        LoadData()
    End Sub

End Class
