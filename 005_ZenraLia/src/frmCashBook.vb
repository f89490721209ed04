' Loads one budget's cash book and shows it as two Stimulsoft reports, incomes and outcomes, in
' two viewers on separate tabs. LoadData runs the stored procedure into the shared dataset and
' adds display text to the income and outcome rows. LoadReports then binds both report templates
' to that dataset and shows them. Print and Save, reached through Ctrl+P, Ctrl+S or the main
' window, act on the report of the selected tab. Load disables the main window's cash book menu
' and button, and closing enables them again.
Imports VistaDB
Imports VistaDB.Provider
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Print
Imports Stimulsoft.Report.Viewer
Imports System.Reflection
Imports Stimulsoft.Report.Components

Public Class frmCashBook

    ''' <summary>
    ''' Templates are loaded, compiled and shown in LoadReports, and Print and Save use them
    ''' afterwards.
    ''' </summary>
    Dim repOutComes As New StiReport()
    Dim repIncomes As New StiReport()
    Dim tblIncomes As DataTable
    Dim tblOutcomes As DataTable
    Dim tblMembers As DataTable
    ''' <summary>
    ''' Set to False when LoadData starts and to True only after both compiled reports have been
    ''' shown without an exception.
    ''' </summary>
    Public ReportRendered As Boolean = False

#Region "Form Events"
    Private Sub frmCashBook_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes what Load set up: enables the menu item and button again, removes the LoadedForms
    ''' entry and clears fCashBook.
    ''' </summary>
    Private Sub frmCashBook_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuCashBook.Enabled = True
        fMain.btnCashBook.Enabled = True
        RemoveForm("fCashBook")
        Deactivating()
        fCashBook = Nothing
    End Sub

    Private Sub frmCashBook_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' These shortcuts follow the main toolbar's Print and Save state, so they do nothing until
        ' LoadReports has enabled those buttons.
        If e.Control AndAlso e.KeyCode = Keys.P AndAlso fMain.btnPrint.Enabled Then
            Print()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S AndAlso fMain.btnSave.Enabled Then
            Save()
        End If
    End Sub

    Private Sub frmCashBook_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Βιβλίο ταμείου"
        Me.MdiParent = fMain
        ' The localization is loaded from an embedded resource before any report is loaded or
        ' shown.
        Using rs As IO.Stream = Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using
        fMain.mnuCashBook.Enabled = False
        fMain.btnCashBook.Enabled = False
        ' Print and Save stay off until both reports have rendered.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fCashBook")
        LoadData()
    End Sub
#End Region

