' Lists, for the current budget, suppliers with pending withholdings and the certificates already
' issued, filtered by title, AFM and DOY, and lets the user issue, view or delete certificates. A
' search runs LoadCertificates, which fills the dataset from a stored procedure and then calls
' BuildGrids to bind its two tables to the grids. Creating or deleting a certificate runs its own
' command and then reloads both grids. Each routine resets Exc, records any exception message in
' it, and decides afterwards whether to report the error or go on. The form registers itself and
' disables its main-menu entry on load, and it undoes both on close.
Imports ZenraLia.myMod
Imports VistaDB
Imports VistaDB.Provider
Imports System.ComponentModel

Public Class frmMTPYCertificates

    ''' <summary>
    ''' Runs on every activation, not just the first, so the active form and the button states are
    ''' refreshed each time the user returns to this window.
    ''' </summary>
    Private Sub frmMTPYCertificates_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        myMod.ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmMTPYCertificates_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Reverses the Load registration and re-enables the menu entry, so clearing the global
        ' reference lets the menu create a fresh instance later.
        RemoveForm("fMTPYCertificates")
        Deactivating()
        fMain.mnuMTPYCertifs.Enabled = True

        fMTPYCertificates = Nothing
    End Sub

    Private Sub frmMTPYCertificates_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Βεβαιώσεις κρατήσεων Μ.Τ.Π.Υ."
        Me.MdiParent = fMain
        fMain.mnuMTPYCertifs.Enabled = False
        LoadedForms.Add(Me, "fMTPYCertificates")

        grdCompleted.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdCompleted.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdCompleted.MultiSelect = False

        grdPendings.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdPendings.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdPendings.MultiSelect = False
    End Sub

