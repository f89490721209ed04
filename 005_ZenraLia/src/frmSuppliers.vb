Imports VistaDB.Provider

''' <summary>
''' List of suppliers and customers (συναλλασσόμενοι). Opened by a voucher form it is a picker: the
''' chosen row goes back through the opener's SetSupplier. New opens frmSupplier (frmMain), edit
''' opens it on the selected grid row.
''' </summary>
Public Class frmSuppliers
    Private mOpener As Form
    Private Suppliers As DataTable
    Private isPopulating As Boolean

    Public Property Opener() As Form
        Set(ByVal value As Form)
            mOpener = value
        End Set
        Get
            Return mOpener
        End Get
    End Property

    Public Sub New(ByVal Opener As Form)
        MyBase.New()
        mOpener = Opener
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmSuppliers_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmSuppliers_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        RemoveForm("fSuppliers")
        Deactivating()
        ' The menu opens a new list on every click, so it stays disabled while this one is open.
        fMain.mnuSuppliers.Enabled = True
        fMain.btnSuppliers.Enabled = True
        fSuppliers = Nothing
    End Sub

    Private Sub frmSuppliers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fSuppliers")
        fMain.mnuSuppliers.Enabled = False
        fMain.btnSuppliers.Enabled = False
        Me.Text = "Συναλλασσόμενοι (προμηθευτές - πελάτες)"
        grdSuppliers.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        GetCategories()
        GetSuppliers()
    End Sub

    ''' <summary>
    ''' Fills the category filter, keeping the chosen category when it still exists.
    ''' </summary>
    Private Sub GetCategories()
        Dim SelID As Integer = 0
        Exc = ""
        Try
            isPopulating = True
            If cboCategories.SelectedItem IsNot Nothing Then SelID = CType(cboCategories.SelectedItem, cComboItem).ID
            cboCategories.Items.Clear()
            cboCategories.Items.Add(New cComboItem("Όλες οι κατηγορίες", 0))
            ClearDataset()
            cmdTXT.CommandText = "SELECT ID,Title FROM LookupSupplierCategories ORDER BY Title"
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "categories")
            cboCategories.SelectedIndex = 0
            For Each row As DataRow In dsGen.Tables("categories").Rows
                cboCategories.Items.Add(New cComboItem(row))
                If CInt(row("ID")) = SelID Then cboCategories.SelectedIndex = cboCategories.Items.Count - 1
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            isPopulating = False
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Loads the list. A reload updates the rows in place and adds the new ones, so the grid row an
    ''' open frmSupplier is editing stays in the grid.
    ''' </summary>
    Private Sub GetSuppliers()
        Dim Found() As DataRow = Nothing
        Exc = ""
        Try
            ClearDataset()
            cmdSP.CommandText = "usp_GetSuppliers"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "suppliers")
            If Suppliers Is Nothing Then
                Suppliers = dsGen.Tables("suppliers").Copy()
                grdSuppliers.DataSource = Suppliers
                BuildGrid()
            Else
                For Each row As DataRow In dsGen.Tables("suppliers").Rows
                    Found = Suppliers.Select("idSupplier=" & row("idSupplier"))
                    If Found.Length = 0 Then
                        Suppliers.ImportRow(row)
                    Else
                        Found(0).ItemArray = row.ItemArray
                    End If
                Next
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            FilterSuppliers()
        End If
    End Sub

    Private Sub BuildGrid()
        grdSuppliers.Columns("idSupplier").Visible = False
        grdSuppliers.Columns("idCategory").Visible = False
        grdSuppliers.Columns("Used").Visible = False
        grdSuppliers.Columns("Category").HeaderText = "Επάγγελμα"
        grdSuppliers.Columns("Title").HeaderText = "Επωνυμία"
        grdSuppliers.Columns("Address").HeaderText = "Διεύθυνση"
        grdSuppliers.Columns("AFM").HeaderText = "Α.Φ.Μ."
        grdSuppliers.Columns("DOY").HeaderText = "Δ.Ο.Υ."
        grdSuppliers.Columns("isActive").HeaderText = "Ενεργός"
        grdSuppliers.Columns("Category").Width = 150
        grdSuppliers.Columns("Title").Width = 220
        grdSuppliers.Columns("Address").Width = 180
        grdSuppliers.Columns("AFM").Width = 80
        grdSuppliers.Columns("DOY").Width = 100
        grdSuppliers.Columns("isActive").Width = 60
    End Sub

    ''' <summary>
    ''' Shows the rows whose title contains the search text or whose Α.Φ.Μ. starts with it, in the
    ''' chosen category.
    ''' </summary>
    Private Sub FilterSuppliers()
        Dim Search As String = Trim(txtSearch.Text).Replace("'", "''").Replace("[", "").Replace("]", "").Replace("*", "").Replace("%", "")
        Dim Filter As String = "(Title LIKE '%" & Search & "%' OR AFM LIKE '" & Search & "%')"

        If Suppliers Is Nothing Then Exit Sub
        If cboCategories.SelectedIndex > 0 Then Filter &= " AND idCategory=" & CType(cboCategories.SelectedItem, cComboItem).ID
        Suppliers.DefaultView.RowFilter = Filter
        grdSuppliers.ClearSelection()
        lblHint.Text = "Συναλλασσόμενοι: " & grdSuppliers.Rows.Count
    End Sub

    ''' <summary>
    ''' Picker mode hands the selected row to the opener as a list item laid out as the openers read
    ''' it (category, title, Α.Φ.Μ., Δ.Ο.Υ., id in Tag) and closes; otherwise the row is edited.
    ''' </summary>
    Private Sub SelectSupplier()
        Dim Supplier As cSupplier = Nothing

        If grdSuppliers.SelectedRows.Count <> 1 Then Exit Sub
        If mOpener Is Nothing OrElse mOpener.IsDisposed Then
            EditSupplier()
            Exit Sub
        End If
        Supplier = New cSupplier(CType(grdSuppliers.SelectedRows(0).DataBoundItem, DataRowView).Row, cSupplier.Purposes.SupplierList)
        Supplier.SubItems.Add(Supplier.DOY)
        CObj(mOpener).SetSupplier(Supplier)
        Me.Close()
        mOpener.Activate()
    End Sub

    Private Sub EditSupplier()
        If grdSuppliers.SelectedRows.Count <> 1 Then Exit Sub
        If fSupplier Is Nothing Then
            fSupplier = New frmSupplier(FormStates.Edit, grdSuppliers.SelectedRows(0))
            fSupplier.StartPosition = FormStartPosition.CenterScreen
            fSupplier.MdiParent = fMain
            fSupplier.Show()
        Else
            fSupplier.GetSupplier(grdSuppliers.SelectedRows(0))
        End If
        fSupplier.Activate()
    End Sub

    ''' <summary>
    ''' Called by frmSupplier after a save: new categories and the saved supplier show up.
    ''' </summary>
    Public Sub RefreshCategories()
        GetCategories()
        GetSuppliers()
    End Sub

    ''' <summary>
    ''' Called after a voucher with this supplier is saved; a used supplier cannot be deleted.
    ''' </summary>
    Public Sub SetSupplierAsUsed(ByVal IdSupplier As Integer)
        If Suppliers Is Nothing Then Exit Sub
        For Each row As DataRow In Suppliers.Select("idSupplier=" & IdSupplier)
            row("Used") = CInt(row("Used")) + 1
        Next
        If grdSuppliers.SelectedRows.Count = 1 Then grdSuppliers_SelectionChanged(Nothing, Nothing)
    End Sub

    Public Sub Delete()
        Dim Row As DataRow = Nothing
        Dim paramID As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)

        If grdSuppliers.SelectedRows.Count <> 1 Then Exit Sub
        Row = CType(grdSuppliers.SelectedRows(0).DataBoundItem, DataRowView).Row
        If CInt(Row("Used")) > 0 Then
            MsgBox("Δεν είναι δυνατή η διαγραφή του επιλεγμένου συναλλασσόμενου επειδή υπάρχουν παραστατικά που τον αφορούν.", MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If
        If MsgBox("Πρόκειται να διαγραφεί οριστικά ο συναλλασσόμενος" & vbCrLf & Row("Title") & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Exc = ""
        Try
            paramID.Value = Row("idSupplier")
            cmdTXT.CommandText = "DELETE FROM LookupSuppliers WHERE idSupplier=@idSupplier"
            cmdTXT.Parameters.Add(paramID)
            Conn.Open()
            cmdTXT.ExecuteNonQuery()
            Suppliers.Rows.Remove(Row)
            lblHint.Text = "Συναλλασσόμενοι: " & grdSuppliers.Rows.Count
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf fSupplier IsNot Nothing Then
            ' An open editor may show the deleted supplier, so it is switched to a new entry.
            fSupplier.CreateNew()
        End If
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        FilterSuppliers()
    End Sub

    Private Sub cboCategories_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
        If Not isPopulating Then FilterSuppliers()
    End Sub

    Private Sub grdSuppliers_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdSuppliers.DataBindingComplete
        grdSuppliers.ClearSelection()
    End Sub

    Private Sub grdSuppliers_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSuppliers.SelectionChanged
        If grdSuppliers.SelectedRows.Count = 1 Then
            fMain.btnDelete.Enabled = CInt(grdSuppliers.SelectedRows(0).Cells("Used").Value) = 0 And (LoggedUser.IsAdmin Or LoggedUser.EditData)
        Else
            fMain.btnDelete.Enabled = False
        End If
    End Sub

    Private Sub grdSuppliers_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSuppliers.CellDoubleClick
        If e.RowIndex >= 0 Then SelectSupplier()
    End Sub

    Private Sub grdSuppliers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSuppliers.KeyDown
        ' Enter is consumed so the grid does not move to the next row before the choice is read.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SelectSupplier()
        End If
    End Sub

    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        mnuSelect.Visible = mOpener IsNot Nothing
        mnuSelect.Enabled = grdSuppliers.SelectedRows.Count = 1
        mnuEdit.Enabled = grdSuppliers.SelectedRows.Count = 1
        mnuDelete.Enabled = fMain.btnDelete.Enabled
    End Sub

    Private Sub mnuSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelect.Click
        SelectSupplier()
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        EditSupplier()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub
End Class
