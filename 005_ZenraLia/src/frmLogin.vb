''' <summary>
''' Lets the user pick a financial year for the open organization, then sets the main window's menus
''' and toolbar to match that year's state. PopulateBudgetsCombo fills the year list from
''' Organization.tblBudgets. btnEnter_Click loads the chosen budget into Organization.Budget and
''' then closes the form. Closing recomputes every menu from Organization.Budget, so the same logic
''' runs whether a year was loaded, loading failed, or the user closed the form without choosing.
''' Load disables the connect menu and the members, friends and suppliers buttons, and a normal
''' close re-enables them.
''' </summary>
Public Class frmLogin
    Private ErrorRaised As Boolean

    Private Sub frmLogin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Records this form in the shared ActivatedForm before ButtonStates runs, so ButtonStates
        ' sees the login form as current.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmLogin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' When ForceLoginClose is set, the form closes without any menu recalculation, removal
        ' from the loaded forms, or notifier reset.
        If ForceLoginClose Then
            Exit Sub
        End If
        ' These are baseline states for when no organization is open; the block below overrides
        ' them from the organization and its budget.
        fMain.mnuClientsPath.Enabled = True
        fMain.mnuBudgetDraft.Visible = False
        fMain.mnuIndexes.Enabled = False
        fMain.mnuInOutReport.Enabled = False
        fMain.mnuGroupInOut.Enabled = False
        fMain.mnuMembers.Enabled = False
        fMain.mnuFriends.Enabled = False
        fMain.mnuModifsReport.Enabled = False
        fMain.mnuBudgetHistory.Enabled = False
        fMain.mnuMemberFields.Enabled = LoggedUser.IsAdmin Or LoggedUser.Designers
        fMain.mnuFriendFields.Enabled = LoggedUser.IsAdmin Or LoggedUser.Designers
        fMain.mnuReceiptTemplates.Enabled = LoggedUser.IsAdmin Or LoggedUser.Designers
        EnableMenus()
        If Not Organization Is Nothing Then
            ' Members and friends menus need a non-empty AFM on the organization.
            fMain.mnuMembers.Enabled = Organization.AFM.Length > 0
            fMain.mnuFriends.Enabled = Organization.AFM.Length > 0
            fMain.mnuFriendFields.Enabled = LoggedUser.IsAdmin Or LoggedUser.Designers
            fMain.mnuFriendFields.Enabled = LoggedUser.IsAdmin Or LoggedUser.Designers
            fMain.mnuReceiptTemplates.Enabled = LoggedUser.IsAdmin Or LoggedUser.Designers
            fMain.mnuClientsPath.Enabled = False
            If Not Organization.Budget Is Nothing Then
                fMain.mnuIndexes.Enabled = Organization.Budget.IdBudget > 0
                fMain.mnuInOutReport.Enabled = Organization.Budget.IdBudget > 0
                fMain.mnuGroupInOut.Enabled = Organization.Budget.IdBudget > 0
                fMain.mnuModifsReport.Enabled = Organization.Budget.IsModification
                fMain.mnuBudgetHistory.Enabled = Organization.Budget.IsModification
                ' A year of 0 means no budget was loaded, either because nothing was chosen or
                ' because btnEnter_Click reset the fields after an error. The prompt appears only
                ' if years exist to choose from; with an empty budgets table the form simply
                ' closes.
                If Organization.Budget.BudgetYear = 0 Then
                    If Organization.tblBudgets.Rows.Count > 0 Then
                        If MsgBox("Δεν επιλέξατε οικονομική χρήση!" & vbNewLine &
                                  "Θέλετε να γίνει αποσύνδεση;",
                                  MsgBoxStyle.YesNo, "Αποσύνδεση") = MsgBoxResult.No Then
                            ' Answering No cancels the close, which keeps the form open for a
                            ' choice.
                            e.Cancel = True
                            Exit Sub
                        Else
                            ' Answering Yes disconnects and deregisters the form, then returns
                            ' before the toolbar, notifier and button updates further down.
                            Disconnect()
                            RemoveForm("fLogin")
                            Deactivating()
                            fLogin = Nothing
                            Exit Sub
                        End If
                    End If
                Else

                    fMain.mnuTools.Enabled = True
                    ' Activation is offered only for a year that is neither active nor closed.
                    fMain.mnuActivateBudget.Enabled = Not (Organization.Budget.IsActive Or Organization.Budget.IsClosed)
                    ' This branch handles a chosen year that differs from the current calendar
                    ' year. Both past and future years land here.
                    If Date.Now.Year <> Organization.Budget.BudgetYear Then
                        fMain.mnuCashDesk.Enabled = Organization.Budget.IsActive And
                                (LoggedUser.IsAdmin Or LoggedUser.CashDesk)
                        fMain.mnuBudget.Enabled = True
                        fMain.mnuBudgetImage.Enabled = Organization.Budget.IsActive Or Organization.Budget.IsClosed
                        fMain.mnuAssessment.Enabled = Organization.Budget.IsClosed
                        fMain.mnuRestAnalysis.Enabled = Organization.Budget.IsClosed
                        fMain.mnuBudgetDraft.Visible = True
                        fMain.mnuModifyBudget.Enabled = Organization.Budget.IsActive
                        fMain.mnuIndexes.Enabled = True
                        fMain.mnuCloseBudget.Enabled = Organization.Budget.IsActive
                        If Organization.Budget.IsActive Then
                            fMain.mnuBudget.Text = "Εκτέλεση προϋπολογισμού"
                            fMain.btnBudget.ToolTipText = "Εκτέλεση προϋπολογισμού"
                        Else
                            fMain.mnuBudget.Text = "Προϋπολογισμός"
                            fMain.btnBudget.ToolTipText = "Προϋπολογισμός"
                        End If
                        ' A future year never allows the cash desk. For example, with year 2026
                        ' chosen in 2025, the menu stays disabled even if the year is active.
                        If Date.Now.Year < Organization.Budget.BudgetYear Then
                            fMain.mnuCashDesk.Enabled = False
                        End If
                        ' Takes the first budgets-table row for the chosen year and tests that
                        ' row's isActive flag. An active past year triggers the advice to close it
                        ' and open the current year.
                        If CBool(Organization.tblBudgets.Select("BudgetYear=" &
                               Organization.Budget.BudgetYear)(0)("isActive")) Then
                            MsgBox("Η οικονομική χρήση που επιλέξατε είναι ενεργή." & vbNewLine &
                                   "Ωστόσο δεν συμφωνεί με το τρέχον έτος (" & Date.Now.Year & ")." & vbNewLine & vbNewLine &
                                   "Παρακαλούμε να κλείστε την ενεργή οικονομική χρήση και στη συνέχεια" & _
                                   " να ανοίξετε μία νέα για το τρέχον έτος.", MsgBoxStyle.Information, "Οικονομική χρήση")
                        End If
                    Else
                        ' The chosen year equals the current year. The menu set depends on active,
                        ' then closed, otherwise a year still being drafted.
                        fMain.mnuCashDesk.Enabled = Organization.Budget.IsActive And
                                                (LoggedUser.IsAdmin Or LoggedUser.CashDesk)
                        If Organization.Budget.IsActive Then
                            fMain.mnuAssessment.Enabled = False
                            fMain.mnuRestAnalysis.Enabled = False
                            fMain.mnuModifyBudget.Enabled = True
                            fMain.mnuCloseBudget.Enabled = False
                            fMain.mnuBudgetDraft.Visible = True
                            fMain.mnuBudgetImage.Enabled = True
                            fMain.mnuIndexes.Enabled = True
                            fMain.mnuBudget.Text = "Εκτέλεση προϋπολογισμού"
                            fMain.btnBudget.ToolTipText = "Εκτέλεση προϋπολογισμού"
                        ElseIf Organization.Budget.IsClosed Then
                            fMain.mnuBudget.Text = "Προϋπολογισμός"
                            fMain.btnBudget.ToolTipText = "Προϋπολογισμός"
                            fMain.mnuBudget.Enabled = False
                            fMain.mnuAssessment.Enabled = True
                            fMain.mnuRestAnalysis.Enabled = True
                            fMain.mnuModifyBudget.Enabled = False
                            fMain.mnuCloseBudget.Enabled = False
                            fMain.mnuBudgetDraft.Visible = True
                            fMain.mnuIndexes.Enabled = True
                        Else
                            fMain.mnuBudget.Text = "Κατάρτιση προϋπολογισμού"
                            fMain.btnBudget.ToolTipText = "Κατάρτιση προϋπολογισμού"
                            fMain.mnuBudget.Enabled = True
                            fMain.mnuAssessment.Enabled = False
                            fMain.mnuBudgetImage.Enabled = False
                            fMain.mnuRestAnalysis.Enabled = False
                            fMain.mnuModifyBudget.Enabled = False
                            fMain.mnuCloseBudget.Enabled = False
                        End If
                    End If
                End If
            End If
        End If
        ' The toolbar button copies the menu's text and enablement, and it also requires the tools
        ' menu.
        fMain.btnBudget.ToolTipText = fMain.mnuBudget.Text
        fMain.btnBudget.Enabled = fMain.mnuBudget.Enabled And fMain.mnuTools.Enabled
        ' The cash book button needs a budget that is active or closed, as well as the same
        ' conditions as the budget button.
        fMain.btnCashBook.Enabled = (Organization.Budget.IsActive Or Organization.Budget.IsClosed) And
                                fMain.mnuBudget.Enabled And fMain.mnuTools.Enabled
        RemoveForm("fLogin")
        Deactivating()

        ' The connect menu disabled in Load returns only when no user is logged in.
        If LoggedUser Is Nothing Then
            fMain.mnuConnect.Enabled = True
        End If
        fMain.ResetNotifier()

        fLogin = Nothing
        ' The APDs, vouchers and bills menus follow the indexes menu, so they are available
        ' exactly when indexes are.
        fMain.mnuAPDs.Enabled = fMain.mnuIndexes.Enabled
        fMain.mnuVouchers.Enabled = fMain.mnuIndexes.Enabled
        fMain.mnuBills.Enabled = fMain.mnuIndexes.Enabled
        fMain.btnMembers.Enabled = True
        fMain.btnFriends.Enabled = True
        fMain.btnSuppliers.Enabled = True
    End Sub

    Sub PopulateBudgetsCombo()
        Dim ComboItem As cComboItem = Nothing
        Dim DefaultComboItem As cComboItem = Nothing
        ' Exc is a shared error string. It is cleared first so that only a failure in this call
        ' produces the message at the end.
        Exc = ""
        Try
            cboBudgetYear.Items.Clear()
            For Each dr As DataRow In Organization.tblBudgets.Rows
                ' The year goes in as both display value and Tag, and the budget id as ID.
                ' btnEnter_Click later reads Tag as BudgetYear and ID as IdBudget.
                ComboItem = New cComboItem(dr("BudgetYear"), dr("idBudget"))
                ComboItem.IsActive = dr("isActive")
                ComboItem.IsClosed = dr("isClosed")
                ComboItem.Tag = dr("BudgetYear")
                ComboItem.Text = "Οικονομική χρήση " & dr("BudgetYear")
                cboBudgetYear.Items.Add(ComboItem)
                ' When several rows are active, the last one becomes the default. With none, the
                ' first item is selected; an empty table leaves nothing selected.
                If CBool(dr("isActive")) Then DefaultComboItem = ComboItem
            Next
            If DefaultComboItem Is Nothing Then
                If cboBudgetYear.Items.Count > 0 Then cboBudgetYear.SelectedIndex = 0
            Else
                cboBudgetYear.SelectedItem = DefaultComboItem
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
    End Sub

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form runs as an MDI child of fMain and registers under the key "fLogin", which the
        ' closing code removes with RemoveForm.
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fLogin")
        fMain.mnuConnect.Enabled = False
        Me.Text = "Επιλογή οικονομικής χρήσης"
        fMain.btnMembers.Enabled = False
        fMain.btnFriends.Enabled = False
        fMain.btnSuppliers.Enabled = False
    End Sub

    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Dim IdBudgetParam As _
            New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, "1")
        Dim dr As DataRow = Nothing

        ' With no year selected, the click does nothing and the form stays open.
        If cboBudgetYear.SelectedItem Is Nothing Then Exit Sub
        ' The list item's values are copied into Organization.Budget first, so they remain even if
        ' the fetch below fails before the budget is replaced.
        Organization.Budget.BudgetYear = CType(cboBudgetYear.SelectedItem, cComboItem).Tag
        Organization.Budget.IdBudget = CType(cboBudgetYear.SelectedItem, cComboItem).ID
        Organization.Budget.IsActive = CType(cboBudgetYear.SelectedItem, cComboItem).IsActive
        Organization.Budget.IsClosed = CType(cboBudgetYear.SelectedItem, cComboItem).IsClosed
        Exc = ""
        Try
            ' FirstBudgetSelected is true only when the first list item is chosen, which is the
            ' earliest row order of tblBudgets.
            FirstBudgetSelected = (cboBudgetYear.SelectedIndex = 0)
            ClearDataset()
            IdBudgetParam.Value = Organization.Budget.IdBudget
            cmdSP.CommandText = "usp_GetBudget"
            cmdSP.Parameters.Add(IdBudgetParam)
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "budget")
            ' If usp_GetBudget returns no rows, this index throws and the catch path resets the
            ' budget.
            dr = dsGen.Tables("budget").Rows(0)
            ' The fetched row replaces Organization.Budget entirely. Later checks and the closing
            ' handler therefore use the database values rather than the list item's.
            Organization.Budget = New cBudget(dr, cBudget.Purposes.BudgetsList)
            fMain.mnuPriceList.Enabled = True
            fMain.SelectBudgetYear(Organization.Budget.BudgetYear)
        Catch ex As Exception
            ' Assigning Nothing gives each field its type's default (0 or False). This makes the
            ' closing handler treat the year as unchosen.
            Organization.Budget.BudgetYear = Nothing
            Organization.Budget.IdBudget = Nothing
            Organization.Budget.IsActive = Nothing
            Organization.Budget.IsClosed = Nothing
            Exc = ex.Message
        Finally
            ' The connection and the shared command are reset on both success and failure. Without
            ' Parameters.Clear, the next use of cmdSP would carry a second @idBudget.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            ' Closing after an error runs the closing handler with year 0, which may ask whether
            ' to disconnect.
            Me.Close()
            Exit Sub
        End If
        ' Status labels are active only when active and not closed, closed only when closed and
        ' not active. Any other combination, including both flags set, shows not activated.
        If Organization.Budget.IsActive And Not Organization.Budget.IsClosed Then
            fMain.stBudgetYear.Text = "Οικονομική χρήση: " & Organization.Budget.BudgetYear & " (Ενεργό)"
        ElseIf Not Organization.Budget.IsActive And Organization.Budget.IsClosed Then
            fMain.stBudgetYear.Text = "Οικονομική χρήση: " & Organization.Budget.BudgetYear & " (Κλειστό)"
        Else
            fMain.stBudgetYear.Text = "Οικονομική χρήση: " & Organization.Budget.BudgetYear & " (Μη ενεργοποιημένο)"
        End If
        ' Closing hands control to frmLogin_FormClosing, which sets the menus for the newly loaded
        ' budget.
        Me.Close()
    End Sub
End Class
