' Loads one tax statement's supplier rows through a stored procedure, builds a per-rate summary
' table from them, and shows both tables as two Stimulsoft reports in two viewers on the form's
' tabs. Load sets the report localization, registers the form and calls LoadData, which calls
' LoadReports only when it raised no error. LoadReports fills the statement's header text boxes
' from Organization, compiles both reports and shows them. Save and Print act on the report that
' matches the selected tab. The Exc, Conn, cmdSP, adGen and dsGen members are shared and are reset
' or cleaned up around each use.
Imports System.Xml
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports VistaDB
Imports VistaDB.Provider
Public Class frmStatementReport

    Private repStatement As New StiReport
    Private repSuppliers As New StiReport
    ''' <summary>
    ''' Set to True only after both reports are compiled and shown, and stays False if loading
    ''' fails.
    ''' </summary>
    Public ReportRendered As Boolean
    Private mIdStatement As Integer
    Private tblSumary As DataTable
    ''' <summary>
    ''' Used as an index into MonthNames when the month caption is built.
    ''' </summary>
    Private StatementMonth As Integer

    ''' <summary>
    ''' The id is stored before InitializeComponent and is read only later, when the Load event
    ''' calls LoadData.
    ''' </summary>
    Public Sub New(ByVal IdStatement As Integer)
        MyBase.New()
        mIdStatement = IdStatement
        InitializeComponent()
    End Sub
    Private Sub frmStatementReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub
    ''' <summary>
    ''' Removes the registration under the same key that Load added it with, and drops the
    ''' fStatementReport reference.
    ''' </summary>
    Private Sub frmStatementReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fStatementReport")
        Deactivating()
        fStatementReport = Nothing
    End Sub
    Private Sub frmStatementReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Επισκόπηση δήλωσης απόδοσης φόρου και πίνακα επιχειρήσεων"
        Me.MdiParent = fMain
        ' The localization is loaded before LoadData creates any report, so every report built
        ' afterwards uses it.
        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using
        ' Print and Save stay disabled until LoadReports succeeds.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        Call LoadedForms.Add(Me, "fStatementReport")
        Call LoadData()
    End Sub
    Private Sub LoadData()
        Dim prmIdStatement As New VistaDBParameter("@idStatement", VistaDBType.Int, 4, 1)
        Dim rowStatement As DataRow = Nothing
        Dim objPureAmount As Object = Nothing, objFPA As Object = Nothing, objTaxAmount As Object = Nothing

        ' Exc is cleared first so that a message left over from an earlier call is not reported as
        ' this call's error.
        Exc = ""
        Try
            ' The dataset is cleared before Fill, so Tables(0) is this procedure's result.
            ClearDataset()
            adGen.SelectCommand = cmdSP
            prmIdStatement.Value = mIdStatement
            cmdSP.Parameters.Add(prmIdStatement)
            cmdSP.CommandText = "usp_GetTaxStatement"
            ' Holds one row per Regular tax rate: the rate's label, the net amount, the rate as
            ' text with "%", and the tax amount.
            tblSumary = New DataTable("Sumary")
            tblSumary.Columns.Add(New DataColumn("Label", System.Type.GetType("System.String")))
            tblSumary.Columns.Add(New DataColumn("PureAmount", System.Type.GetType("System.Decimal")))
            tblSumary.Columns.Add(New DataColumn("TaxPercent", System.Type.GetType("System.String")))
            tblSumary.Columns.Add(New DataColumn("TaxAmount", System.Type.GetType("System.Decimal")))
            Conn.Open()
            cmdTXT.CommandText = "SELECT StatmentMonth FROM tblTaxStatements WHERE idStatement=" & mIdStatement
            ' The scalar result is implicitly converted to Integer.
            StatementMonth = cmdTXT.ExecuteScalar
            adGen.Fill(dsGen)
            ' The table is renamed so that Compute, the row loop and the report's data source can
            ' all refer to it as "Suppliers".
            dsGen.Tables(0).TableName = "Suppliers"
            ' TaxPurposes and TaxLabels are indexed with the same n, so they must be at least as
            ' long as TaxPercents.
            For n As Integer = 0 To TaxPercents.Length - 1
                If TaxPurposes(n) = TaxTypes.Regular Then
                    rowStatement = tblSumary.NewRow
                    objPureAmount = dsGen.Tables("Suppliers").Compute("SUM(Amount)", "TaxPercent=" & TaxPercents(n))
                    objFPA = dsGen.Tables("Suppliers").Compute("SUM(FPA)", "TaxPercent=" & TaxPercents(n))
                    objTaxAmount = dsGen.Tables("Suppliers").Compute("SUM(TaxAmount)", "TaxPercent=" & TaxPercents(n))
                    ' Compute returns DBNull when no row matches the rate filter, so a rate with
                    ' no suppliers still gets a summary row with zero amounts.
                    If objPureAmount Is DBNull.Value Then objPureAmount = 0
                    If objFPA Is DBNull.Value Then objFPA = 0
                    If objTaxAmount Is DBNull.Value Then objTaxAmount = 0
                    rowStatement.Item("Label") = TaxLabels(n)
                    ' The net amount is the gross minus VAT. For example, summed Amount 1240 and
                    ' summed FPA 240 give a PureAmount of 1000.
                    rowStatement.Item("PureAmount") = CDec(objPureAmount) - CDec(objFPA)
                    rowStatement.Item("TaxPercent") = TaxPercents(n).ToString & "%"
                    rowStatement.Item("TaxAmount") = CDec(objTaxAmount)
                    tblSumary.Rows.Add(rowStatement)
                End If
            Next
            For Each rowStatement In dsGen.Tables("Suppliers").Rows
                ' This fills the TaxLabel and PureAmount columns on every supplier row, so the
                ' procedure's result must already contain these columns.
                rowStatement.Item("TaxLabel") = GetTaxLabel(CDec(rowStatement.Item("TaxPercent")))
                rowStatement.Item("PureAmount") = rowStatement.Item("Amount") - rowStatement.Item("FPA")
            Next

            ' New report objects are created on each load, so the templates and data registered
            ' below start fresh.
            repStatement = New StiReport
            repSuppliers = New StiReport
            repStatement.RegData(tblSumary)
            repSuppliers.RegData(dsGen.Tables("Suppliers"))

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' The Finally block closes the connection and clears the shared cmdSP parameters even
            ' on failure, so @idStatement is not left behind for the next command.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            Call LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' The reports are loaded only when the data step raised no error.
            Call LoadReports()
        End If

    End Sub
    Private Sub LoadReports()
        Dim strAddress As String = "", strOrgAddress As String

        strOrgAddress = Organization.Title
        Exc = ""
        Try
            ' vbNewLine is replaced before a lone vbCr. In the reverse order, "A" & vbCrLf & "B"
            ' would become "A<br>" & vbLf & "B".
            strOrgAddress = strOrgAddress.Replace(vbNewLine, "<br>")
            strOrgAddress = strOrgAddress.Replace(vbCr, "<br>")

            repStatement.Load(ReportRes.clsReports.TaxStatement)
            repSuppliers.Load(ReportRes.clsReports.StatementItems)

            ' Each component is looked up by name and used as StiText. If a template lacks that
            ' name, setting Text throws, and the error is logged and shown below.
            Dim txt As StiText = repStatement.GetComponents("txtOrgTitle")
            txt.Text = strOrgAddress
            txt = repStatement.GetComponents("txtOrgAddress")
            txt.Text = Organization.Address
            txt = repStatement.GetComponents("txtOrgAFM")
            txt.Text = Organization.AFM
            txt = repStatement.GetComponents("txtOrgDOY")
            txt.Text = Organization.DOY
            txt = repStatement.GetComponents("txtPhoneFax")
            ' If phone and fax are equal, one combined caption is shown. If they differ, both are
            ' shown. If only one exists, only that one is shown. If both are empty, the text box
            ' is set to an empty string.
            If Organization.Phone.Length > 0 And Organization.Fax.Length > 0 Then
                If Organization.Fax = Organization.Phone Then
                    strAddress = "Τηλ/Fax: " & Organization.Phone
                Else
                    strAddress = "Τηλ.: " & Organization.Phone & "    Fax: " & Organization.Fax
                End If
            ElseIf Organization.Phone.Length > 0 And Organization.Fax.Length = 0 Then
                strAddress = "Τηλ.: " & Organization.Phone
            ElseIf Organization.Phone.Length = 0 And Organization.Fax.Length > 0 Then
                strAddress = "Fax: " & Organization.Fax
            End If
            txt.Text = strAddress
            txt = repStatement.GetComponents("txtEmail")
            If Organization.Email.Length > 0 Then txt.Text = "Email: " & Organization.Email Else txt.Text = ""
            txt = repStatement.GetComponents("txtDOY")
            txt.Text = "Προς τη Δ.Ο.Υ.: " & Organization.DOY
            txt = repStatement.GetComponents("txtYear")
            txt.Text = "Οικον. έτος: " & Organization.Budget.BudgetYear
            txt = repStatement.GetComponents("txtMonth")
            txt.Text = "Μήνας: " & MonthNames(StatementMonth) & " " & Organization.Budget.BudgetYear
            txt = repStatement.GetComponents("txtRepresentor")
            txt.Text = "Ονοματεπώνυμο: " & Organization.RepName & ", Όνομα πατρός: " & Organization.RepFName & "<br>Επάγγελμα: " &
                Organization.RepProfession & ", Α.Φ.Μ.: " & Organization.RepAFM
            ' Rendering handlers and viewers are attached to CompiledReport, which is used only
            ' after Compile.
            repStatement.Compile()
            repSuppliers.Compile()
            AddHandler repStatement.CompiledReport.Rendering, AddressOf OnRendering
            AddHandler repSuppliers.CompiledReport.Rendering, AddressOf OnRendering
            repStatement.CompiledReport.ViewerControl = vwStatement
            repSuppliers.CompiledReport.ViewerControl = vwSuppliers
            repStatement.CompiledReport.Show()
            repSuppliers.CompiledReport.Show()
            ' The buttons and ReportRendered are updated only if every step above succeeded.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            Call LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Tab index 0 maps to the statement report and 1 to the supplier list. Any other index saves
    ''' nothing.
    ''' </summary>
    Public Sub Save()
        Select Case tbReports.SelectedIndex
            Case 0
                SaveReportAs(repStatement, SaveFile, "")
            Case 1
                SaveReportAs(repSuppliers, SaveFile, "")
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same tab-to-report mapping as Save. A print failure is logged and shown rather than
    ''' thrown.
    ''' </summary>
    Public Sub Print()
        Exc = ""
        Try
            Select Case tbReports.SelectedIndex
                Case 0
                    repStatement.Print()
                Case 1
                    repSuppliers.Print()
            End Select
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            Call LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Sets a status caption on the report being rendered and calls DoEvents so the UI can repaint
    ''' while rendering runs.
    ''' </summary>
    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        DirectCast(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub
End Class
