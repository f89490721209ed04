''' <summary>
''' Loads the current budget's movements through a stored procedure and reshapes them into a
''' month-by-month table that sets isOutcome=0 entries beside isOutcome=1 entries. It shows that
''' table as a Stimulsoft report in the viewer VW1. Load registers the form and calls LoadData,
''' which fills the shared dataset and on success hands over to LoadReports. LoadReports builds the
''' report table, fills the summary, header and footer texts, then compiles and shows the report
''' before enabling the main form's print and save buttons. Save and Print act on the Report field
''' that LoadReports replaces, and the main menu item stays disabled while the form is open.
''' </summary>
Public Class frmMovements
    Private Report As New Stimulsoft.Report.StiReport
    ''' <summary>
    ''' True only after LoadReports has shown the report; each LoadData call resets it to False
    ''' first.
    ''' </summary>
    Public ReportRendered As Boolean
    ''' <summary>
    ''' Movements table taken from the shared dataset by LoadData; LoadReports reads it and also
    ''' writes a month name into each of its rows.
    ''' </summary>
    Private tblMoves As DataTable = Nothing

    Private Sub frmMovements_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes what Load set up: re-enables the menu item that Load disabled and clears the form
    ''' reference.
    ''' </summary>
    Private Sub frmMovements_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuMovements.Enabled = True
        RemoveForm("fMovements")
        Deactivating()
        fMovements = Nothing
    End Sub

    Private Sub frmMovements_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Έσοδα - Έξοδα"

        Me.MdiParent = fMain
        ' The localization is loaded from an embedded resource before any report is built, so the
        ' viewer picks it up.
        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            Stimulsoft.Report.StiConfig.LoadLocalization(rs)
        End Using
        ' Print and save stay off until LoadReports finishes; the menu item stays off while this
        ' form is open.
        fMain.mnuMovements.Enabled = False
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fMovements")
        LoadData()
    End Sub

    Private Sub LoadData()
        ' The value 1 given here is overwritten with the current budget id before the command
        ' runs.
        Dim prmBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim row As DataRow = Nothing
        Dim rows As DataRow = Nothing
        Dim n As Integer = 0
        Dim i As Integer = 0
        Dim col1 As Integer = 0

        Exc = ""
        Try
            ReportRendered = False
            prmBudget.Value = Organization.Budget.IdBudget
            ' The command, adapter, connection and dataset are shared, so the parameter added here
            ' is removed in Finally and the next user of cmdSP starts with an empty parameter
            ' list.
            cmdSP.Parameters.Add(prmBudget)
            cmdSP.CommandText = "usp_GetMovements"
            adGen.SelectCommand = cmdSP
            ClearDataset()
            Conn.Open()
            adGen.Fill(dsGen, "Movements")

            tblMoves = dsGen.Tables("Movements")

        Catch ex As Exception
            Exc = ex.Message

        Finally
            ' The connection is closed and the parameter cleared on success and on failure alike.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' On failure the error is logged and shown and no report is built, so ReportRendered stays
        ' False and the print and save buttons stay disabled.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReports()
        End If
    End Sub

    Private Sub LoadReports()
        Dim tblRep As DataTable = Nothing
        Dim tblData As DataSet = Nothing
        Dim row As DataRow = Nothing
        Dim nRow As DataRow = Nothing
        Dim aimRows() As DataRow = Nothing
        Dim col1 As Integer = 0
        Dim i As Integer = 0
        Dim rowsIN() As DataRow = Nothing
        Dim rowsOUT() As DataRow = Nothing
        Dim column As DataColumn = Nothing
        Dim tt As Stimulsoft.Report.Components.StiText

        Exc = ""
        Try
            'Add month name to datasource
            For Each row In tblMoves.Rows
                ' Each movement row must have a MonthName column; its value is looked up by the
                ' row's AmountMonth number.
                row("MonthName") = MonthNames(row("AmountMonth"))
            Next

            tblData = New DataSet
            tblRep = New DataTable("Moves")
            tblRep.Columns.Add("AmountMonth", Type.GetType("System.Int32"))
            tblRep.Columns.Add("MonthName", Type.GetType("System.String"))
            tblRep.Columns.Add("BudgetCodeIN", Type.GetType("System.String"))
            tblRep.Columns.Add("BudgetCodeOUT", Type.GetType("System.String"))
            tblRep.Columns.Add("TitleIN", Type.GetType("System.String"))
            tblRep.Columns.Add("TitleOUT", Type.GetType("System.String"))
            tblRep.Columns.Add("AmountsIN", Type.GetType("System.Decimal"))
            tblRep.Columns.Add("AmountsOUT", Type.GetType("System.Decimal"))

            ' Months run from 1 up to the highest AmountMonth; with a maximum of 3 the loop visits
            ' 1, 2 and 3, and a month with no movements still gets one blank row, so every month
            ' up to the last appears.
            For i = 1 To NullDecimal(tblMoves.Compute("MAX(AmountMonth)", ""))
                ' In both branches below, isOutcome=0 rows end up in the IN columns and
                ' isOutcome=1 rows in the OUT columns.
                rowsOUT = tblMoves.Select("isOutcome=0 AND AmountMonth=" & i)
                rowsIN = tblMoves.Select("isOutcome=1 AND AmountMonth=" & i)
                aimRows = tblRep.Select("AmountMonth=" & i)

                If (rowsOUT.Length > 0) Or (rowsIN.Length > 0) Then
                    ' Entries of one month are paired by position: the larger side creates one
                    ' report row each, then the smaller side fills the other half of the first
                    ' rows. For example, 3 isOutcome=1 rows and 2 isOutcome=0 rows give 3 report
                    ' rows, and the third has empty IN columns and a zero IN amount; a tie takes
                    ' this first branch.
                    If rowsIN.Length >= rowsOUT.Length Then
                        For Each row In rowsIN
                            nRow = tblRep.NewRow
                            nRow("AmountMonth") = row("AmountMonth")
                            nRow("MonthName") = row("MonthName")
                            nRow("BudgetCodeIN") = ""
                            nRow("BudgetCodeOUT") = row("BudgetCode")
                            nRow("TitleIN") = ""
                            nRow("TitleOUT") = row("Title")
                            nRow("AmountsIN") = 0.0000
                            nRow("AmountsOUT") = row("Amounts")
                            tblRep.Rows.Add(nRow)
                        Next
                        ' Reselecting picks up the rows just added for month i, since earlier
                        ' months only added rows with their own month number.
                        aimRows = tblRep.Select("AmountMonth=" & i)

                        col1 = 0
                        For Each row In rowsOUT
                            aimRows(col1)("BudgetCodeIN") = row("BudgetCode")
                            aimRows(col1)("TitleIN") = row("Title")
                            aimRows(col1)("AmountsIN") = row("Amounts")
                            col1 = col1 + 1
                        Next

                    Else
                        For Each row In rowsOUT
                            nRow = tblRep.NewRow
                            nRow("AmountMonth") = row("AmountMonth")
                            nRow("MonthName") = row("MonthName")
                            nRow("BudgetCodeIN") = row("BudgetCode")
                            nRow("BudgetCodeOUT") = ""
                            nRow("TitleIN") = row("Title")
                            nRow("TitleOUT") = ""
                            nRow("AmountsIN") = row("Amounts")
                            nRow("AmountsOUT") = 0.0000
                            tblRep.Rows.Add(nRow)
                        Next
                        aimRows = tblRep.Select("AmountMonth=" & i)
                        col1 = 0
                        For Each row In rowsIN
                            aimRows(col1)("BudgetCodeOUT") = row("BudgetCode")
                            aimRows(col1)("TitleOUT") = row("Title")
                            aimRows(col1)("AmountsOUT") = row("Amounts")
                            col1 = col1 + 1
                        Next
                    End If

                Else
                    nRow = tblRep.NewRow
                    nRow("AmountMonth") = i
                    nRow("MonthName") = MonthNames(i)
                    nRow("BudgetCodeIN") = ""
                    nRow("BudgetCodeOUT") = ""
                    nRow("TitleIN") = ""
                    nRow("TitleOUT") = ""
                    nRow("AmountsIN") = 0.0000
                    nRow("AmountsOUT") = 0.0000
                    tblRep.Rows.Add(nRow)
                End If
            Next

            Report = New Stimulsoft.Report.StiReport
            Report.RegData(tblRep)
            Report.Load(ReportRes.clsReports.Movements)

            SetOrganizationHeader(Report)

            tt = Report.GetComponents()("txtSumary")
            ' Net result is the sum of isOutcome=0 amounts minus the sum of isOutcome=1 amounts,
            ' formatted as currency in the current culture.
            tt.Text = "ΕΣΟΔΑ - ΕΞΟΔΑ: " & (NullDecimal(tblMoves.Compute("SUM(Amounts)", "isOutcome=0")) - NullDecimal(tblMoves.Compute("SUM(Amounts)", "isOutcome=1"))).ToString("C")

            tt = Report.GetComponents()("txtHeader")
            tt.Text = "ΚΙΝΗΣΕΙΣ ΟΙΚ. ΕΤΟΥΣ " & Organization.Budget.BudgetYear

            tt = Report.GetComponents()("txtFooter")
            tt.Text = "ΚΙΝΗΣΕΙΣ ΟΙΚ. ΕΤΟΥΣ " & Organization.Budget.BudgetYear & "<br>" & Organization.Title

            Report.Compile()
            ' The compiled report exists only after Compile, so the rendering handler is attached
            ' here; Show then renders it into VW1.
            AddHandler Report.CompiledReport.Rendering, AddressOf Me.OnRendering
            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()

            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True

        Catch ex As Exception
            Exc = ex.Message

        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub Save()
        ' Saves whatever Report holds; before LoadReports succeeds that is the empty report
        ' created with the form.
        SaveReportAs(Report, SaveFile, "")
    End Sub

    Public Sub Print()
        Exc = ""
        Try
            ' Prints the current Report field; errors are logged and shown the same way as during
            ' loading.
            Report.Print()

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Sets the status text and lets pending window messages run, so the form keeps repainting
        ' while the report renders.
        DirectCast(sender, Stimulsoft.Report.StiReport).StatusString = "Προετοιμασία αναφοράς"
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