#Region "Core Sub"
    ''' <summary>
    ''' Only empties the filters and does not reload, so the grids keep their old rows until the
    ''' next search, which then matches everything.
    ''' </summary>
    Private Sub ClearFields()
        txtAFM.Text = ""
        txtDOY.Text = ""
        txtTitle.Text = ""
    End Sub

    ''' <summary>
    ''' Each filter becomes a LIKE-style pattern: an empty box becomes "%" and any "*" becomes "%",
    ''' so "ab*" is sent as "ab%" and a blank AFM matches every AFM.
    ''' </summary>
    Private Sub LoadCertificates()
        Dim prmBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim prmTitle As New VistaDBParameter("@Title", VistaDBType.NVarChar, 50, 1)
        Dim prmAFM As New VistaDBParameter("@AFM", VistaDBType.NVarChar, 10, 1)
        Dim prmDOY As New VistaDBParameter("@DOY", VistaDBType.NVarChar, 30, 1)

        Exc = ""
        Try
            ClearDataset()

            cmdSP.CommandText = "usp_GetMTPYCertificates"
            adGen.SelectCommand = cmdSP

            prmBudget.Value = Organization.Budget.IdBudget
            If Trim(txtTitle.Text).Length = 0 Then
                prmTitle.Value = "%"
            Else
                prmTitle.Value = Trim(txtTitle.Text).Replace("*", "%")
            End If

            If Trim(txtAFM.Text).Length = 0 Then
                prmAFM.Value = "%"
            Else
                prmAFM.Value = Trim(txtAFM.Text).Replace("*", "%")
            End If

            If Trim(txtDOY.Text).Length = 0 Then
                prmDOY.Value = "%"
            Else
                prmDOY.Value = Trim(txtDOY.Text).Replace("*", "%")
            End If

            ' Parameters are added only after their values are set, and the Finally block clears
            ' them so the reused command does not carry this call's parameters into the next one.
            cmdSP.Parameters.Add(prmBudget)
            cmdSP.Parameters.Add(prmTitle)
            cmdSP.Parameters.Add(prmAFM)
            cmdSP.Parameters.Add(prmDOY)

            Conn.Open()

            adGen.Fill(dsGen)
            ' The first result set is taken as the pending list and the second as the completed
            ' one. BuildGrids finds them by these names, so the procedure's result order must stay
            ' the same.
            dsGen.Tables(0).TableName = "Pendings"
            dsGen.Tables(1).TableName = "Completed"
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs on success and on failure alike, so the connection is closed and the command is
            ' left with no parameters either way.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' The grids are rebound only after a clean fill. On error the message is logged and shown,
        ' and the grids keep their previous binding.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrids()
        End If
    End Sub

    ''' <summary>
    ''' Hides the id columns but keeps them bound, because the menus read idSupplier and idCertif
    ''' from the selected row. A column name the result set lacks throws and is reported through
    ''' Exc.
    ''' </summary>
    Private Sub BuildGrids()
        Dim col As DataGridViewColumn = Nothing

        Exc = ""
        Try
            grdPendings.DataSource = dsGen.Tables("Pendings")
            grdCompleted.DataSource = dsGen.Tables("Completed")

            grdPendings.Columns("idSupplier").Visible = False
            grdCompleted.Columns("idCertif").Visible = False
            grdCompleted.Columns("idSupplier").Visible = False

            grdPendings.Columns("Title").HeaderText = "Επωνυμία"
            grdPendings.Columns("AFM").HeaderText = "Α.Φ.Μ."
            grdPendings.Columns("Address").HeaderText = "Διεύθυνση"
            grdPendings.Columns("DOY").HeaderText = "Δ.Ο.Υ."
            grdPendings.Columns("TaxSum").HeaderText = "Παρακρατηθέν ποσό"
            grdPendings.Columns("TaxSum").DefaultCellStyle.Format = "C"

            grdCompleted.Columns("DateCertif").HeaderText = "Ημερομηνία έκδοσης"
            grdCompleted.Columns("Title").HeaderText = "Επωνυμία"
            grdCompleted.Columns("AFM").HeaderText = "Α.Φ.Μ."
            grdCompleted.Columns("Address").HeaderText = "Διεύθυνση"
            grdCompleted.Columns("DOY").HeaderText = "Δ.Ο.Υ."
            grdCompleted.Columns("TaxAmount").HeaderText = "Παρακρατηθέν ποσό"
            grdCompleted.Columns("TaxAmount").DefaultCellStyle.Format = "C"
            grdCompleted.Columns("DateCertif").DefaultCellStyle.Format = FormatDateSimple

            For Each col In grdPendings.Columns
                col.ReadOnly = True
            Next col

            For Each col In grdCompleted.Columns
                col.ReadOnly = True
            Next col

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' ExecuteScalar's result is used as the new certificate id and passed to the report form. Both
    ''' grids are reloaded before the print prompt whatever the answer.
    ''' </summary>
    Private Sub CreateTaxCertification(ByVal IdSupplier As Integer)
        Dim prmBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim prmSupplier As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
        Dim NewCertif As Integer = 0

        Exc = ""
        Try
            prmBudget.Value = Organization.Budget.IdBudget
            prmSupplier.Value = IdSupplier

            cmdSP.CommandText = "usp_CreateMTPYCertificate"
            cmdSP.Parameters.Add(prmBudget)
            cmdSP.Parameters.Add(prmSupplier)

            Conn.Open()
            ' A result that cannot convert to Integer throws here and is handled like any other
            ' failure, so no reload or print prompt follows.
            NewCertif = cmdSP.ExecuteScalar
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadCertificates()
            If MsgBox("Η καταχώρηση της βεβαίωσης παρακράτησης Μ.Τ.Π.Υ. ολοκληρώθηκε με επιτυχία." & vbNewLine & "θέλετε να εκτυπωθεί τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                ' The report opens only when no report form is already held, so an open report
                ' means a Yes answer shows nothing new.
                If fMTPYCertifReport Is Nothing Then
                    fMTPYCertifReport = New frmCertifReport(NewCertif, True)
                    fMTPYCertifReport.StartPosition = FormStartPosition.CenterScreen
                    fMTPYCertifReport.MdiParent = fMain
                    fMTPYCertifReport.Show()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the certificate of the selected completed row on one open connection, removing the
    ''' item rows before the header row that they reference.
    ''' </summary>
    Private Sub DeleteCertificate()
        Dim SelCertif As DataGridViewRow = Nothing
        Dim idCertif As Integer = 0

        Exc = ""
        Try
            ' Relies on exactly one selected row, which MNUCompleted_Opening enforces before
            ' Delete can be clicked.
            SelCertif = grdCompleted.SelectedRows(0)
            idCertif = SelCertif.Cells("idCertif").Value

            Conn.Open()

            cmdTXT.CommandText = "DELETE FROM MTPYCertifItems WHERE idCertif=" & idCertif
            cmdTXT.ExecuteNonQuery()

            cmdTXT.CommandText = "DELETE FROM MTPYCertif WHERE idCertif=" & idCertif
            cmdTXT.ExecuteNonQuery()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadCertificates()
        End If
    End Sub
#End Region

#Region "Controls"
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        LoadCertificates()
    End Sub

    ''' <summary>
    ''' Binding would otherwise leave the first row selected. Clearing it keeps the context menus
    ''' disabled until the user picks a row.
    ''' </summary>
    Private Sub grdCompleted_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdCompleted.DataBindingComplete
        grdCompleted.ClearSelection()
    End Sub

    Private Sub grdPendings_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdPendings.DataBindingComplete
        grdPendings.ClearSelection()
    End Sub
#End Region

#Region "Menus"
    Private Sub MNUPendings_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNUPendings.Opening
        ' Creation needs exactly one selected pending row and a user who is an admin or at the
        ' cash desk.
        mnuCreateCertif.Enabled = (grdPendings.SelectedRows.Count = 1) And (LoggedUser.IsAdmin Or LoggedUser.CashDesk)
    End Sub

    Private Sub MNUCompleted_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNUCompleted.Opening
        ' Viewing needs only a single selection, while deleting also needs the same
        ' admin-or-cash-desk rights as creation.
        mnuView.Enabled = grdCompleted.SelectedRows.Count = 1
        mnuDelete.Enabled = (grdCompleted.SelectedRows.Count = 1) And (LoggedUser.IsAdmin Or LoggedUser.CashDesk)
    End Sub

    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Click
        ' Reads idCertif from the hidden column. If a report form is already held, the click does
        ' nothing.
        If fMTPYCertifReport Is Nothing Then
            fMTPYCertifReport = New frmCertifReport(grdCompleted.SelectedRows(0).Cells("idCertif").Value, True)
            fMTPYCertifReport.StartPosition = FormStartPosition.CenterScreen
            fMTPYCertifReport.MdiParent = fMain
            fMTPYCertifReport.Show()
        End If
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' Deletion is permanent, so it runs only after an explicit Yes.
        If MsgBox("Πρόκειται να διαγραφεί οριστικά η επιλεγμένη βέβαίωση παρακράτησης Μ.Τ.Π.Υ.." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteCertificate()
        End If
    End Sub

    Private Sub mnuCreateCertif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateCertif.Click
        If MsgBox("Πρόκειται να καταχωρηθεί βέβαίωση παρακράτησης Μ.Τ.Π.Υ. για τον επιλεγμένο προμηθευτή." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ' Passes the hidden idSupplier of the single selected pending row.
            CreateTaxCertification(grdPendings.SelectedRows(0).Cells("idSupplier").Value)
        End If
    End Sub
#End Region


End Class
