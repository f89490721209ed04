''' <summary>
''' A user control that keeps a single-column list of entries, each holding a numeric ID in its Tag,
''' plus a combo box of candidate entries to add. SetComboData fills the combo and SetListviewData
''' replaces the list; both expect tables with Label and ID columns. Typing non-blank text in the
''' combo enables the add button, which adds the chosen entry, or the free text with ID 0, and skips
''' titles already listed. Selected entries are removed with the Delete key or the context menu, and
''' the column width follows the control's width.
''' </summary>
Public Class uBookMeta

    Private mColumn As System.Windows.Forms.ColumnHeader

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
        lstMeta.View = View.Details
        lstMeta.FullRowSelect = True
        lstMeta.HideSelection = False
        lstMeta.GridLines = True
        lstMeta.MultiSelect = True

        ' The only column is kept in mColumn so that Title and the resize handler can reach it.
        mColumn = lstMeta.Columns.Add("", 150, HorizontalAlignment.Left)

        mColumn.Width = Me.Width - 24 * DPIFactor
        ' The button stays off until the combo holds non-blank text, as cboItems_TextChanged
        ' decides.
        btnAdd.Enabled = False

    End Sub

    Public Sub SetComboData(ByVal Data As DataTable)
        Dim dr As DataRow = Nothing
        cboItems.Items.Clear()
        ' A blank entry with ID 0 comes first, so index 0 always exists once this has run, which
        ' ClearListItems relies on.
        cboItems.Items.Add(New cComboItem("", 0))
        For Each dr In Data.Rows
            ' CStr and CInt throw if a Label or ID value is DBNull.
            cboItems.Items.Add(New cComboItem(CStr(dr.Item("Label")), CInt(dr.Item("ID"))))
        Next
        cboItems.SelectedIndex = 0
    End Sub

    Public Sub SetListviewData(ByVal Data As DataTable)
        Dim dr As DataRow = Nothing
        Dim lstItem As ListViewItem = Nothing
        ' The old entries are replaced, and unlike Add there is no duplicate check here.
        lstMeta.Items.Clear()


        For Each dr In Data.Rows
            With dr
                lstItem = Me.lstMeta.Items.Add(dr.Item("Label"))
                lstItem.Tag = dr.Item("ID")
            End With
        Next
    End Sub

    Public Sub ClearListItems()
        lstMeta.Items.Clear()
        ' Setting index 0 throws if SetComboData has never filled the combo.
        cboItems.SelectedIndex = 0
    End Sub

    <System.ComponentModel.Description("Title of the control")> _
    Public Property Title() As String
        Get
            If mColumn Is Nothing Then
                Return ""
            Else
                Return mColumn.Text
            End If
        End Get
        Set(ByVal value As String)
            If Not mColumn Is Nothing Then
                mColumn.Text = value
            End If
        End Set
    End Property

    Public Sub Add(ByVal ItemTitle As String, ByVal ItemID As Integer)
        Dim li As ListViewItem = Nothing
        For Each li In Me.lstMeta.Items
            ' The duplicate check compares exact, case-sensitive text and ignores the ID.
            If li.Text.Equals(ItemTitle) Then
                Exit Sub
            End If
        Next
        li = Me.lstMeta.Items.Add(ItemTitle)
        li.Tag = ItemID

    End Sub

    Public Sub RemoveListItems()
        Dim i As Integer = 0
        Dim sc As System.Windows.Forms.ListView.SelectedListViewItemCollection = Me.lstMeta.SelectedItems()
        ' The loop walks backwards because each removal also drops the item from the live
        ' SelectedItems collection, so walking forwards would skip entries.
        For i = sc.Count - 1 To 0 Step -1

            Me.lstMeta.Items.Remove(sc.Item(i))

        Next

    End Sub

    Public ReadOnly Property Items() As System.Windows.Forms.ListView.ListViewItemCollection
        Get
            Return Me.lstMeta.Items
        End Get
    End Property

    Private Sub uBookMeta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not mColumn Is Nothing Then
            mColumn.Width = Math.Floor(Me.Width - 24 * DPIFactor)
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim ci As cComboItem = Nothing
        ' Text typed that matches no list entry leaves SelectedItem empty (on Mono the previous
        ' entry stays selected), so it is added with ID 0.
        If Me.cboItems.SelectedItem Is Nothing OrElse CType(Me.cboItems.SelectedItem, cComboItem).Text <> Me.cboItems.Text Then

            Me.Add(Me.cboItems.Text, 0)

        Else
            ci = Me.cboItems.SelectedItem
            Me.Add(ci.Text, ci.ID)
        End If
    End Sub

    Private Sub lstMeta_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstMeta.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.RemoveListItems()
        End If
    End Sub

    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Delete is offered only while something is selected.
        Me.mnuDelete.Enabled = Me.lstMeta.SelectedItems.Count > 0

    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Me.RemoveListItems()

    End Sub

    Private Sub cboItems_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboItems.TextChanged
        ' Trim keeps the button off for text made only of spaces.
        Me.btnAdd.Enabled = Trim(Me.cboItems.Text).Length > 0
    End Sub
End Class
