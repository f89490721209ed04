' Builds and shows a charges summary report for one of two groups, chosen by the constructor flag,
' over a date range kept inside the organization's budget year. Pressing Run calls LoadData, which
' fills the shared dataset from the stored procedure usp_GetCharges and then hands off to
' LoadReports. LoadReports rewrites the name column, builds the report from its template, compiles
' it and shows it in the viewer. Print, Save and the Excel export all act on the last report
' built. Errors are reported through the shared Exc string: it is set in a Catch, then logged and
' shown once the Try ends.
Imports VistaDB
Imports VistaDB.Provider
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Export
Imports System.Math
Imports System.Drawing.Printing
Imports System.Reflection
Public Class frmChargesReport

    Dim mIsForMembers As Boolean
    ''' <summary>
    ''' Replaced on each LoadReports. Until the first run it holds the empty report created here, so
    ''' Print or Save before a run act on that empty report.
    ''' </summary>
    Dim repMemberRecord As StiReport = New StiReport
    ''' <summary>
    ''' Set to True only after a report has been shown; nothing in this form resets it.
    ''' </summary>
    Public ReportRendered As Boolean
    ''' <summary>
    ''' Points at the "Charges" table inside the shared dsGen, not at a separate copy.
    ''' </summary>
    Public tblCharges As DataTable

    Dim TLP As New ToolTip

    Public Sub New(ByVal IsForMembers As Boolean)

        ' The flag is stored before InitializeComponent, so it is already set when the Load
        ' handler runs.
        mIsForMembers = IsForMembers

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmChargesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Registers this form as the active child so the shared toolbar buttons are updated for
        ' it.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmChargesReport_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fChargesReport")
        Deactivating()

        fChargesReport = Nothing
    End Sub

    Private Sub frmChargesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mIsForMembers Then
            Me.Text = "Επισκόπηση συγκεντρωτικής χρεώσεων μελών"
        Else
            Me.Text = "Επισκόπηση συγκεντρωτικής χρεώσεων φίλων"
        End If

        ' Made an MDI child of the main form, so it opens inside the main window.
        Me.MdiParent = fMain

        ' Loads the embedded localization file into the global report configuration. The resource
        ' name must match the embedded file exactly.
        Using rs As IO.Stream = [Assembly].GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using

        ' The main form's Print and Save stay disabled until a report has rendered successfully.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False

        LoadedForms.Add(Me, "fChargesReport")

        ClearFields()

    End Sub

    Private Sub LoadData()
        ' The "1" given here is only an initial value; the real value is set inside the Try.
        Dim idBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, "1")
        Dim forMembers As New VistaDBParameter("@forMembers", VistaDBType.Bit, 1, "1")
        Dim DateFr As New VistaDBParameter("@DateFrom", VistaDBType.DateTime)
        Dim DateTo As New VistaDBParameter("@DateTo", VistaDBType.DateTime)

        Exc = ""

        Try

            ClearDataset()

            idBudget.Value = Organization.Budget.IdBudget

            forMembers.Value = ToByte(mIsForMembers)
            ' Dates are passed as strings in FormatDateSimple, so the time of day is not sent to
            ' the procedure.
            DateFr.Value = Me.DateFrom.Value.ToString(FormatDateSimple)
            DateTo.Value = Me.DateTo.Value.ToString(FormatDateSimple)

            cmdSP.CommandText = "usp_GetCharges"
            cmdSP.Parameters.Add(idBudget)
            cmdSP.Parameters.Add(forMembers)
            cmdSP.Parameters.Add(DateFr)
            cmdSP.Parameters.Add(DateTo)
            adGen.SelectCommand = cmdSP

            Conn.Open()
            adGen.Fill(dsGen, "Charges")
            tblCharges = dsGen.Tables("Charges")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' cmdSP is shared, so its parameters are cleared even on failure. Otherwise the next
            ' command would receive these four parameters as well as its own.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' On failure the report step is skipped. tblCharges then keeps whatever it pointed to
        ' before.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Return
        End If

        LoadReports()
    End Sub

    Private Sub ClearFields()

        If Organization.Budget.BudgetYear = Date.Now.Year Then
            ' The date strings are day-first. For example, with budget year 2023 and a current
            ' year of 2024, the range becomes 1/1/2023 to 31/12/2023. In the current year the
            ' range ends at today.
            DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
            DateTo.Value = Date.Now.ToString(FormatDateSimple)
        Else
            DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
            DateTo.Value = "31/12/" & Organization.Budget.BudgetYear
        End If

    End Sub

    Private Sub LoadReports()
        Dim drM As DataRow
        Exc = ""

        Try
            ' The FirstName column is rewritten in place to hold the full display label. For
            ' example, idMember 7, LastName "Papas" and FirstName "Nikos" become "7: Papas Nikos".
            For Each drM In tblCharges.Rows
                drM("FirstName") = drM("idMember") & ": " & drM("LastName") & " " & drM("FirstName")

                ' The father's name is appended only when it is not empty, giving "7: Papas Nikos,
                ' Όνομα πατέρα: ..." in that case.
                If CStr(drM("FatherName")).Length > 0 Then

                    drM("FirstName") = drM("FirstName") & ", Όνομα πατέρα: " & CStr(drM("FatherName"))

                End If

            Next

            ' A fresh report is built on every run, and the dataset is registered before the
            ' template is loaded.
            repMemberRecord = New StiReport

            repMemberRecord.RegData(dsGen)

            Dim griText As StiText

            repMemberRecord.Load(ReportRes.clsReports.ChargesReport)

            SetOrganizationHeader(repMemberRecord)

            ' The template must contain text components named txtHeader and txtFooter. The header
            ' shows the group title and the chosen date range.
            griText = CType(repMemberRecord.GetComponents("txtHeader"), StiText)
            If mIsForMembers Then
                griText.Text = "ΣΥΓΚΕΝΤΡΩΤΙΚΗ ΧΡΕΩΣΕΩΝ ΜΕΛΩΝ<br>" & _
                            "ΑΠΟ " & DateFrom.Value.ToString(FormatDateSimple) & " ΕΩΣ " & _
                            DateTo.Value.ToString(FormatDateSimple)
            Else
                griText.Text = "ΣΥΓΚΕΝΤΡΩΤΙΚΗ ΧΡΕΩΣΕΩΝ ΦΙΛΩΝ<br>" & _
                   "ΑΠΟ " & DateFrom.Value.ToString(FormatDateSimple) & " ΕΩΣ " & _
                   DateTo.Value.ToString(FormatDateSimple)
            End If

            griText = CType(repMemberRecord.GetComponents("txtFooter"), StiText)
            If mIsForMembers Then
                griText.Text = "ΣΥΓΚΕΝΤΡΩΤΙΚΗ ΧΡΕΩΣΕΩΝ ΜΕΛΩΝ<br>" & _
                            Organization.Title
            Else
                griText.Text = "ΣΥΓΚΕΝΤΡΩΤΙΚΗ ΧΡΕΩΣΕΩΝ ΦΙΛΩΝ<br>" & _
                            Organization.Title
            End If

            ' Compilation must come first, because the Rendering handler and the viewer are
            ' attached to CompiledReport, which is the result of compiling.
            repMemberRecord.Compile()

            AddHandler repMemberRecord.CompiledReport.Rendering, AddressOf OnRendering

            repMemberRecord.CompiledReport.ViewerControl = vwStatement

            repMemberRecord.CompiledReport.Show()

            ' The buttons are enabled only after Show has returned without throwing.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True

            ReportRendered = True

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Return
        End If

    End Sub

    Public Sub Save()
        ' Passes the current report, the shared save dialog and a default name to the shared save
        ' routine.
        SaveReportAs(repMemberRecord, SaveFile, "Charges")
    End Sub

    Public Sub Print()
        Exc = ""
        Try

            repMemberRecord.Print()

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Return
        End If

    End Sub


    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        Dim Report As StiReport = sender

        ' Updates the status text while the report renders. DoEvents lets the window repaint
        ' during the render.
        Report.StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub btnRunRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunRep.Click
        LoadData()
    End Sub

    ''' <summary>
    ''' Clamps DateFrom to the budget year, to no later than today when the budget year is the
    ''' current year, and to no later than DateTo. Each assignment fires ValueChanged again, so the
    ''' checks run again until the value stops changing. Example: budget year 2024, today 10/5/2024,
    ''' and the user picks 1/6/2024; the value becomes 10/5/2024 and is then checked against DateTo.
    ''' </summary>
    Private Sub DateFrom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged

        If Date.Now.Year = Organization.Budget.BudgetYear Then

            If CDate(Me.DateFrom.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then
                Me.DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
            End If
            If CDate(Me.DateFrom.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then
                Me.DateFrom.Value = Date.Now.ToString(FormatDateSimple)
            End If

            If CDate(Me.DateFrom.Value.ToString(FormatDateSimple)) > CDate(DateTo.Value.ToString(FormatDateSimple)) Then
                Me.DateFrom.Value = CDate(DateTo.Value.ToString(FormatDateSimple))
            End If
        Else
            If CDate(Me.DateFrom.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then
                Me.DateFrom.Value = "1/1/" & Organization.Budget.BudgetYear
            End If
            If CDate(Me.DateFrom.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then
                Me.DateFrom.Value = "31/12/" & Organization.Budget.BudgetYear
            End If

            If CDate(Me.DateFrom.Value.ToString(FormatDateSimple)) > CDate(DateTo.Value.ToString(FormatDateSimple)) Then
                Me.DateFrom.Value = CDate(DateTo.Value.ToString(FormatDateSimple))
            End If

        End If
    End Sub

    ''' <summary>
    ''' Mirrors the DateFrom rules, except that the last check stops DateTo from falling before
    ''' DateFrom. Any such DateTo is raised to equal DateFrom.
    ''' </summary>
    Private Sub DateTo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged

        If Date.Now.Year = Organization.Budget.BudgetYear Then
            If CDate(Me.DateTo.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then
                Me.DateTo.Value = "1/1/" & Organization.Budget.BudgetYear
            End If
            If CDate(Me.DateTo.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then
                Me.DateTo.Value = CDate(Date.Now.ToString(FormatDateSimple))
            End If

            If CDate(Me.DateTo.Value.ToString(FormatDateSimple)) < CDate(Me.DateFrom.Value.ToString(FormatDateSimple)) Then
                Me.DateTo.Value = CDate(Me.DateFrom.Value.ToString(FormatDateSimple))
            End If
        Else
            If CDate(Me.DateTo.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then
                Me.DateTo.Value = "1/1/" & Organization.Budget.BudgetYear
            End If
            If CDate(Me.DateTo.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then
                Me.DateTo.Value = "31/12/" & Organization.Budget.BudgetYear
            End If

            If CDate(Me.DateTo.Value.ToString(FormatDateSimple)) < CDate(Me.DateFrom.Value.ToString(FormatDateSimple)) Then
                Me.DateTo.Value = CDate(Me.DateFrom.Value.ToString(FormatDateSimple))
            End If
        End If
    End Sub

    Private Sub btnExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim fileName As String
        Dim Settings As StiExcelExportSettings

        Exc = ""
        Try
            fileName = "Charges.xls"
            SaveFile.FileName = "Charges.xls"
            SaveFile.Filter = "Αρχείο Excel|*.xls"
            ' Cancelling the dialog returns without exporting and without raising an error.
            If SaveFile.ShowDialog() = DialogResult.OK Then
                fileName = SaveFile.FileName
            Else
                Return
            End If

            Settings = New StiExcelExportSettings

            ' Exports the last built report as an Excel file with default settings.
            repMemberRecord.ExportDocument(StiExportFormat.Excel, fileName, Settings)

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Return
        End If

    End Sub

End Class