#Region "Public Functions"

    Private Sub LoadData()
        ' The initial value "1" is replaced with the current budget id before the command runs.
        Dim paramBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, "1")
        Dim rowdetail() As DataRow = Nothing
        Dim rowMember As DataRow = Nothing
        Exc = ""
        Try
            ReportRendered = False
            paramBudget.Value = Organization.Budget.IdBudget
            ' The parameter goes onto the shared command, and Finally clears it so the next caller
            ' does not inherit @idBudget.
            cmdSP.Parameters.Add(paramBudget)
            cmdSP.CommandText = "usp_GetCashBook"
            adGen.SelectCommand = cmdSP
            ClearDataset()
            Conn.Open()
            adGen.Fill(dsGen)
            ' The procedure's result sets arrive in this order: outcomes, incomes, members. The
            ' renames give the reports bound to dsGen these table names.
            tblOutcomes = dsGen.Tables(0)
            tblIncomes = dsGen.Tables(1)
            tblMembers = dsGen.Tables(2)
            tblOutcomes.TableName = "Outcomes"
            tblIncomes.TableName = "Incomes"
            tblMembers.TableName = "Members"
            For Each rowMember In tblIncomes.Rows
                rowMember("IncomeMonth") = MonthNames(CInt(rowMember("IMonth")))
                ' The filter text is built by concatenation. Unless exactly one member matches,
                ' Member keeps its stored value. For idMember 12, the text becomes "Μέλος: 12.
                ' First Last [Father]".
                rowdetail = tblMembers.Select("idMember = " & rowMember("idMember"))
                If rowdetail.Length = 1 Then
                    rowMember("Member") = "Μέλος: " & rowMember("idMember") & ". " & rowdetail(0)("FirstName") & " " & rowdetail(0)("LastName") & " [" & rowdetail(0)("FatherName") & "]"

                End If
                ' Non-empty comments are added to the type in parentheses, so type "Dues" with
                ' comment "March" becomes "Dues (March)".
                If CStr(rowMember("Comments")).Length > 0 Then
                    rowMember("IncomeType") = rowMember("IncomeType") & " (" & rowMember("Comments") & ")"
                End If
            Next
            For Each rowMember In tblOutcomes.Rows
                rowMember("OutcomeMonth") = MonthNames(CInt(rowMember("OMonth")))
                If CStr(rowMember("Comments")).Length > 0 Then
                    rowMember("OutcomeType") = rowMember("OutcomeType") & " (" & rowMember("Comments") & ")"
                End If
            Next

        Catch exp As Exception
            Exc = exp.Message
        Finally
            ' Runs after an error too, so the connection is closed and the parameter removed
            ' whatever the outcome.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' When the data fails to load, no report is built, ReportRendered stays False and Print
        ' and Save stay disabled.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
        Try
            LoadReports()
            ' LoadReports reports its own errors.
            Exc = ""
        Catch exp As Exception
            Exc = exp.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    Private Sub LoadReports()
        Exc = ""
        Try
            repIncomes.Load(ReportRes.clsReports.CashBookIncomes)
            ' Each report is registered against the whole dataset and uses the tables it needs by
            ' name.
            repIncomes.RegData(dsGen)
            repOutComes.Load(ReportRes.clsReports.CashBookOutcomes)
            repOutComes.RegData(dsGen)

            SetOrganizationHeader(repIncomes)
            SetOrganizationHeader(repOutComes)
            Dim txthead As StiText
            txthead = repIncomes.GetComponents("txtHeader")
            txthead.Text = "ΒΙΒΛΙΟ ΤΑΜΕΙΟΥ<br>ΕΣΟΔΑ ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ " & Organization.Budget.BudgetYear
            txthead = repIncomes.GetComponents("txtFooter")
            txthead.Text = "ΒΙΒΛΙΟ ΤΑΜΕΙΟΥ: ΕΣΟΔΑ ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ " & Organization.Budget.BudgetYear & "<br>" & Organization.Title
            txthead = repOutComes.GetComponents("txtHeader")
            txthead.Text = "ΒΙΒΛΙΟ ΤΑΜΕΙΟΥ<br>ΕΞΟΔΑ ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ " & Organization.Budget.BudgetYear
            txthead = repOutComes.GetComponents("txtFooter")
            txthead.Text = "ΒΙΒΛΙΟ ΤΑΜΕΙΟΥ: ΕΞΟΔΑ ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ " & Organization.Budget.BudgetYear & "<br>" & Organization.Title
            ' CompiledReport exists only after Compile, so the handlers and viewer links must come
            ' after these calls.
            repIncomes.Compile()
            repOutComes.Compile()
            AddHandler repIncomes.CompiledReport.Rendering, AddressOf OnRendering
            AddHandler repOutComes.CompiledReport.Rendering, AddressOf OnRendering
            repIncomes.CompiledReport.ViewerControl = vwIncomes
            repOutComes.CompiledReport.ViewerControl = vwOutcomes
            repIncomes.CompiledReport.Show()
            repOutComes.CompiledReport.Show()
            ' Reached only when every earlier step succeeded.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch exp As Exception
            Exc = exp.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub Save()
        ' Tab index 0 holds outcomes and index 1 holds incomes. Any other index saves nothing.
        Select Case tbReports.SelectedIndex
            Case 0
                SaveReportAs(repOutComes, SaveFile, "")
            Case 1
                SaveReportAs(repIncomes, SaveFile, "")
        End Select
    End Sub

    Public Sub Print()
        Exc = ""
        Try
            ' Uses the same tab mapping as Save, and any print error is logged and shown.
            Select Case tbReports.SelectedIndex
                Case 0
                    repOutComes.Print()
                Case 1
                    repIncomes.Print()
            End Select
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' DoEvents lets the window repaint so the status text appears while the report renders.
        Application.DoEvents()
    End Sub

    Private Sub ViwerHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#End Region


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The viewer controls exist only after InitializeComponent, so their button handlers are
        ' attached here.
        AddHandler vwIncomes.ClickSaveButton, AddressOf ViwerHandler
        AddHandler vwIncomes.ClickPrintButton, AddressOf ViwerHandler
        AddHandler vwOutcomes.ClickSaveButton, AddressOf ViwerHandler
        AddHandler vwOutcomes.ClickPrintButton, AddressOf ViwerHandler
    End Sub
End Class
