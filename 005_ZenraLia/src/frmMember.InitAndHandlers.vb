' Sets up and drives a form for editing either a member or a friend, chosen by mIndexPurpose. Init
' lays out two list views, then reads field definitions and the price list from the database. It
' fills lstIncomes from the price list and places, wires and registers the tagged extra controls
' on tbSup for each field row. It also builds the shared collections RequiredFields,
' ValidateFieldsAs, CustomTextFields and UniqueField. IsPolulating stays True while Init fills the
' list, so lstIncomes_ItemCheck only flags IncomesChanged for user checks; the remaining handlers
' toggle the deactivation group, reuse photo windows and gate the context-menu actions.
Imports System
Imports System.Collections
Imports System.Windows.Forms
Imports VistaDB
Imports VistaDB.Provider
Imports ZenraLia.myMod
Imports System.ComponentModel

Partial Public Class frmMember
    Inherits System.Windows.Forms.Form

    Public Enum IndexPurposes
        Members = 0
        Friends = 1
    End Enum
    ''' <summary>
    ''' Loads the form in one pass with the connection opened once and closed in Finally. Any
    ''' exception stops the rest of the layout, and its message is kept in Exc. The error is logged
    ''' and shown only after the connection is closed and cmdSP has no parameters left.
    ''' </summary>
    Private Sub Init()
        Dim cControl As Control
        Dim ikCaption As String
        Dim oCaption As Label
        Dim tvPos As Integer
        Dim row As DataRow = Nothing
        Dim scbSUP As ComboBox = Nothing
        Dim rowLKP As DataRow = Nothing
        Dim li As clsPriceItem = Nothing

        Dim amParam As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim fmParam As New VistaDBParameter("@forMems", VistaDBType.Bit, 1, 1)
        oCaption = Nothing ' Caption with the maximum length(in logical units)
        Exc = ""
        Try
            ' Set before any list item is added, so the ItemCheck events raised while items are
            ' added and unchecked do not mark the incomes as changed.
            IsPolulating = True
            IncomesChanged = False

            'initialize price list view control
            lstIncomes.View = View.Details
            lstIncomes.FullRowSelect = True
            lstIncomes.CheckBoxes = True
            lstIncomes.GridLines = True
            lstIncomes.HideSelection = False
            lstIncomes.MultiSelect = False

            'initialize documents list view control
            lstDocuments.View = View.Details
            lstDocuments.FullRowSelect = True
            lstDocuments.GridLines = True
            lstDocuments.HideSelection = False
            lstDocuments.MultiSelect = True

            'add series to list view that contains price list series
            lstIncomes.Columns.Add("Είδος εισφοράς", 270, HorizontalAlignment.Left)
            ' The six columns follow the order in which the price loop below fills each item:
            ' title, amount, period, start date, end date, budget code.
            lstIncomes.Columns.Add("Ποσό", 70, HorizontalAlignment.Left)
            lstIncomes.Columns.Add("Περίοδος καταβολής", 120, HorizontalAlignment.Left)
            lstIncomes.Columns.Add("Ημερ. έναρξης", 90, HorizontalAlignment.Left)
            lstIncomes.Columns.Add("Ημερ. λήξης", 80, HorizontalAlignment.Left)
            lstIncomes.Columns.Add("Κεφ. προϋπολογισμού", 230, HorizontalAlignment.Left)

            lstDocuments.Columns.Add("Περιγραφή", 570, HorizontalAlignment.Left)
            lstDocuments.Columns.Add("Τελευταία ενημέρωση", 150, HorizontalAlignment.Left)

            CCUtil = New CreditCardUtility
            UniqueField = ""
            VisibleControls = 0
            ' Each dynamic control later takes the next index after txtEmail, so the extra fields
            ' follow the e-mail box in tab order, in idOrder sequence.
            LastTabIndex = txtEmail.TabIndex
            RequiredFields = New Generic.List(Of Control)
            ValidateFieldsAs = New Hashtable
            CustomTextFields = New Hashtable
            LabelsVisible = New Hashtable
            AddedControls = New Hashtable
            grpDeactivateReason.Visible = False
            'manage dynamic fields positions
            Me.Height = DefaultFormHeight * DPIFactor

            'add a blank  item as default in income bearer
            INT001.Items.Add(New cComboItem("", 0))
            ' Each INT combo starts with a blank item valued 0, so lookup rows are added after it
            ' and SelectedIndex = 0 later selects the blank entry.
            INT002.Items.Add(New cComboItem("", 0))
            INT003.Items.Add(New cComboItem("", 0))
            ' Scans only the form's direct children: any control whose Tag starts with TXT, INT,
            ' DAT or BOL (IndexOf = 0 means a prefix match) is moved to the base row of the extra
            ' fields.
            For Each cControl In Controls
                If Not cControl.Tag Is Nothing AndAlso (CStr(cControl.Tag).IndexOf("TXT") = 0 Or CStr(cControl.Tag).IndexOf("INT") = 0 Or CStr(cControl.Tag).IndexOf("DAT") = 0 Or CStr(cControl.Tag).IndexOf("BOL") = 0) Then
                    'all new inserted fields are placed at and above custom text box
                    cControl.Top = RestFieldsTop * DPIFactor
                End If
            Next

            ClearDataset()
            ' @forMems and @idBudget feed usp_GetPriceList; their values are set below before the
            ' adapter fills.
            cmdSP.Parameters.Add(fmParam)
            cmdSP.Parameters.Add(amParam)
            cmdSP.CommandText = "usp_GetPriceList"
            amParam.Value = Organization.Budget.IdBudget

            Conn.Open()
            ' Both branches run the same two fills and differ only in the fields table and
            ' @forMems. Ordering by idOrder fixes the vertical order and tab order of the extra
            ' fields.
            If mIndexPurpose = IndexPurposes.Members Then
                fmParam.Value = 1
                adGen.SelectCommand = cmdTXT
                cmdTXT.CommandText = "SELECT FieldName,Label,SourceTable,IDField,ValuesField,FieldLength,isRequired,isUnique,ValidateAs FROM MemberFields ORDER BY idOrder"
                adGen.Fill(dsGen, "fields")
                adGen.SelectCommand = cmdSP
                adGen.Fill(dsGen, "pricelist")
            Else
                fmParam.Value = 0
                adGen.SelectCommand = cmdTXT
                cmdTXT.CommandText = "SELECT FieldName,Label,SourceTable,IDField,ValuesField,FieldLength,isRequired,isUnique,ValidateAs FROM FriendFields ORDER BY idOrder"
                adGen.Fill(dsGen, "fields")
                adGen.SelectCommand = cmdSP
                adGen.Fill(dsGen, "pricelist")
            End If

            tblMemberFields = dsGen.Tables("fields")
            tblPriceList = dsGen.Tables("pricelist")

            ' Each price row becomes one checkable item. Unpredictable prices show "- -" and a
            ' fixed label instead of an amount and period. Otherwise the amount is formatted as
            ' currency, and Period 0 reads as once, 1 as every month, and any other n as every n
            ' months, e.g. Period 3 gives "ΚΑΘΕ 3 ΜΗΝΕΣ".
            For Each row In tblPriceList.Rows
                li = New clsPriceItem
                li.Text = row("PriceTitle")
                li.IsUnpredict = row("isUnpredict")
                If CBool(row("isUnpredict")) Then

                    li.SubItems.Add("- -")
                    li.SubItems.Add("ΜΗ ΠΡΟΒΛΕΨΙΜΗ")

                Else

                    li.SubItems.Add(CDec(row("Amount")).ToString("C"))
                    If row("Period") = 0 Then
                        li.SubItems.Add("ΑΠΑΞ")
                    ElseIf row("Period") = 1 Then
                        li.SubItems.Add("ΚΑΘΕ ΜΗΝΑ")
                    Else
                        li.SubItems.Add("ΚΑΘΕ " & row("Period") & " ΜΗΝΕΣ")
                    End If

                End If

                ' A null date still adds an empty sub-item so the later columns stay aligned. In
                ' that case the item's DateStart and OriginalDateStart are left unset.
                If Not row("DateStart") Is DBNull.Value Then
                    li.SubItems.Add(CDate(row("DateStart")).ToString(FormatDateSimple))
                    li.DateStart = CDate(row("DateStart")).ToString(FormatDateSimple)
                    li.OriginalDateStart = CDate(row("DateStart")).ToString(FormatDateSimple)
                Else
                    li.SubItems.Add("")
                End If

                If Not row("DateEnd") Is DBNull.Value Then
                    li.SubItems.Add(CDate(row("DateEnd")).ToString(FormatDateSimple))
                    li.DateEnd = CDate(row("DateEnd")).ToString(FormatDateSimple)
                    li.OriginalDateEnd = CDate(row("DateEnd")).ToString(FormatDateSimple)
                Else
                    li.SubItems.Add("")
                End If

                li.SubItems.Add(row("BudgetCode") & ": " & row("CodeTitle"))
                ' The price id is kept in Tag. Every item starts unchecked.
                li.Tag = row("idPrice")
                li.Checked = False
                lstIncomes.Items.Add(li)
            Next

            ' With no field rows the extra-fields tab is removed, and the general tab takes a
            ' single caption.
            If tblMemberFields.Rows.Count > 0 Then

                ' The label is replaced only when exactly one Phone row exists. The Left formula
                ' keeps the right edge at 91*DPIFactor whatever the width, e.g. DPIFactor 1 and
                ' width 70 give Left 21, and 21 + 70 = 91.
                If tblMemberFields.Select("FieldName='Phone'").Length = 1 Then
                    lblPhone.Text = tblMemberFields.Select("FieldName='Phone'")(0).Item("Label") & ":"
                    'align
                    lblPhone.Left = (30 * DPIFactor) - (lblPhone.Width - (61 * DPIFactor))
                End If

                For Each row In tblMemberFields.Rows
                    'Validate phone, e-mail or other fields
                    If row("ValidateAs") > 0 Then
                        ValidateFieldsAs.Add(CStr(row("FieldName")), row("ValidateAs"))
                    End If
                    'Validate unique fields
                    If CBool(row("isUnique")) Then
                        UniqueField = row("FieldName")
                    End If
                    'since all derived controls are created at once, we use the same vertical position marker
                    For Each cControl In tbSup.Controls
                        If Not cControl.Tag Is Nothing AndAlso CStr(cControl.Tag).Equals(row("FieldName")) Then

                            ' The lookups table is cleared before each fill so the previous
                            ' field's values do not pile up. The query is assembled from the field
                            ' row's IDField, ValuesField and SourceTable, and its rows are
                            ' appended after the blank item.
                            If CStr(row("FieldName")).IndexOf("INT") = 0 And cControl.Name.IndexOf("INT") = 0 Then
                                If dsGen.Tables("lookups") Is Nothing = False Then
                                    dsGen.Tables("lookups").Clear()
                                End If
                                scbSUP = cControl
                                cmdTXT.CommandText = "SELECT " & row.Item("IDField") & " AS ID," & row.Item("ValuesField") & " AS Label FROM " & row.Item("SourceTable")
                                adGen.SelectCommand = cmdTXT
                                adGen.Fill(dsGen, "lookups")
                                For Each rowLKP In dsGen.Tables("lookups").Rows
                                    scbSUP.Items.Add(New cComboItem(rowLKP.Item("Label"), rowLKP.Item("ID")))
                                Next
                            End If

                            cControl.Top = (RestFieldsTop * DPIFactor) + tvPos

                            If cControl.Name.IndexOf("TXT") = 0 Then

                                ' The text box length comes from FieldLength. Phone-validated
                                ' boxes also get the digit-only KeyPress filter.
                                CType(cControl, TextBox).MaxLength = row("FieldLength")

                                If row("ValidateAs") = ValidateTextFieldAs.PhoneNumber Then
                                    AddHandler CType(cControl, TextBox).KeyPress, AddressOf OnTextBoxKeyPress
                                End If

                                ' Keyed by the tag. A second text box with the same tag makes Add
                                ' throw, which ends Init through the Catch; LabelsVisible and
                                ' AddedControls behave the same way for duplicate control names.
                                CustomTextFields.Add(CStr(cControl.Tag), cControl)

                            End If

                            ' Labels are never treated as required; only input controls of
                            ' required rows are collected.
                            If row("isRequired") And ((cControl.Name.IndexOf("LBL") < 0) = True) Then
                                RequiredFields.Add(cControl)
                            End If

                            If cControl.Name.IndexOf("LBL") = 0 Then
                                cControl.Text = row("Label") & ":"
                                cControl.Left = 5 * DPIFactor
                                ' Labels and checkboxes sit 4*DPIFactor lower than the inputs on
                                ' the same row, and labels start at a fixed left margin before the
                                ' alignment step below.
                                cControl.Top = (RestFieldsTop * DPIFactor) + tvPos + (4 * DPIFactor)
                                LabelsVisible.Add(cControl.Name, CType(cControl, Label))
                            End If

                            If cControl.Name.IndexOf("BOL") = 0 Then
                                cControl.Text = row("Label")
                                cControl.Top = (RestFieldsTop * DPIFactor) + tvPos + (4 * DPIFactor)
                            End If

                            ' Incremented for every matched control, labels included, so tab
                            ' indexes stay unique and increasing.
                            LastTabIndex += 1

                            cControl.Visible = True
                            cControl.TabIndex = LastTabIndex
                            If cControl.Name.IndexOf("LBL") < 0 Then
                                AddedControls.Add(cControl.Name, cControl)
                            End If

                        End If
                    Next
                    ' A row whose FieldName contains "Phone" neither advances tvPos nor counts as
                    ' visible. Every other row moves the next row down by 25*DPIFactor.
                    If CStr(row("FieldName")).IndexOf("Phone") = -1 Then
                        tvPos += (25 * DPIFactor)
                        VisibleControls += 1
                    End If
                Next

                INT001.SelectedIndex = 0
                INT002.SelectedIndex = 0
                INT003.SelectedIndex = 0

                If VisibleControls > 12 Then
                    ' The expression reduces to DefaultFormHeight*DPIFactor + (VisibleControls -
                    ' 12)*25*DPIFactor, so the first twelve rows add no height. For example, 15
                    ' rows at DPIFactor 1 add 75, and the result is capped at MaxFormHeight.
                    If (DefaultFormHeight * DPIFactor) + tvPos - (tvPos - (VisibleControls - 12) * 25 * DPIFactor) <= (MaxFormHeight * DPIFactor) Then
                        Me.Height = (DefaultFormHeight * DPIFactor) + tvPos - (tvPos - (VisibleControls - 12) * 25 * DPIFactor)
                    Else
                        Me.Height = MaxFormHeight * DPIFactor
                    End If
                End If

                If mIndexPurpose = IndexPurposes.Members Then
                    tbGen.Text = "Βασικά στοιχεία μέλους"
                    tbSup.Text = "Λοιπά στοιχεία μέλους"
                Else
                    tbGen.Text = "Βασικά στοιχεία φίλου"
                    tbSup.Text = "Λοιπά στοιχεία φίλου"
                End If
            Else
                tbMember.TabPages.Remove(tbSup)

                If mIndexPurpose = IndexPurposes.Members Then
                    tbGen.Text = "Στοιχεία μέλους"
                Else
                    tbGen.Text = "Στοιχεία φίλου"
                End If
            End If

            'Align horizontally
            For Each ikCaption In LabelsVisible.Keys
                ' Finds the widest visible label. On equal widths the first one enumerated from
                ' the Hashtable is kept.
                If oCaption Is Nothing Then
                    oCaption = LabelsVisible(ikCaption)
                Else
                    If oCaption.Width < CType(LabelsVisible.Item(ikCaption), System.Windows.Forms.Label).Width Then
                        oCaption = LabelsVisible.Item(ikCaption)
                    End If
                End If
            Next

            For Each ikCaption In LabelsVisible.Keys
                'All captions but the max length one should be right aligned
                If Not oCaption.Name.Equals(ikCaption) Then
                    ' Right-aligns each other label to the widest one: Left = 5*DPIFactor + widest
                    ' width − own width, so all right edges meet at 5*DPIFactor + widest width. If
                    ' there are no labels, this loop does not run, so oCaption is never
                    ' dereferenced while Nothing.
                    CType(LabelsVisible.Item(ikCaption), System.Windows.Forms.Label).Left = (5 * DPIFactor) + oCaption.Width - CType(LabelsVisible.Item(ikCaption), System.Windows.Forms.Label).Width
                End If
            Next

            For Each ikCaption In AddedControls.Keys
                If oCaption Is Nothing Then
                    ' Inputs start 8*DPIFactor past the labels' shared right edge, or 8*DPIFactor
                    ' from the left when no label was shown.
                    CType(AddedControls.Item(ikCaption), System.Windows.Forms.Control).Left = 8 * DPIFactor
                Else
                    CType(AddedControls.Item(ikCaption), System.Windows.Forms.Control).Left = (8 * DPIFactor) + oCaption.Width
                End If

            Next
            IsPolulating = False
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            myMod.LogError(New System.Diagnostics.StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub
    ''' <summary>
    ''' Lets through Enter (13), Backspace (8) and any character IsNumeric accepts. Every other key
    ''' is marked handled, so it never reaches the text box.
    ''' </summary>
    Private Sub OnTextBoxKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Asc(e.KeyChar) <> 13 AndAlso Asc(e.KeyChar) <> 8 AndAlso Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub
    Private Sub chkIsActive_CheckedChanged(sender As Object, e As EventArgs) Handles chkIsActive.CheckedChanged
        'Check deactivation datetime
        If mFormState = FormStates.Edit Then
            If SelMember Is Nothing Then
                Exit Sub
            End If
            If SelMember("isActive") And Not chkIsActive.Checked Then
                'it was active but deactivated
                grpDeactivateReason.Visible = True
            ElseIf SelMember("isActive") And chkIsActive.Checked Then
                'it continues to be activated
                grpDeactivateReason.Visible = False
            ElseIf Not SelMember("isActive") And chkIsActive.Checked Then
                'it was inactive and activated again
                grpDeactivateReason.Visible = False
                txtDeactivateReason.Text = ""
            ElseIf Not SelMember("isActive") And Not chkIsActive.Checked Then
                grpDeactivateReason.Visible = True
                txtDeactivateReason.Text = SelMember("DeactivateReason")
                txtDateDeactivate.Text = CDate(SelMember("DateDeactivate")).ToString(FormatDateSimple)
            End If
        Else
            grpDeactivateReason.Visible = Not chkIsActive.Checked
        End If
    End Sub
    Private Sub lnkPhoto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPhoto.LinkClicked
        ' One photo window is kept for each purpose. The first click creates it with manual
        ' positioning and shows it non-modally. Later clicks only switch it to the current
        ' mIdMember, reload the photo and bring it to the front.
        If mIndexPurpose = IndexPurposes.Members Then
            If fMemberPhoto Is Nothing Then
                fMemberPhoto = New frmMemberPhoto(frmMemberPhoto.IndexPurposes.Members)
                fMemberPhoto.StartPosition = FormStartPosition.Manual
                fMemberPhoto.MemberID = mIdMember
                fMemberPhoto.Show()
            Else
                fMemberPhoto.MemberID = mIdMember
                fMemberPhoto.LoadPhoto()
                fMemberPhoto.Activate()
            End If
        Else
            If fFriendPhoto Is Nothing Then
                fFriendPhoto = New frmMemberPhoto(frmMemberPhoto.IndexPurposes.Friends)
                fFriendPhoto.StartPosition = FormStartPosition.Manual
                fFriendPhoto.MemberID = mIdMember
                fFriendPhoto.Show()
            Else
                fFriendPhoto.MemberID = mIdMember
                fFriendPhoto.LoadPhoto()
                fFriendPhoto.Activate()
            End If
        End If
    End Sub
    Private Sub lstIncomes_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstIncomes.ItemCheck
        ' Only user checks made after Init has finished count as changes.
        If IsPolulating = False Then
            IncomesChanged = True
        End If
    End Sub
    Private Sub MNU_Opening(sender As Object, e As CancelEventArgs) Handles MNU.Opening
        'items which are not checked should never be edited
        Dim li As clsPriceItem = Nothing
        ' Disabled by default. Editing is enabled only for a single selected item that is
        ' predictable and checked, and only for an admin or cash-desk user.
        mnuEdit.Enabled = False
        If lstIncomes.SelectedItems.Count = 1 Then
            li = CType(lstIncomes.SelectedItems(0), clsPriceItem)
            mnuEdit.Enabled = (li.IsUnpredict = False) And li.Checked() And (LoggedUser.IsAdmin Or LoggedUser.CashDesk)
        End If
    End Sub
    Private Sub mnuEdit_Click(sender As Object, e As EventArgs) Handles mnuEdit.Click
        ' Relies on MNU_Opening having enabled the item only when exactly one entry is selected.
        ' The dialog gets the price item, the member id and whether the form works on members, and
        ' it is shown modally.
        fMemberPriceSttings = New frmMemberPriceSttings(CType(lstIncomes.SelectedItems(0), clsPriceItem), mIdMember, (mIndexPurpose = IndexPurposes.Members))
        fMemberPriceSttings.StartPosition = FormStartPosition.CenterScreen
        fMemberPriceSttings.ShowDialog()
    End Sub
    Private Sub MNUDocs_Opening(sender As Object, e As CancelEventArgs) Handles MNUDocs.Opening
        ' Editing and opening need exactly one selected document, and deleting needs at least one.
        ' Adding is allowed only while the form is in Edit state.
        mnuEditDoc.Enabled = lstDocuments.SelectedItems.Count = 1
        mnuDeleteDoc.Enabled = lstDocuments.SelectedItems.Count > 0
        mnuOpen.Enabled = lstDocuments.SelectedItems.Count = 1
        mnuNew.Enabled = mFormState = FormStates.Edit
    End Sub
    Private Sub mnuNew_Click(sender As Object, e As EventArgs) Handles mnuNew.Click
        ' A frmDocument created with Nothing starts as a new document. SaveDocument runs only when
        ' the dialog reports that Save was clicked.
        Dim f As New frmDocument(Nothing)
        f.StartPosition = FormStartPosition.CenterScreen
        f.ShowDialog()
        If f.SaveClicked Then
            SaveDocument(f.txtTitle.Text, f.SelectedFile)
        End If
        f = Nothing
    End Sub
    Private Sub mnuEditDoc_Click(sender As Object, e As EventArgs) Handles mnuEditDoc.Click
        ' Passes the selected document item to the dialog and saves through the same SaveDocument
        ' path as a new document.
        Dim f As New frmDocument(lstDocuments.SelectedItems(0))
        f.StartPosition = FormStartPosition.CenterScreen
        f.ShowDialog()
        If f.SaveClicked Then
            SaveDocument(f.txtTitle.Text, f.SelectedFile)
        End If
        f = Nothing
    End Sub
    Private Sub mnuDeleteDoc_Click(sender As Object, e As EventArgs) Handles mnuDeleteDoc.Click
        ' Nothing is deleted unless the user answers Yes to the permanent-deletion warning.
        If MsgBox("Πρόκειται να διαγραφούν οριστικά τα επιλεγμένα έγγραφα και ψηφιακά αρχεία." + vbCrLf + MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteDocument()
        End If
    End Sub
    Private Sub mnuOpen_Click(sender As Object, e As EventArgs) Handles mnuOpen.Click
        OpenDocument()
    End Sub
    Private Sub lstDocuments_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstDocuments.ColumnClick
        ' SortListItems returns the column now used for sorting. Keeping it lets the next header
        ' click work from the current sort.
        m_SortingColumn = SortListItems(lstDocuments, m_SortingColumn, e)
    End Sub
End Class
