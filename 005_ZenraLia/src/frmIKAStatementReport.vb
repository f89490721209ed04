' Shows a statement report for the id passed to the constructor. Load registers the form, then
' LoadCertificate fills the shared dataset through a stored procedure and adds derived values to
' each item row. It calls LoadReport only when the shared Exc string stayed empty. LoadReport
' loads the report template, compiles it and shows it in the viewer, enabling the main form's
' print and save buttons only after that succeeds. Print and Save work on the same Report field,
' and every step reports a failure by logging it and showing a message box.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Viewer
Imports Stimulsoft.Report.Components

Imports VistaDB
Imports VistaDB.Provider
Imports System.Diagnostics

Public Class frmIKAStatementReport
    Private mIdSatement As Integer
    Private Report As New StiReport
    Public ReportRendered As Boolean

    Public Sub New(ByVal IdSatement As Integer)
        mIdSatement = IdSatement
        InitializeComponent()
    End Sub

    Private Sub frmIKAStatementReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        myMod.ButtonStates()
    End Sub

    Private Sub frmIKAStatementReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Removes the entry that Load added under the same key, and clears the shared reference to
        ' this form.
        RemoveForm("fIKAStatementReport")
        myMod.Deactivating()
        fIKAStatementReport = Nothing
    End Sub

    Private Sub frmIKAStatementReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.MdiParent = fMain
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False

        Me.Text = "Προβολή κατάστασης απόδοσης κρατήσεων Ι.Κ.Α. - Ε.Τ.Α.Μ."

        LoadedForms.Add(Me, "fIKAStatementReport")

        LoadCertificate()
    End Sub

    Private Sub LoadCertificate()
        Dim idSatmt As New VistaDBParameter("@idSatetement", VistaDBType.Int, 4, "1")
        Dim thisRow As DataRow = Nothing
        Dim rowCtr As Integer = 0

        Exc = ""
        Try
            'προετοιμασία δεδομένων
            myMod.ClearDataset()

            idSatmt.Value = mIdSatement

            cmdSP.Parameters.Add(idSatmt)
            cmdSP.CommandText = "usp_GetIKAStatement"
            adGen.SelectCommand = cmdSP
            Conn.Open()

            adGen.Fill(dsGen)

            ' The procedure must return the statement as its first result set and its items as the
            ' second. The loop below finds the items by this name, and a missing table raises an
            ' error that is caught below.
            dsGen.Tables(0).TableName = "Statement"
            dsGen.Tables(1).TableName = "Items"

            'δημιουργία εκτύπωσης
            Report = New StiReport()
            Report.RegData(dsGen)

            'πρόσθετες πληροφορίες προς εκτύπωση
            For Each thisRow In dsGen.Tables("Items").Rows
                rowCtr += 1
                thisRow.Item("PureAmount") = thisRow.Item("Amount") - thisRow.Item("FPA")
                thisRow.Item("IKASum") = thisRow.Item("IKAEmployerAmount") + thisRow.Item("IKAEmployeeAmount")
                thisRow.Item("ID") = rowCtr
            Next thisRow
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' Clearing the parameters lets the shared command be reused without this call's
            ' parameter.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReport()
        End If
    End Sub

    Private Sub LoadReport()
        Exc = ""
        Try
            Report.Load(ReportRes.clsReports.IKAStatement)

            SetOrganizationHeader(Report)

            Dim txt As StiText = CType(Report.GetComponents("txtHeader"), StiText)
            txt.Text = "ΚΑΤΑΣΤΑΣΗ ΑΠΟΔΟΣΗΣ ΚΡΑΤΗΣΕΩΝ Ι.Κ.Α. - Ε.Τ.Α.Μ."

            Report.Compile()
            ' The handler is attached before Show so the status text appears while the report
            ' renders.
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()
            ' Reached only if Show raised no error, so print and save stay disabled after a
            ' failure.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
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
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    Public Sub Save()
        SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' Lets the window repaint so the status text is visible during rendering.
        Application.DoEvents()
    End Sub

End Class
