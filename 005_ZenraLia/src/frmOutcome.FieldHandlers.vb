' Drives the interactive fields of frmOutcome. Choosing a budget code fills either the sub-code
' combo or the outcome-type combo from the form's tblCodes and tblOutcomeTypes tables. The buttons
' open the suppliers and bill-history child forms under fMain, and the menu item exports data to
' an Excel file picked through SaveFL. Every amount and percentage text box follows one cycle: on
' focus its € or % sign is stripped for editing, Enter moves focus along a fixed chain, and on
' leave ShowEuro or ShowPercent restores the sign before CalculateTaxes runs. Selection handling
' is skipped while IsPopulating is set.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.DataRowExtensions

Partial Public Class frmOutcome
    Inherits System.Windows.Forms.Form


#Region "Declarations"

    ''' <summary>
    ''' Signature for a callback that receives a single progress message string.
    ''' </summary>
    Private Delegate Sub DLGProgress(ByVal MSG As String)

#End Region




#Region "Controls"

    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged
        ' Leaving early while IsPopulating is set keeps programmatic filling of cboBudgetCodes
        ' from clearing the dependent combos and the balance label.
        If IsPopulating Then
            Exit Sub
        End If

        ' Both dependent combos are rebuilt from scratch on every change, and outcome type always
        ' gets a blank item with ID 0 at index 0 so it has an empty selection.
        cboOutcomeType.Items.Clear()
        cboChild.Items.Clear()
        cboOutcomeType.Items.Add(New cComboItem("", 0))
        cboOutcomeType.SelectedIndex = 0
        cboChild.Enabled = False

        ' An ID of 0 marks the blank or prompt entry, which takes the final branch: the balance
        ' label is cleared and both dependent combos are disabled.
        If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then

            ' In this branch cboOutcomeType keeps only its blank item and is not re-enabled here,
            ' and lblForecastRest is not touched, so it still shows whatever text it had before.
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                '-- Αν είναι κεφάλαιο, αρχικοποιείται το combo με τα παιδιά του, αλλιώς παίρνει τους τύπους του απλού κεφαλαίου
                Dim DParent As cComboItem = CType(cboBudgetCodes.SelectedItem, cComboItem)
                Dim DRow As DataRow = Nothing
                Dim DItem As cComboItem = Nothing
                cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))
                ' The filter is built from the parent ID, so ID 12 gives "CumulateTo=12", sorted
                ' by Title. Each matching row becomes a non-cumulator item carrying ForecastRest
                ' as its Amount, placed after the ID 0 prompt item at index 0.
                For Each DRow In tblCodes.Select("CumulateTo=" & DParent.ID, "Title ASC")
                    DItem = New cComboItem
                    DItem.ID = DRow.Item("idDrawingBudget")
                    DItem.Amount = DRow.Item("ForecastRest")
                    DItem.Text = DRow.Item("BudgetCode") & ": " & DRow.Item("Title")
                    DItem.Title = DRow.Item("BudgetCode") & ": " & DRow.Item("Title")
                    DItem.IsCumulator = False
                    cboChild.Items.Add(DItem)
                Next
                cboChild.SelectedIndex = 0
                cboChild.Enabled = True
            Else
                ' The "c" format uses the current culture's currency format.
                lblForecastRest.Text = "Διαθέσιμο υπόλοιπο: " & CType(cboBudgetCodes.SelectedItem, cComboItem).Amount.ToString("c")

                ' Only a strictly positive balance shows green, so zero and negative balances both
                ' show red.
                If CType(cboBudgetCodes.SelectedItem, cComboItem).Amount > 0 Then
                    lblForecastRest.ForeColor = Color.DarkGreen
                Else
                    lblForecastRest.ForeColor = Color.Red
                End If

                Dim DParent As cComboItem = CType(cboBudgetCodes.SelectedItem, cComboItem)
                Dim DRow As DataRow = Nothing
                Dim DItem As cComboItem = Nothing
                ' Outcome types are linked to the selected code through idDrawingBudget, and each
                ' one is appended after the blank item using the cComboItem(DataRow) constructor.
                For Each DRow In tblOutcomeTypes.Select("idDrawingBudget=" & DParent.ID, "Title ASC")
                    DItem = New cComboItem(DRow)
                    cboOutcomeType.Items.Add(DItem)

                Next
                cboOutcomeType.Enabled = True
            End If
        Else
            lblForecastRest.Text = ""
            cboOutcomeType.Enabled = False
            cboChild.Enabled = False
        End If

    End Sub

    Private Sub btnSuppliers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuppliers.Click
        ' The suppliers form is created once. Later clicks re-point its Opener to this form and
        ' bring it forward instead of opening another instance.
        If fSuppliers Is Nothing Then
            fSuppliers = New frmSuppliers(Me)
            fSuppliers.StartPosition = FormStartPosition.CenterScreen
            fSuppliers.MdiParent = fMain
            fSuppliers.Show()
        Else
            fSuppliers.Opener = Me
            fSuppliers.Activate()
        End If
    End Sub

    Private Sub btnBillHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBillHistory.Click
        ' A new history window is built on each click from mIdBill and BillHistory, with no reuse
        ' check, so repeated clicks open more windows.
        fBillHistory = New frmBillHistory(mIdBill, BillHistory)
        fBillHistory.StartPosition = FormStartPosition.Manual
        fBillHistory.MdiParent = fMain
        fBillHistory.Show()
    End Sub

    Private Sub txtFPA_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFPA.GotFocus
        ' Removing the euro sign and spaces lets the user edit a bare number, and ShowEuro on
        ' Leave puts the formatting back.
        txtFPA.Text = Trim(txtFPA.Text.Replace("€", ""))
    End Sub

    Private Sub txtFPA_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFPA.KeyUp
        ' Enter moves focus from the VAT field to the amount, then to DateBill. The percentage
        ' fields chain from MTPY to IKA employer, IKA employee, tax percent and finally tax
        ' comments.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            txtAmount.Focus()
        End If
    End Sub

    Private Sub txtFPA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFPA.Leave
        ShowEuro(txtFPA)
        ' CalculateTaxes runs after reformatting, so it sees the text with its sign restored.
        CalculateTaxes()
    End Sub

    Private Sub txtAmount_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmount.GotFocus
        txtAmount.Text = Trim(txtAmount.Text.Replace("€", ""))
    End Sub

    Private Sub txtAmount_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            DateBill.Focus()
        End If
    End Sub

    Private Sub txtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        ShowEuro(txtAmount)
        CalculateTaxes()
    End Sub

    Private Sub txtTaxPercent_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTaxPercent.GotFocus
        txtTaxPercent.Text = Trim(txtTaxPercent.Text.Replace("%", ""))
    End Sub

    Private Sub txtTaxPercent_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTaxPercent.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            txtTaxComments.Focus()
        End If
    End Sub

    Private Sub txtTaxPercent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTaxPercent.Leave
        ShowPercent(txtTaxPercent)
        CalculateTaxes()
    End Sub

    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        SaveFL.Title = "Εξαγωγή στοιχείων σε αρχείο Excel"
        SaveFL.Filter = "Αρχείο Excel|*.xls"
        ' Clearing FileName stops the previous export's path from being suggested again.
        SaveFL.FileName = ""
        ' ExportFile is set before ExportData is called, and only on OK, so a cancelled dialog
        ' exports nothing.
        If SaveFL.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.ExportFile = SaveFL.FileName
            ExportData()
        End If
    End Sub


    Private Sub txtMTPYPercent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMTPYPercent.GotFocus
        txtMTPYPercent.Text = Trim(txtMTPYPercent.Text.Replace("%", ""))
    End Sub

    Private Sub txtMTPYPercent_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMTPYPercent.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            txtIKAEmployerPercent.Focus()
        End If
    End Sub

    Private Sub txtMTPYPercent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMTPYPercent.Leave
        ' ShowPercent runs before CalculateTaxes, matching the order in the other Leave handlers.
        ShowPercent(txtMTPYPercent)
        CalculateTaxes()
    End Sub

    Private Sub txtIKAEmployerPercent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIKAEmployerPercent.GotFocus
        txtIKAEmployerPercent.Text = Trim(txtIKAEmployerPercent.Text.Replace("%", ""))
    End Sub

    Private Sub txtIKAEmployerPercent_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIKAEmployerPercent.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            txtIKAEmployeePercent.Focus()
        End If
    End Sub

    Private Sub txtIKAEmployerPercent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIKAEmployerPercent.Leave
        ShowPercent(txtIKAEmployerPercent)
        CalculateTaxes()
    End Sub

    Private Sub txtIKAEmployeePercent_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIKAEmployeePercent.GotFocus
        txtIKAEmployeePercent.Text = Trim(txtIKAEmployeePercent.Text.Replace("%", ""))
    End Sub

    Private Sub txtIKAEmployeePercent_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIKAEmployeePercent.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            txtTaxPercent.Focus()
        End If
    End Sub

    Private Sub txtIKAEmployeePercent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIKAEmployeePercent.Leave
        ShowPercent(txtIKAEmployeePercent)
        CalculateTaxes()
    End Sub

#End Region

End Class
