' Builds an income and expense summary for the current budget and shows it in an embedded report
' viewer, as a child window of the main form. Load disables the menu item and the main print and
' save buttons, registers the form, sets the title and calls LoadData. LoadData runs one stored
' procedure that returns groups, incomes and outcomes, and totals each group. FillOrgDetails then
' writes texts into named components of the report layout before the compiled report is shown.
' Print and Save become usable only after the report is shown.
#Region "Imports"
Imports System.IO
Imports VistaDB.Provider
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dialogs
Imports Stimulsoft.Report.Design
Imports Stimulsoft.Base.Localization
Imports Stimulsoft.Report.Viewer
Imports Stimulsoft.Report.Export
#End Region

Public Class frmInOutReport
  ''' <summary>
  ''' LoadData replaces this instance, and Print and Save act on whichever instance is current.
  ''' </summary>
  Private Report As New StiReport
  ''' <summary>
  ''' Becomes True only after the compiled report has been shown without error.
  ''' </summary>
  Public ReportRendered As Boolean = False

  Public Sub New()
    InitializeComponent()

    AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
    AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler
  End Sub

#Region "Form Events"
  Private Sub frmInOutReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    ActivatedForm = Me
    ButtonStates()
  End Sub

  Private Sub frmInOutReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Load disables this menu item, so only one instance can be opened from it until this one
    ' closes.
    fMain.mnuInOutReport.Enabled = True
    RemoveForm("fInOutReport")
    Deactivating()
    fInOutReport = Nothing
  End Sub

  Private Sub frmInOutReport_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    ' These shortcuts follow the main toolbar: they do nothing until LoadData has enabled those
    ' buttons.
    If e.Control AndAlso e.KeyCode = Keys.P Then If fMain.btnPrint.Enabled = True Then Print()
    If e.Control AndAlso e.KeyCode = Keys.S Then If fMain.btnSave.Enabled = True Then Save()
  End Sub

  Private Sub frmInOutReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    MdiParent = fMain

    'Stimulsoft library settings
    Using rs As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
        ' Loads the report library's interface strings from an embedded resource; the Using block
        ' disposes the stream afterwards.
        StiConfig.LoadLocalization(rs)
    End Using

    'Form controls settings
    fMain.mnuInOutReport.Enabled = False
    fMain.btnPrint.Enabled = False
    fMain.btnSave.Enabled = False

    LoadedForms.Add(Me, "fInOutReport", Nothing, Nothing)

    'Set form title
    If Organization.Budget.IsClosed Then
      Text = "Κατάσταση εσόδων - εξόδων (οριστικοποιημένη)"
    Else
      Text = "Κατάσταση εσόδων - εξόδων (μη οριστικοποιημένη)"
    End If

    LoadData()
  End Sub
#End Region

#Region "File methods"
  Public Sub Print()
    ' Exc is a shared error string, reset here so only a failure from this print is reported.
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
#End Region

