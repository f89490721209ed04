' Shows, for the current budget, the IKA statements already recorded and the pending outcomes
' whose withholdings are still unpaid. From this form the user can start a new statement, view one
' in a report, or delete one whose linked outcome has disappeared. Load sets up the grids and
' calls LoadStatements. LoadStatements fills the shared dsGen from a stored procedure, builds
' display text for each statement and totals the pending amount, then BuildGrids binds both grids.
' Each database step stores errors in the shared Exc string, then logs and shows them, and closes
' the shared connection in Finally so the next call can reopen it.
Imports System
Imports System.Data
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.ComponentModel

Imports VistaDB.Provider

Public Class frmIKA

#Region "Declarations"

    ''' <summary>
    ''' Set to True while Load configures the grids and back to False before LoadStatements runs.
    ''' </summary>
    Private IsPopulating As Boolean
    ''' <summary>
    ''' Total of IKASum over the Pendings table from the last successful load; InitiateStatement
    ''' passes it to frmOutcomeIKA.
    ''' </summary>
    Private AmountForPay As Decimal

#End Region


#Region "Form related"

    Private Sub frmIKA_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Records this form as the active one before ButtonStates runs.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmIKA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unregisters under the same "fIKA" key used in Load, re-enables the menu item and clears
        ' fIKA so the menu can create a fresh instance.
        RemoveForm("fIKA")
        Deactivating()
        fMain.mnuIKA.Enabled = True
        fIKA = Nothing
    End Sub

    Private Sub frmIKA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Προβολή και απόδοση κρατήσεων υπέρ Ι.Κ.Α. - Ε.Τ.Α.Μ."

        IsPopulating = True

        Me.MdiParent = fMain
        ' The menu item stays disabled while this form is open; FormClosing turns it back on.
        fMain.mnuIKA.Enabled = False

        LoadedForms.Add(Me, "fIKA")


        lblHint.Text = "Πίνακας δαπανών στις οποίες παρακρατήθηκαν ποσά υπέρ Ι.Κ.Α. - Ε.Τ.Α.Μ."

        grdHistory.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdHistory.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdHistory.MultiSelect = False

        grdOutcomes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdOutcomes.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdOutcomes.MultiSelect = False


        IsPopulating = False

        ' Runs only after grid options are set, so the bound columns get the intended full-row,
        ' single-select behaviour.
        LoadStatements()

    End Sub

    ''' <summary>
    ''' Public so the form can be refreshed from outside; DeleteStatement also calls it after a
    ''' delete.
    ''' </summary>
    Public Sub LoadStatements()
        Dim drStatement As DataRow = Nothing
        Dim drParent() As DataRow = Nothing
        Dim drTax As DataRow = Nothing
        Dim i As Integer = 0

        Dim prmBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)

        Exc = ""
        Try
            ' Clearing first means Tables(0) to Tables(3) below are the four result sets of this
            ' procedure, in the order it returns them.
            ClearDataset()
            cmdSP.CommandText = "usp_GetIKAStatements"
            adGen.SelectCommand = cmdSP

            prmBudget.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(prmBudget)

            Conn.Open()
            adGen.Fill(dsGen)

            dsGen.Tables(0).TableName = "Accumulators"
            dsGen.Tables(1).TableName = "Outcomes"
            dsGen.Tables(2).TableName = "Satements"
            dsGen.Tables(3).TableName = "Pendings"

            ' A new statement can only be started when at least one pending row exists.
            btnCreateStatement.Enabled = (dsGen.Tables("Pendings").Rows.Count > 0)

            For Each drStatement In dsGen.Tables("Satements").Rows
                ' TimeFrame joins both dates, e.g. DateFrom and DateTo formatted with
                ' FormatDateSimple and separated by " - ".
                drStatement("TimeFrame") = CDate(drStatement("DateFrom")).ToString(FormatDateSimple) & " - " _
                                         & CDate(drStatement("DateTo")).ToString(FormatDateSimple)

                ' Exactly one matching outcome counts as found; zero or several matches fall to
                ' the Else branch.
                drParent = dsGen.Tables("Outcomes").Select("idOutcome=" & drStatement("idOutcome"))
                If drParent.Length = 1 Then
                    ' If no accumulator row matches, indexing the empty array throws, the Catch
                    ' records the message and the grids are not rebound.
                    drTax = dsGen.Tables("Accumulators").Select("idDrawingBudget=" & drParent(0)("idDrawingBudget"))(0)

                    ' When CumulateTo is positive the parent accumulator's title is inserted,
                    ' giving e.g. "[15] Code: ParentTitle / Title" instead of "[15] Code: Title".
                    If drParent(0)("CumulateTo") > 0 Then
                        drStatement("Outcome") = "[" & drParent(0)("idOutcome") & "] " _
                                               & drTax("BudgetCode") & ": " _
                                               & dsGen.Tables("Accumulators").Select("idDrawingBudget=" & drParent(0)("CumulateTo"))(0)("Title") _
                                               & " / " & drTax("Title")
                    Else
                        drStatement("Outcome") = "[" & drParent(0)("idOutcome") & "] " _
                                               & drTax("BudgetCode") & ": " _
                                               & drTax("Title")
                    End If

                    drStatement("OutcomeExist") = 1
                    ' The displayed amount comes from the linked outcome, not from the statement
                    ' row.
                    drStatement("Amount") = drParent(0)("Amount")
                Else
                    ' OutcomeExist = 0 is what MNU_Opening checks to allow deletion.
                    drStatement("OutcomeExist") = 0
                    drStatement("Outcome") = "ΔΕΝ ΒΡΕΘΗΚΕ / ΔΙΑΓΡΑΦΗΚΕ"
                End If

            Next
            lblSumary.Text = "Ποσό προς απόδοση: " & NullDecimal(dsGen.Tables("Pendings").Compute("SUM(IKASum)", "")).ToString("C")
            ' The same sum is computed a second time and kept as a Decimal for InitiateStatement.
            AmountForPay = NullDecimal(dsGen.Tables("Pendings").Compute("SUM(IKASum)", ""))

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' cmdSP is shared, so its parameters are cleared even on failure; otherwise the next
            ' call would add @idBudget a second time.
            cmdSP.Parameters.Clear()
        End Try

        ' The grids are bound only when loading succeeded.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrids()
        End If


    End Sub

    ''' <summary>
    ''' Every column name here must match a column returned by the procedure or built above; a
    ''' missing one throws and is reported through Exc.
    ''' </summary>
    Private Sub BuildGrids()
        Dim clm As DataGridViewColumn = Nothing

        Exc = ""
        Try
            grdOutcomes.DataSource = dsGen.Tables("Pendings")
            grdHistory.DataSource = dsGen.Tables("Satements")

            grdHistory.Columns("idStatement").Visible = False
            grdHistory.Columns("idOutcome").Visible = False
            grdHistory.Columns("OutcomeExist").Visible = False
            grdHistory.Columns("DateFrom").Visible = False
            grdHistory.Columns("DateTo").Visible = False

            grdHistory.Columns("DateStatement").HeaderText = "Ημερομηνία δήλωσης"
            grdHistory.Columns("TimeFrame").HeaderText = "Χρονική περίοδος"
            grdHistory.Columns("Outcome").HeaderText = "Ένταλμα πληρωμής - απόδοσης κρατήσεων"
            grdHistory.Columns("Amount").HeaderText = "Αποδοθέν ποσό"

            grdHistory.Columns("Amount").DefaultCellStyle.Format = "C"
            grdHistory.Columns("DateStatement").DefaultCellStyle.Format = FormatDateSimple

            grdOutcomes.Columns("AFM").Visible = False
            grdOutcomes.Columns("FPA").Visible = False
            grdOutcomes.Columns("DateBill").Visible = False
            grdOutcomes.Columns("IKAEmployerPercent").Visible = False
            grdOutcomes.Columns("IKAEmployeePercent").Visible = False

            grdOutcomes.Columns("idOutcome").HeaderText = "Ένταλμα"
            grdOutcomes.Columns("DateOutcome").HeaderText = "Ημερ. εντάλματος"
            grdOutcomes.Columns("Amount").HeaderText = "Ποσό παρ/κού"
            grdOutcomes.Columns("Supplier").HeaderText = "Προμηθευτής"
            grdOutcomes.Columns("Receipt").HeaderText = "Παραστατικό"
            grdOutcomes.Columns("IKAEmployerAmount").HeaderText = "Εισφορά εργοδότη"
            grdOutcomes.Columns("IKAEmployeeAmount").HeaderText = "Εισφορά εργαζόμενου"
            grdOutcomes.Columns("IKASum").HeaderText = "Σύνολο"

            grdOutcomes.Columns("Amount").DefaultCellStyle.Format = "C"
            grdOutcomes.Columns("IKAEmployerAmount").DefaultCellStyle.Format = "C"
            grdOutcomes.Columns("IKAEmployeeAmount").DefaultCellStyle.Format = "C"
            grdOutcomes.Columns("IKASum").DefaultCellStyle.Format = "C"
            grdOutcomes.Columns("DateOutcome").DefaultCellStyle.Format = FormatDateSimple


            ' Both grids are display-only; changes go through the menu and buttons instead.
            For Each clm In grdOutcomes.Columns
                clm.ReadOnly = True
            Next

            For Each clm In grdHistory.Columns
                clm.ReadOnly = True
            Next

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Works on the first selected row; MNU_Opening enables Delete only when exactly one row is
    ''' selected and its OutcomeExist is 0.
    ''' </summary>
    Private Sub DeleteStatement()
        Dim grd As DataGridViewRow = Nothing

        Exc = ""
        Try
            grd = grdHistory.SelectedRows(0)

            Conn.Open()
            ' cmdTXT is shared, so leftover parameters are cleared before @idStatement is added;
            ' both DELETE commands below reuse that one parameter.
            cmdTXT.Parameters.Clear()
            cmdTXT.Parameters.Add(New VistaDBParameter("@idStatement", grd.Cells("idStatement").Value))

            cmdTXT.CommandText = "DELETE FROM IKAStatements WHERE idStatement=@idStatement"
            cmdTXT.ExecuteNonQuery()

            cmdTXT.CommandText = "DELETE FROM IKAStatementItems WHERE idStatement=@idStatement"
            cmdTXT.ExecuteNonQuery()


        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        ' Reloads so the history grid and pending total reflect the deletion.
        LoadStatements()
    End Sub

    Private Sub InitiateStatement()
        ' The dialog receives the pending total computed by the last LoadStatements.
        fOutcomeIKA = New frmOutcomeIKA(AmountForPay)
        fOutcomeIKA.StartPosition = FormStartPosition.CenterScreen
        fOutcomeIKA.MdiParent = fMain
        fOutcomeIKA.Show()
    End Sub

    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' View and Delete need exactly one selected row; since binding clears the selection, both
        ' start disabled until the user picks a row.
        If grdHistory.SelectedRows.Count = 1 Then
            mnuView.Enabled = True
            mnuDelete.Enabled = (grdHistory.SelectedRows(0).Cells("OutcomeExist").Value = 0)
        Else
            mnuView.Enabled = False
            mnuDelete.Enabled = False
        End If
    End Sub

    Private Sub grdHistory_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdHistory.DataBindingComplete
        ' Clearing the selection after each rebind leaves no row preselected, so the menu checks
        ' above start from an empty selection.
        grdHistory.ClearSelection()
    End Sub

    Private Sub grdOutcomes_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdOutcomes.DataBindingComplete
        grdOutcomes.ClearSelection()
    End Sub

#End Region


#Region "Control event handling"

    Private Sub btnCreateStatement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateStatement.Click
        ' Only one statement dialog at a time: while fOutcomeIKA is set, the button does nothing.
        If fOutcomeIKA Is Nothing Then
            If MsgBox("Έχετε επιλέξει την έκδοση δήλωσης απόδοσης κρατήσεων υπέρ Ι.Κ.Α. - Ε.Τ.Α.Μ." & vbNewLine _
                      & "Θα εκτελέσετε τις ακόλουθες ενέργειες:" & vbNewLine _
                      & "1. Καταχώρηση ή/και εκτύπωση εντάλματος πληρωμμής." & vbNewLine _
                      & "2. Καταχώρηση ή/και εκτύπωση της δήλωσης απόδοσης κρατήσεων." & vbNewLine _
                      & "Θέλετε να συνεχίσετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                    InitiateStatement()
            End If
        End If
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If MsgBox("Πρόκειται να διαγραφεί οριστικά η επιλεγμένη δήλωση απόδοσης κρατήσεων." & vbNewLine _
                & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteStatement()
        End If
    End Sub

    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Click
        ' Same single-instance rule for the report, keyed on the selected row's idStatement.
        If fIKAStatementReport Is Nothing Then
            fIKAStatementReport = New frmIKAStatementReport(grdHistory.SelectedRows(0).Cells("idStatement").Value)
            fIKAStatementReport.StartPosition = FormStartPosition.CenterScreen
            fIKAStatementReport.MdiParent = fMain
            fIKAStatementReport.Show()
        End If
    End Sub

#End Region


End Class
