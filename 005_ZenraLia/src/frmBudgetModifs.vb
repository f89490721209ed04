' Shows the budget modification history as a Stimulsoft report inside an MDI child form. On load
' the form registers itself and disables its menu entry, then LoadModifsHistory fills the shared
' dataset with budget codes and the stored procedure's result tables. LoadReport then fills in
' each detail row's Comments, sets the header and footer texts, and compiles and shows the report
' in VW1. Save and Print work on the same repHistory, and their keyboard shortcuts only run once
' LoadReport has enabled the main toolbar buttons.
Imports VistaDB
Imports VistaDB.Provider
Imports System.Diagnostics
Imports System.Drawing.Printing
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Engine
Public Class frmBudgetModifs
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Report instance shared by LoadReport, Save and Print, so those two act on whatever report
    ''' was last loaded.
    ''' </summary>
    Dim repHistory As StiReport = New StiReport
    Dim tblDecisionDetails As DataTable
    Dim tblBudgetCodes As DataTable
    Dim ModifType As ModifTypes
    ''' <summary>
    ''' Set to False when loading starts and to True only after the compiled report has been shown
    ''' without error.
    ''' </summary>
    Public ReportRendered As Boolean = False
    ''' <summary>
    ''' Marks this form as the active one and refreshes the toolbar buttons for it each time it gets
    ''' focus.
    ''' </summary>
    Private Sub frmBudgetModifs_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub
    ''' <summary>
    ''' Re-enables the menu entry that Load disabled so the history can be opened again, then drops
    ''' the form's registration and its global reference.
    ''' </summary>
    Private Sub frmBudgetModifs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuModifsReport.Enabled = True
        RemoveForm("fBudgetModifs")
        Deactivating()
        fBudgetModifs = Nothing
    End Sub
    ''' <summary>
    ''' Ctrl+P and Ctrl+S copy the main toolbar and follow its Enabled state, so they do nothing
    ''' before a report is shown.
    ''' </summary>
    Private Sub frmBudgetModifs_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.P Then
            If fMain.btnPrint.Enabled Then
                Me.Print()
            End If
            Exit Sub
        End If
        If e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then
                Me.Save()
            End If
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Disabling the menu entry while the form is open keeps the history from being opened a second
    ''' time.
    ''' </summary>
    Private Sub frmBudgetModifs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Ιστορικό τροποποιήσεων προϋπολογισμού"
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fBudgetModifs")
        fMain.mnuModifsReport.Enabled = False
        LoadModifsHistory()
    End Sub
    ''' <summary>
    ''' Unknown and any value not listed here both return an empty string, which leaves such rows
    ''' without a caption.
    ''' </summary>
    Private Function GetModifTitle(ByVal ModifType As ModifTypes) As String
        Select Case ModifType
            Case ModifTypes.Unknown
                Return ""
            Case ModifTypes.InsertBudgetCode
                Return "Πρόσθεση νέου κωδικού"
            Case ModifTypes.ChangeExistingCodeAmount
                Return "Νέα πρόβλεψη υφιστάμενου κωδικού"
            Case ModifTypes.ChangedUsedFunds
                Return "Αλλαγή χρήσης χρηματικού υπολοίπου"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Reads the budget codes and the modification history for the current budget, and builds the
    ''' report only if both reads succeed.
    ''' </summary>
    Private Sub LoadModifsHistory()
        Dim IdBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Exc = ""
        Try
            ReportRendered = False
            ClearDataset()
            IdBudget.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(IdBudget)
            cmdSP.CommandText = "usp_GetBudgetModHistory"
            cmdTXT.CommandText = _
                        "SELECT idDrawingBudget,BudgetCode,Title,isCumulator,CumulateTo FROM tblBudgetDrawing ORDER BY BudgetCode,Title"
            Conn.Open()
            'Load Budget Codes
            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "codes")
            tblBudgetCodes = dsGen.Tables("codes")
            ' The codes table reference is taken before this clear, and the stored procedure fill
            ' then adds its own tables.
            ClearDataset()
            adGen.SelectCommand = cmdSP
            adGen.Fill(dsGen)
            ' The procedure must return decisions first and details second; the report binds to
            ' these names.
            dsGen.Tables(0).TableName = "Decisions"
            dsGen.Tables(1).TableName = "DecisionDetails"
            tblDecisionDetails = dsGen.Tables("DecisionDetails")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' cmdSP is shared, so its parameter is cleared even on failure; otherwise the next use
            ' would add a second @idBudget.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReport()
        End If
    End Sub
    Private Sub LoadReport()
        Dim tmp As String = ""
        Dim OrgTitle As String = Organization.Title
        Dim row As DataRow = Nothing, prow() As DataRow = Nothing, prrow() As DataRow = Nothing
        Dim Diff() As DataRow = Nothing
        Exc = ""
        Try
            ' Each detail row gets its caption, and rows with a positive idDrawingBudget also get
            ' the code line. For example, code A1 whose CumulateTo row is titled Income gives
            ' "caption<br>A1: Income \ own title". A row with no CumulateTo match gives just "A1:
            ' own title".
            For Each row In tblDecisionDetails.Rows
                row("Comments") = GetModifTitle(CType(row("ModifType"), ModifTypes))
                If row("idDrawingBudget") > 0 Then
                    prow = tblBudgetCodes.Select("idDrawingBudget=" & row("idDrawingBudget"))
                    If prow.Length > 0 Then
                        prrow = tblBudgetCodes.Select("idDrawingBudget=" & prow(0)("CumulateTo"))
                        If prrow.Length > 0 Then
                            row("Comments") = row("Comments") & "<br>" & _
                                                prow(0)("BudgetCode") & ": " & _
                                                prrow(0)("Title") & " \ " & prow(0)("Title")
                        Else
                            row("Comments") = row("Comments") & "<br>" & _
                                                prow(0)("BudgetCode") & ": " & _
                                                prow(0)("Title")
                        End If
                    End If
                End If
            Next
            ' CRLF is replaced before a lone CR. In the other order each CRLF would leave a stray
            ' LF after its <br>.
            OrgTitle = OrgTitle.Replace(vbCrLf, "<br>")
            OrgTitle = OrgTitle.Replace(vbCr, "<br>")
            repHistory.Load(ReportRes.clsReports.BudgetModifsReport)
            repHistory.RegData(dsGen)
            CType(repHistory.GetComponents("txtHeader"), StiText).Text = _
                "ΙΣΤΟΡΙΚΟ ΤΡΟΠΟΠΟΙΗΣΕΩΝ ΠΡΟΫΠΟΛΟΓΙΣΜΟΥ" & "<br>" & _
                    "ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ " & Organization.Budget.BudgetYear

            CType(repHistory.GetComponents("txtFooter"), StiText).Text = _
                "ΙΣΤΟΡΙΚΟ ΤΡΟΠΟΠΟΙΗΣΕΩΝ ΠΡΟΫΠΟΛΟΓΙΣΜΟΥ ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ " & Organization.Budget.BudgetYear & "<br>" & _
                 Organization.Title
            CType(repHistory.GetComponents("txtOrgTitle"), StiText).Text = OrgTitle

            CType(repHistory.GetComponents("txtOrgAddress"), StiText).Text = Organization.Address
            CType(repHistory.GetComponents("txtOrgAFM"), StiText).Text = Organization.AFM
            CType(repHistory.GetComponents("txtOrgDOY"), StiText).Text = Organization.DOY

            ' tmp is never filled in before this line, so the phone/fax text is set to empty.
            CType(repHistory.GetComponents("txtPhoneFax"), StiText).Text = tmp
            If Organization.Email.Length > 0 Then
                CType(repHistory.GetComponents("txtEmail"), StiText).Text = "Email: " & Organization.Email
            Else
                CType(repHistory.GetComponents("txtEmail"), StiText).Text = ""
            End If
            If Organization.WebSite.Length > 0 Then
                CType(repHistory.GetComponents("txtWeb"), StiText).Text = "Web site: " & Organization.WebSite
            Else
                CType(repHistory.GetComponents("txtWeb"), StiText).Text = ""
            End If
            ' The handler and viewer are attached to CompiledReport, which is the object produced
            ' by Compile, not to repHistory itself.
            repHistory.Compile()
            AddHandler repHistory.CompiledReport.Rendering, AddressOf OnRendering
            repHistory.CompiledReport.ViewerControl = VW1
            repHistory.CompiledReport.Show()
            ' Enabling these buttons is also what turns on the Ctrl+P and Ctrl+S shortcuts in
            ' KeyUp.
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
    End Sub
    ''' <summary>
    ''' Saves the shown report through the shared SaveReportAs helper, using the SaveFile dialog.
    ''' </summary>
    Public Sub Save()
        SaveReportAs(repHistory, SaveFile, "")
    End Sub
    ''' <summary>
    ''' Print errors are caught, logged and shown in a message box rather than passed to the caller.
    ''' </summary>
    Public Sub Print()
        Exc = ""
        Try
            repHistory.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Shows a status text and pumps pending window messages so the UI keeps redrawing while the
    ''' report renders.
    ''' </summary>
    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Receives the viewer's own Save and Print button clicks and takes no action on them.
    ''' </summary>
    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' The handlers are hooked after InitializeComponent because VW1 only exists once that has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
        AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler
    End Sub
End Class