#Region "Report Building methods"
  Private Sub LoadData()
    Dim idBudget As New VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
    Dim dtGroups As DataTable = Nothing
    Dim dtIncomes As DataTable = Nothing
    Dim dtOutcomes As DataTable = Nothing
    Dim dr As DataRow = Nothing
    Dim drs() As DataRow = Nothing

    Exc = ""
    Try
      ReportRendered = False
      idBudget.Value = Organization.Budget.IdBudget
      ' The parameter is added to the shared command and removed again in Finally, so later users
      ' of cmdSP do not inherit it.
      cmdSP.Parameters.Add(idBudget)

      cmdSP.CommandText = "usp_GetInOutGroupsForReport"
      adGen.SelectCommand = cmdSP
      ' ClearDataset runs before Fill, and the procedure's three result sets are then read by
      ' position as groups, incomes and outcomes.
      ClearDataset()
      Conn.Open()
      adGen.Fill(dsGen)
      dtGroups = dsGen.Tables(0)
      dtIncomes = dsGen.Tables(1)
      dtOutcomes = dsGen.Tables(2)

      'Compute Sumaries
      For Each dr In dtGroups.Rows
        ' Only group rows get a total: an income group sums Incomes and an outcome group sums
        ' Outcomes over rows with its idGroup. For idGroup 3 the filter is "idGroup=3". Compute
        ' yields DBNull when no row matches, and its result passes through NullDecimal before it
        ' is stored.
        If dr("isGroup") Then
          If Not dr("isOutcome") Then
            dr("Sumary") = NullDecimal(dtIncomes.Compute("SUM(Incomes)", "idGroup=" & dr("idGroup")))
          Else
            dr("Sumary") = NullDecimal(dtOutcomes.Compute("SUM(Outcomes)", "idGroup=" & dr("idGroup")))
          End If
        End If
      Next
    Catch ex As Exception
      Exc = ex.Message
    Finally
      Conn.Close()
      cmdSP.Parameters.Clear()
    End Try
    ' The report is built only if the data step succeeded; otherwise the error is logged and
    ' shown, and the viewer stays empty.
    If Exc.Length > 0 Then
      LogError(New StackTrace, Me.Name, Exc, "")
      MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
    Else
      Try
        'Create report object
        Report = New StiReport
        Report.Load(ReportRes.clsReports.InOutGroupings)

        FillOrgDetails(dtGroups)

        'Show report
        Report.Compile()
        ' The handler goes on the compiled report, which exists only after Compile. Setting
        ' ViewerControl makes Show render into VW1.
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
    End If
  End Sub

  Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Sets the viewer status text and pumps pending window messages so the form keeps repainting
    ' while pages render.
    DirectCast(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
    Application.DoEvents()
  End Sub

  ''' <summary>
  ''' Fills the organization header, the budget year and the group captions and amounts by reading
  ''' rows at fixed positions. tblGroups needs at least 19 rows in report order: rows 0 to 9 are
  ''' income groups and rows 10 to 18 are outcome groups.
  ''' </summary>
  Private Sub FillOrgDetails(ByVal tblGroups As DataTable)
    Dim Sumary As Decimal = Nothing
    Dim IncSumary As Decimal = Nothing
    Dim OutSumary As Decimal = Nothing
    Dim i As Integer

    IncSumary = Nothing
    OutSumary = Nothing
    Sumary = Nothing

    'Fill Organization details:
    SetOrganizationHeader(Report)
    Dim t As StiText = Report.GetComponents.Item("txtBudgetYear")
    t.Text = "Οικ. έτος: " & Organization.Budget.BudgetYear

    'Fill groups:
    For i = 0 To 9
      t = Report.GetComponents.Item("txtInc" & i + 1)
      t.Text = tblGroups.Rows(i).Item("Numbering") & ChrW(160) & tblGroups.Rows(i).Item("Label")
      ' Row 0 writes to txtAM1 and row 1 writes to no amount box. From row 2 on, the box name is
      ' the row index, so row 5 uses txtAM5. Row 1's total still goes into IncSumary.
      If i = 0 Then
        t = Report.GetComponents.Item("txtAM1")
        t.Text = CDec(tblGroups.Rows(i).Item("Sumary")).ToString("c")
      ElseIf i > 1 Then
        t = Report.GetComponents.Item("txtAM" & i)
        t.Text = CDec(tblGroups.Rows(i).Item("Sumary")).ToString("c")
      End If
      IncSumary += tblGroups.Rows(i).Item("Sumary")
    Next i

    For i = 10 To 18
      ' Captions restart from 1, so row 10 goes to txtOutc1 and row 18 to txtOutc9. Amount boxes
      ' keep the row index, txtAM10 to txtAM18.
      t = Report.GetComponents.Item("txtOutc" & i + 1 - 10)
      t.Text = tblGroups.Rows(i).Item("Numbering") & ChrW(160) & tblGroups.Rows(i).Item("Label")
      t = Report.GetComponents.Item("txtAM" & i)
      t.Text = CDec(tblGroups.Rows(i).Item("Sumary")).ToString("c")
      OutSumary += tblGroups.Rows(i).Item("Sumary")
    Next i

    t = Report.GetComponents.Item("txtIncomeSumary")
    t.Text = IncSumary.ToString("c")
    t = Report.GetComponents.Item("txtOutcomeSumary")
    t.Text = OutSumary.ToString("c")

    ' txtSum2 shows the combined total of rows 1, 2 and 3.
    Sumary = tblGroups.Rows(1).Item("Sumary") + tblGroups.Rows(2).Item("Sumary") + tblGroups.Rows(3).Item("Sumary")
    t = Report.GetComponents.Item("txtSum2")
    t.Text = Sumary.ToString("c")
  End Sub
#End Region

#Region "Viwer Event Handlers"
  Private Sub ViwerHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    'Save and Pring button handlers in order to avoid 'not implemented' exceptions caused when those are pressed
  End Sub
#End Region

End Class
