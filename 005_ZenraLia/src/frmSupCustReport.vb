' Builds two Stimulsoft summary reports for the current budget, one for suppliers and one for
' customers, and shows them in two viewer tabs of an MDI child form. Load disables the menu entry
' and toolbar buttons, then LoadData runs the stored procedure into the shared dataset dsGen,
' collapses supplier rows to one per supplier, applies the amounts of locked bills and numbers the
' rows. LoadReports then binds dsGen to both report templates, compiles and shows them, and only
' then enables Print and Save. The tab index chooses which report Save and Print act on, and
' closing the form re-enables the menu entry.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dialogs
Imports Stimulsoft.Report.Components
Imports System.Data.SqlClient
Public Class frmSupCustReport
    ''' <summary>
    ''' Suppliers are shown in vwOutcomes and tab 0, customers in vwIncomes and tab 1; Save and
    ''' Print rely on this mapping.
    ''' </summary>
    Dim repSuppliers As New StiReport, repCustomers As New StiReport
    ''' <summary>
    ''' Cleared at the start of LoadData and set again only after both reports have been shown
    ''' without error.
    ''' </summary>
    Public ReportRendered As Boolean = False

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        AddHandler vwIncomes.ClickSaveButton, AddressOf ViwerHandler
        AddHandler vwIncomes.ClickPrintButton, AddressOf ViwerHandler
        AddHandler vwOutcomes.ClickSaveButton, AddressOf ViwerHandler
        AddHandler vwOutcomes.ClickPrintButton, AddressOf ViwerHandler
    End Sub

    Private Sub frmSupCustReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Records this form as the active one before ButtonStates, so the shared toolbar acts on
        ' it.
        ActivatedForm = Me

        ButtonStates()
    End Sub

    Private Sub frmSupCustReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes the menu disabling done in Load, so the summary can be opened again once this
        ' instance is gone.
        fMain.mnuSumCustSup.Enabled = True
        RemoveForm("fSupCustReport")
        Deactivating()
        fSupCustReport = Nothing
    End Sub

    Private Sub frmSupCustReport_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' The toolbar buttons are enabled only after LoadReports succeeds, so the shortcuts do
        ' nothing until both reports exist.
        If e.Control AndAlso e.KeyCode = Keys.P Then
            If fMain.btnPrint.Enabled Then Print()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Save()
        End If
    End Sub
    Private Sub frmSupCustReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Κατάσταση προμηθευτών - πελατών"
        Me.MdiParent = fMain
        ' The Greek localization comes from an embedded resource and is loaded before any report
        ' is built.
        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using
        ' The menu entry stays disabled while the form is open, which keeps it to a single
        ' instance.
        fMain.mnuSumCustSup.Enabled = False
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fSupCustReport", Nothing, Nothing)

        LoadData()
    End Sub
    Private Sub LoadData()
        ' Int parameter of size 4; its value is replaced with the current budget id before the
        ' call.
        Dim param As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim rowGen As DataRow = Nothing, rowsFound() As DataRow = Nothing, rowBill As DataRow = Nothing
        Dim col As DataColumn = Nothing, tblSupplier As DataTable = Nothing, ID As Integer = 0

        Exc = ""
        Try
            ReportRendered = False

            param.Value = Organization.Budget.IdBudget
            ' The parameter goes onto the shared cmdSP, and the Finally block clears it so the
            ' next caller does not inherit it.
            cmdSP.Parameters.Add(param)
            cmdSP.CommandText = "usp_GetSupCustSumaries"
            adGen.SelectCommand = cmdSP

            ClearDataset()
            Conn.Open()
            adGen.Fill(dsGen)

            ' The renaming assumes the procedure returns four result sets in this order:
            ' suppliers, customers, part bills, locked bills.
            dsGen.Tables(0).TableName = "Suppliers"
            dsGen.Tables(1).TableName = "Customers"
            dsGen.Tables(2).TableName = "PartBills"
            dsGen.Tables(3).TableName = "LockedBills"

            'Υπολογισμός ανά προμηθευτή του ποσού του παραστατικού και 
            'του αριθμού τω διαφορετικών  παραστατικών
            For Each rowBill In dsGen.Tables("PartBills").Rows
                ' A supplier row takes the part bill's amount and counts as one invoice only when
                ' exactly one row matches both idBill and idSupplier.
                rowsFound = dsGen.Tables("Suppliers").Select("idBill=" & rowBill("idBill") & " AND idSupplier=" & rowBill("idSupplier"))
                If rowsFound.Length = 1 Then
                    rowsFound(0)("Sumary") = rowBill("Sumary")
                    rowsFound(0)("Invoices") = 1
                End If
            Next

            'προσθήκη στον πίνακα με τις περιλήψεις των παραστατικών του πεδίου ID
            'ωστε να έχουμε μοναδικότητα στο κλειδί του πίνακα με τα παραστατικά.
            col = New DataColumn("ID")
            col.DataType = Type.GetType("System.Int32")
            dsGen.Tables(0).Columns.Add(col)

            'Υπολογισμός των διαφορετικών προμηθευτών και συγκέντρωση στον πίνακα Suppliers
            tblSupplier = dsGen.Tables(0).Clone
            For Each rowGen In dsGen.Tables("Suppliers").Rows
                ' Keeps the first row seen for each idSupplier, then sets its Sumary to the total
                ' over all of that supplier's rows. For example, rows of 100 and 50 for supplier 7
                ' become a single row of 150. The kept row also keeps the first bill's idBill.
                rowsFound = tblSupplier.Select("idSupplier=" & rowGen("idSupplier"))
                If rowsFound.Length = 0 Then
                    rowBill = tblSupplier.NewRow
                    For Each col In dsGen.Tables("Suppliers").Columns
                        rowBill(col.ColumnName) = rowGen(col.ColumnName)
                    Next
                    rowBill("Sumary") = dsGen.Tables("Suppliers").Compute("SUM(Sumary)", "idSupplier=" & rowGen("idSupplier"))
                    tblSupplier.Rows.Add(rowBill)
                End If
            Next
            ' Swaps the collapsed table in under the old name, so later lookups by "Suppliers" see
            ' one row per supplier.
            dsGen.Tables.Remove("Suppliers")
            dsGen.Tables.Add(tblSupplier)
            tblSupplier.TableName = "Suppliers"

            'υπολογισμός ποσού για τα παραστατικά που έχουν οριστικοποιηθεί
            For Each rowGen In tblSupplier.Rows
                ' For a locked bill, the net amount replaces the summed value. For example, Amount
                ' 124 and FPA 24 give a Sumary of 100 and one invoice.
                rowsFound = dsGen.Tables("LockedBills").Select("idBill=" & rowGen("idBill") & " AND idSupplier=" & rowGen("idSupplier"))
                If rowsFound.Length = 1 Then
                    rowGen("Sumary") = rowsFound(0)("Amount") - rowsFound(0)("FPA")
                    rowGen("Invoices") = 1
                End If
            Next

            For Each rowGen In dsGen.Tables("LockedBills").Rows
                rowsFound = tblSupplier.Select("idBill=" & rowGen("idBill") & " AND idSupplier=" & rowGen("idSupplier"))
                ' A locked bill with no matching supplier row is added as a new row that carries
                ' only the amount, invoice count, AFM, title and address.
                If rowsFound.Length = 0 Then
                    rowBill = tblSupplier.NewRow
                    rowBill("Sumary") = rowGen("Amount") - rowGen("FPA")
                    rowBill("Invoices") = 1
                    rowBill("AFM") = rowGen("AFM")
                    rowBill("Title") = rowGen("Title")
                    rowBill("Address") = rowGen("Address")
                    tblSupplier.Rows.Add(rowBill)
                End If
            Next

            'αρίθμηση στον πίνακα των προμηθευτών για να επαναταξινομηθούν από αυτήν με βάση το κόστος
            col = New DataColumn("ID")
            col.DataType = Type.GetType("System.Int32")
            dsGen.Tables(1).Columns.Add(col)

            ID = 0
            ' IDs run 1, 2, 3 in the current row order of each table and are used to order the
            ' report rows.
            For Each rowGen In dsGen.Tables("Suppliers").Rows
                ID = ID + 1
                rowGen("ID") = ID
            Next

            'αρίθμηση στον πίνακα με τους πωλητές
            ID = 0
            For Each rowGen In dsGen.Tables("Customers").Rows
                ID = ID + 1
                rowGen("ID") = ID
            Next

        Catch Ex As Exception
            Exc = Ex.Message
        Finally
            ' The connection is closed whether the fill succeeds or throws.
            Conn.Close()
            cmdSP.Parameters.Clear()

        End Try
        ' After a data error, the error is logged and shown, and no report is built.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
        Try
            LoadReports()
            ' LoadReports logs and shows its own errors, so Exc is cleared afterwards and the
            ' check below reacts only to an exception that escapes it.
            Exc = ""
        Catch Ex As Exception
            Exc = Ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub
    Private Sub LoadReports()
        Exc = ""
        Try
            ' Each report loads its template and is given the whole dsGen, so the templates find
            ' their tables by the names set in LoadData.
            repCustomers.Load(ReportRes.clsReports.SumCustomers)
            repCustomers.RegData(dsGen)
            repSuppliers.Load(ReportRes.clsReports.SumSuppliers)
            repSuppliers.RegData(dsGen)

            SetOrganizationHeader(repCustomers)
            SetOrganizationHeader(repSuppliers)

            ' The footer joins the budget year and the organization title with a <br> line break.
            With CType(repCustomers.GetComponents("txtFooter"), StiText)
                .Text = "ΣΥΓΚΕΝΤΡΩΤΙΚΗ ΚΑΤΑΣΤΑΣΗ ΠΕΛΑΤΩΝ ΟΙΚΟΝΟΜΙΚΟΥ ΕΤΟΥΣ " & Organization.Budget.BudgetYear & "<br>" & Organization.Title
            End With
            With CType(repSuppliers.GetComponents("txtFooter"), StiText)
                .Text = "ΣΥΓΚΕΝΤΡΩΤΙΚΗ ΚΑΤΑΣΤΑΣΗ ΠΡΟΜΗΘΕΥΤΩΝ ΕΤΟΥΣ " & Organization.Budget.BudgetYear & "<br>" & Organization.Title
            End With

            repCustomers.Compile()
            repSuppliers.Compile()
            ' The Rendering handlers and viewers are attached to CompiledReport, which is used
            ' only after Compile.
            AddHandler repCustomers.CompiledReport.Rendering, AddressOf OnRendering
            AddHandler repSuppliers.CompiledReport.Rendering, AddressOf OnRendering
            repCustomers.CompiledReport.ViewerControl = vwIncomes
            repSuppliers.CompiledReport.ViewerControl = vwOutcomes

            repCustomers.CompiledReport.Show()
            repSuppliers.CompiledReport.Show()

            ' These buttons and the Ctrl+P and Ctrl+S shortcuts become usable only when both
            ' reports have been shown.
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
    Public Sub Save()
        ' Any tab index other than 0 or 1 saves nothing.
        Select Case tbReports.SelectedIndex
            Case 0
                SaveReportAs(repSuppliers, SaveFile, "")
            Case 1
                SaveReportAs(repCustomers, SaveFile, "")
        End Select
    End Sub
    Public Sub Print()
        Exc = ""
        Try
            Select Case tbReports.SelectedIndex
                Case 0
                    repSuppliers.Print()
                Case 1
                    repCustomers.Print()
            End Select

        Catch Ex As Exception
            Exc = Ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        ' Sets a status text and pumps the message loop so the UI keeps repainting while a report
        ' renders.
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub
    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
End Class
