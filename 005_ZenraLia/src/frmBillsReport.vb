' Shows a printable Stimulsoft preview of a bills table inside the main MDI window, with rows
' ordered the same way as the grid they came from. The constructor stores the table and sort
' settings, and the Load handler calls LoadData. LoadData copies the rows in sorted order into an
' empty copy of the table and builds a fresh report from it. It then shows the report in the
' viewer VW1 and turns on the main form's Print and Save buttons. Print, Save and the Ctrl+P and
' Ctrl+S shortcuts all act on the last report built.
Imports System.Diagnostics
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Blocks
Imports Stimulsoft.Report.Dialogs
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Report.Print
Imports Stimulsoft.Report.Viewer
Imports Stimulsoft.Base
Imports Stimulsoft.Base.Drawing
Imports System.Reflection
Imports ReportRes

Public Class frmBillsReport

    ''' <summary>
    ''' LoadData replaces this object on every call, so Print and Save always use the most recently
    ''' built report.
    ''' </summary>
    Private Report As New StiReport
    Private mBillsTable As DataTable
    Private mSortedColumn As DataGridViewColumn
    Private mOrderDir As SortOrder
    ''' <summary>
    ''' This is false from the start of each load until the report has been shown, and it stays
    ''' false if any step throws.
    ''' </summary>
    Public ReportRendered As Boolean


    Public Sub New(ByVal BillsTable As DataTable, ByVal SortedColumn As DataGridViewColumn, ByVal OrderDir As SortOrder)
        mBillsTable = BillsTable
        mSortedColumn = SortedColumn
        mOrderDir = OrderDir
        InitializeComponent()
        AddHandler VW1.ClickSaveButton, AddressOf Me.ViwerHandler
        AddHandler VW1.ClickPrintButton, AddressOf Me.ViwerHandler
    End Sub


    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


    Private Sub frmBillsReport_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Registers this form as the active one, so the shared button-state logic reflects this
        ' form.
        ActivatedForm = Me
        ButtonStates()
    End Sub


    Private Sub frmBillsReport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Uses the same key that Load registered, and then clears the shared reference so a new
        ' instance can be created later.
        RemoveForm("fBillsReport")
        Deactivating()
        fBillsReport = Nothing
    End Sub

    Private Sub frmBillsReport_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' The shortcuts respect the main form's button states, so they do nothing until LoadData
        ' has enabled those buttons.
        If e.Control AndAlso e.KeyCode = Keys.P Then
            If fMain.btnPrint.Enabled Then Print()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Save()
        End If
    End Sub

    Private Sub frmBillsReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReportRendered = False
        Me.KeyPreview = True
        Me.MdiParent = fMain
        Using rs As IO.Stream = Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using
        ' These stay disabled until LoadData finishes without error.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fBillsReport")
        Me.Text = "Επισκόπηση πρόχειρου παραστατικών"
        LoadData()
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
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub


    Public Sub Save()

        SaveReportAs(Report, SaveFile, "")

    End Sub

    ''' <summary>
    ''' When a table is passed, it replaces the stored table and both sort settings, even if
    ''' SortedColumn is Nothing. A call with no arguments rebuilds the report from the stored
    ''' values.
    ''' </summary>
    Public Sub LoadData(Optional ByVal BillsTable As DataTable = Nothing, Optional ByVal SortedColumn As DataGridViewColumn = Nothing, Optional ByVal OrderDir As SortOrder = Windows.Forms.SortOrder.None)

        Dim DV As DataView = Nothing
        Dim dtTemp As DataTable = Nothing
        Dim Row As DataRow = Nothing

        Exc = ""

        Try
            ReportRendered = False
            Me.Focus()

            If BillsTable IsNot Nothing Then
                mBillsTable = BillsTable
                mSortedColumn = SortedColumn
                mOrderDir = OrderDir
            End If
            
            ' Clone copies only the schema, so dtTemp starts empty and receives the rows in the
            ' view's order.
            dtTemp = mBillsTable.Clone
            DV = New DataView(mBillsTable)

            ' For example, a grid column named Amount with Descending gives "Amount DESC", and
            ' None falls back to ascending. The column's Name must match a table column, or
            ' setting Sort throws and the error is reported below.
            If mSortedColumn Is Nothing Then
                DV.Sort = "idBill ASC"
            Else
                Select Case mOrderDir
                    Case Windows.Forms.SortOrder.Ascending : DV.Sort = mSortedColumn.Name & " ASC"
                    Case Windows.Forms.SortOrder.Descending : DV.Sort = mSortedColumn.Name & " DESC"
                    Case Windows.Forms.SortOrder.None : DV.Sort = mSortedColumn.Name & " ASC"
                End Select
            End If

            For Each DRV As DataRowView In DV
                Row = dtTemp.NewRow

                ' Only these seven columns are copied, and any other columns in the copy stay
                ' empty.
                Row("idBill") = DRV("idBill")
                Row("DateBill") = DRV("DateBill")
                Row("Receipt") = DRV("Receipt")
                Row("InvoiceType") = DRV("InvoiceType")
                Row("Amount") = DRV("Amount")
                Row("Supplier") = DRV("Supplier")
                Row("isPaid") = DRV("isPaid")
                dtTemp.Rows.Add(Row)
            Next

            ' The data is registered and the layout loaded before the header texts are set and the
            ' report is compiled. The handler goes on the compiled report because that instance
            ' does the rendering.
            Report = New StiReport()
            Report.RegData(dtTemp)
            Report.Load(clsReports.Bills)

            FillOrgDetails()
            Report.Compile()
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
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub


    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)

        ' DoEvents lets the viewer repaint the status text while rendering is still running.
        DirectCast(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()

    End Sub


    Private Sub FillOrgDetails()

        Dim Stx As StiText

        SetOrganizationHeader(Report)
        ' The layout must contain text components named txtHeader and txtFooter.
        Stx = DirectCast(Report.GetComponents()("txtHeader"), StiText)
        Stx.Text = "ΠΡΟΧΕΙΡΟ ΠΑΡΑΣΤΑΤΙΚΩΝ"
        Stx = DirectCast(Report.GetComponents()("txtFooter"), StiText)
        Stx.Text = "ΠΡΟΧΕΙΡΟ ΠΑΡΑΣΤΑΤΙΚΩΝ" & "<br>" & Organization.Title

    End Sub

End Class
