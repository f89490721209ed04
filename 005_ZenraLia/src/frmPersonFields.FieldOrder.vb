' Keeps a list view of field labels and a unique-field combo box in step with the label text
' boxes, and lets the user reorder the list from a context menu. When a label changes outside
' population, the list item whose Tag holds that text box's name is renamed, removed when blank,
' or appended when new. The combo is then rebuilt from the list and its previous choice restored
' by Tag. Move Up and Move Down are enabled only for a single selected item that has a neighbour
' in that direction, and both report errors through the Exc field.
Imports System.ComponentModel
Partial Public Class frmPersonFields
    Inherits System.Windows.Forms.Form

    Public Enum IndexPurposes
        Members
        Friends
    End Enum


#Region "Fields Ordering"

    Private Sub UpdateFieldsOrder(ByVal sender As Object)

        Dim FieldDescriptionTextBox As TextBox = Nothing
        Dim MemberField As System.Windows.Forms.ListViewItem = Nothing
        Dim cboitem As cComboItem = Nothing
        Dim FieldExistsInListView As Boolean = False

        Dim DirectoryFieldName As String = Nothing

        Exc = ""
        Try
            FieldDescriptionTextBox = CType(sender, System.Windows.Forms.TextBox)
            'Δήλωση existing unique field
            DirectoryFieldName = CStr(CType(cboUniqueField.SelectedItem, cComboItem).Tag)
            cboUniqueField.Items.Clear()
            ' Always index 0 with a Nothing Tag, meaning no unique field, so duplicate records are
            ' allowed.
            cboitem = New cComboItem("Κανένα πεδίο - επιτρέπονται οι διπλοεγγραφές", 0)
            cboitem.Tag = Nothing
            cboUniqueField.Items.Add(cboitem)
            For Each MemberField In lstFieldsOrder.Items
                'Αν το πεδίο existing ο user άλλαξε το όνομα του , κάνε update το ListView
                If CStr(MemberField.Tag).Equals(FieldDescriptionTextBox.Name) Then
                    FieldExistsInListView = True
                    If Trim(FieldDescriptionTextBox.Text).Length > 0 Then
                        'Update ListView
                        MemberField.Text = Trim(FieldDescriptionTextBox.Text)
                    Else
                        lstFieldsOrder.Items.Remove(MemberField)
                    End If
                    ' Leaving straight after a match also ends the enumeration before a removed
                    ' item can invalidate it.
                    Exit For
                End If
            Next
            'Γέμισμα unique combo
            For Each MemberField In lstFieldsOrder.Items
                cboitem = New cComboItem(MemberField.Text, 0)
                cboitem.Tag = MemberField.Tag
                cboUniqueField.Items.Add(cboitem)
            Next
            If DirectoryFieldName Is Nothing Then
                cboUniqueField.SelectedIndex = 0
            Else
                For Each cboitem In cboUniqueField.Items 'Reselect unique field that was selected on first combo Index
                    If Not cboitem.Tag Is Nothing Then
                        If CType(cboitem.Tag, String).Equals(DirectoryFieldName) Then
                            cboUniqueField.SelectedItem = cboitem
                            Exit For
                        End If
                    End If
                Next
            End If
            ' If the previously chosen field's label was cleared, no Tag matches and the choice
            ' falls back to "no field".
            If cboUniqueField.SelectedIndex < 0 Then cboUniqueField.SelectedIndex = 0
            ' A new field is appended last in both the list and the combo, so their orders stay
            ' aligned.
            If Not FieldExistsInListView Then
                'New Field
                If Trim(FieldDescriptionTextBox.Text).Length > 0 Then
                    MemberField = lstFieldsOrder.Items.Add(Trim(FieldDescriptionTextBox.Text))
                    MemberField.Tag = FieldDescriptionTextBox.Name
                    cboitem = New cComboItem(Trim(FieldDescriptionTextBox.Text), 0)
                    cboitem.Tag = FieldDescriptionTextBox.Name
                    cboUniqueField.Items.Add(cboitem)
                End If
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub


    Private Sub MoveUp()

        Dim CurrentItem As ListViewItem = Nothing
        Dim PreviousItem As ListViewItem = Nothing
        Dim NewItem As ListViewItem = Nothing
        Exc = ""
        Try
            CurrentItem = lstFieldsOrder.SelectedItems(0)
            ' For example, with the item at index 2 selected, the item at 1 is removed, the
            ' selection shifts to 1 and the copy is inserted at 2. At index 0 this would throw,
            ' which is why the menu disables it.
            PreviousItem = lstFieldsOrder.Items(CurrentItem.Index - 1)
            ' The neighbour is copied and moved rather than the selected item, so the selected
            ' item object keeps its selection.
            NewItem = New ListViewItem(PreviousItem.Text)
            NewItem.Tag = PreviousItem.Tag
            lstFieldsOrder.Items.Remove(PreviousItem)
            lstFieldsOrder.Items.Insert(CurrentItem.Index + 1, NewItem)

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub MoveDown()

        Dim CurrentItem As ListViewItem = Nothing
        Dim NextItem As ListViewItem = Nothing
        Dim NewItem As ListViewItem = Nothing
        Exc = ""
        Try
            CurrentItem = lstFieldsOrder.SelectedItems(0)
            ' For example, with the item at index 1 selected, the item at 2 is removed and its
            ' copy is inserted at 1, leaving the selection at 2.
            NextItem = lstFieldsOrder.Items(CurrentItem.Index + 1)
            NewItem = New ListViewItem(NextItem.Text)
            NewItem.Tag = NextItem.Tag
            lstFieldsOrder.Items.Remove(NextItem)
            lstFieldsOrder.Items.Insert(CurrentItem.Index, NewItem)

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening

        If lstFieldsOrder.Items.Count > 1 Then
            If lstFieldsOrder.SelectedItems.Count = 1 Then
                ' For example, with 3 items and index 2 selected, Up is enabled and Down is not,
                ' because 2 < 2 is false.
                mnuMoveUp.Enabled = (lstFieldsOrder.SelectedItems(0).Index > 0)
                mnuMoveDown.Enabled = (lstFieldsOrder.SelectedItems(0).Index < (lstFieldsOrder.Items.Count - 1))
            Else
                mnuMoveUp.Enabled = False
                mnuMoveDown.Enabled = False
            End If
        Else
            mnuMoveDown.Enabled = False
            mnuMoveUp.Enabled = False

        End If


    End Sub

    Private Sub mnuMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMoveUp.Click
        MoveUp()
    End Sub

    Private Sub mnuMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMoveDown.Click
        MoveDown()
    End Sub
#End Region

    Private Sub FieldLabelChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Skips updates while the form fills the text boxes. The sender must be a TextBox because
        ' UpdateFieldsOrder casts it.
        If isPopulating Then Exit Sub
        UpdateFieldsOrder(sender)
    End Sub

End Class
