' Lists, issues, prints and deletes IKA-ETAM withholding certificates for the current budget,
' inside an MDI child form. A search by title, AFM and DOY runs a stored procedure that returns
' two result sets. These are suppliers with withheld tax and no certificate, and certificates
' already issued, and they are bound to two read-only grids. Context menus on each grid act on the
' single selected row; creating or deleting goes through the shared connection, command and
' dataset objects and then reloads both grids. While open, the form is listed in LoadedForms and
' its main menu item is disabled; closing reverses both.
Imports System.ComponentModel
Imports System.Data.Common
Imports VistaDB
Imports VistaDB.Provider

Public Class frmIKACertificates

    Private Sub frmIKACertificates_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Records this form as the active one so shared code can act on it, then refreshes button
        ' states.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ' this routine is called when this FORM closes.
    Private Sub frmIKACertificates_FormClosing(ByVal sender As System.Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes what Load did: removes the form from LoadedForms, re-enables the menu item and
        ' clears the shared reference so it no longer points at a closed form.
        RemoveForm("fIKACertificates")
        Deactivating()
        fMain.mnuIKACertifs.Enabled = True
        fIKACertificates = Nothing
    End Sub

    Private Sub frmIKACertificates_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Text = "Βεβαιώσεις κρατήσεων Ι.Κ.Α. - Ε.Τ.Α.Μ."
        MdiParent = fMain
        ' Disabling the menu item keeps a second instance from being opened while this one exists.
        fMain.mnuIKACertifs.Enabled = False
        LoadedForms.Add(Me, "fIKACertificates")
        ' Single full-row selection means SelectedRows(0) in the menu handlers is always the one
        ' row the user picked.
        grdCompleted.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdCompleted.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdCompleted.MultiSelect = False
        grdPendings.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdPendings.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdPendings.MultiSelect = False
    End Sub

    Private Sub ClearFields()
        txtAFM.Text = ""
        txtDOY.Text = ""
        txtTitle.Text = ""
    End Sub

    Private Sub LoadCertificates()
        ' show certificates that have already been completed and 
        ' supplier that served at current budget with no certificate
        ' Prepare the 4 Parameters for the Certificates List SP
        Dim prmBudget As VistaDBParameter = New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim prmTitle As VistaDBParameter = New VistaDBParameter("@Title", VistaDBType.Varchar, 50, 1)
        Dim prmAFM As VistaDBParameter = New VistaDBParameter("@AFM", VistaDBType.Varchar, 10, 1)
        Dim prmDOY As VistaDBParameter = New VistaDBParameter("@DOY", VistaDBType.Varchar, 30, 1)
        ' Exc is shared error text; it is reset so a message left by an earlier call is not read
        ' as a failure of this one.
        Exc = ""
        Try
            ' register the SP in command and Adapter
            ClearDataset()
            cmdSP.CommandText = "usp_GetIKACertificates"
            adGen.SelectCommand = cmdSP
            prmBudget.Value = Organization.Budget.IdBudget
            ' % is the SQL wildcard: an empty box sends % to match everything, and a typed * is
            ' turned into %, so "ΠΑΠ*" is sent as "ΠΑΠ%".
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
            ' Parameters go onto the shared cmdSP, which is why Finally clears them; left in
            ' place, the next call would add a second set with the same names.
            cmdSP.Parameters.Add(prmBudget)
            cmdSP.Parameters.Add(prmTitle)
            cmdSP.Parameters.Add(prmAFM)
            cmdSP.Parameters.Add(prmDOY)
            Conn.Open()
            ' Both result sets of the procedure land in dsGen as Tables(0) and Tables(1) in the
            ' order it returns them; naming them lets BuildGrids look them up by name.
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "Pendings"
            dsGen.Tables(1).TableName = "Completed"
        Catch E As Exception
            Exc = E.Message
        Finally
            ' Runs on success and failure alike, so the shared connection is never left open.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' Errors are reported only after the connection is closed, and the grids are rebuilt only
        ' when the fill succeeded.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            BuildGrids()
        End If
    End Sub

    Private Sub BuildGrids()
        Dim Col As DataGridViewColumn = Nothing
        Exc = ""
        Try
            ' Columns are generated from the table columns, so the names used below must match the
            ' procedure's output; a missing name throws and is reported through Exc.
            grdPendings.DataSource = dsGen.Tables("Pendings")
            grdCompleted.DataSource = dsGen.Tables("Completed")

            ' Id columns are hidden but still hold values that the menu handlers read from the
            ' selected row.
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

            ' Grids are display-only; every change goes through the context menus.
            For Each Col In grdPendings.Columns
                Col.ReadOnly = True
            Next
            For Each Col In grdCompleted.Columns
                Col.ReadOnly = True
            Next
        Catch E As Exception
            Exc = E.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub CreateTaxCertification(ByVal IdSupplier As Integer)
        Dim RetVal As Integer
        Dim prmBudget As VistaDBParameter = New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim prmSupplier As VistaDBParameter = New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
        RetVal = 0
        Exc = ""
        Try
            prmBudget.Value = Organization.Budget.IdBudget
            prmSupplier.Value = IdSupplier
            cmdSP.CommandText = "usp_CreateIKACertificate"
            cmdSP.Parameters.Add(prmBudget)
            cmdSP.Parameters.Add(prmSupplier)
            Conn.Open()
            ' The first column of the first row returned is kept as the new certificate id and
            ' later handed to the report form.
            RetVal = cmdSP.ExecuteScalar
        Catch E As Exception
            Exc = E.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Reloading before the prompt makes both grids show the new certificate whether or not
            ' the user prints.
            LoadCertificates()
            ' show the report for the new certificate
            If MsgBox("Η καταχώρηση της βεβαίωσης παρακράτησης Ι.Κ.Α. - Ε.Τ.Α.Μ. ολοκληρώθηκε με επιτυχία." & vbNewLine &
                "θέλετε να εκτυπωθεί τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                ' Only one report window can exist at a time; if one is already open, the print
                ' request shows nothing new.
                If fIKACertifReport Is Nothing Then
                    fIKACertifReport = New frmCertifReport(RetVal, False)
                    fIKACertifReport.StartPosition = FormStartPosition.CenterScreen
                    fIKACertifReport.MdiParent = fMain
                    fIKACertifReport.Show()
                End If
            End If
        End If
    End Sub

    Private Sub DeleteCertificate()
        Dim selRow As DataGridViewRow = Nothing
        Dim idCertif As Integer
        idCertif = 0
        Exc = ""
        Try
            ' Assumes a selected row, which the Completed menu guarantees by enabling Delete only
            ' when exactly one row is selected.
            selRow = grdCompleted.SelectedRows(0)
            idCertif = selRow.Cells("idCertif").Value
            Conn.Open()
            ' Item rows are removed before the certificate header that they belong to; idCertif is
            ' an Integer, so the concatenated text is just digits.
            cmdTXT.CommandText = "DELETE FROM IKACertifItems WHERE idCertif=" & idCertif
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "DELETE FROM IKACertif WHERE idCertif=" & idCertif
            cmdTXT.ExecuteNonQuery()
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
            ' Reloading refreshes both grids so the deleted certificate disappears from the
            ' Completed list.
            LoadCertificates()
        End If
    End Sub

#Region "Control Events"

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Every search re-runs the procedure with the current filter boxes and rebuilds both
        ' grids.
        LoadCertificates()
    End Sub

    Private Sub grdCompleted_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdCompleted.DataBindingComplete
        ' deselect all rows
        grdCompleted.ClearSelection()
    End Sub

    Private Sub grdPendings_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdPendings.DataBindingComplete
        ' deselect all rows
        grdPendings.ClearSelection()
    End Sub

    Private Sub MNUPendings_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNUPendings.Opening
        ' enable menu to create new certification if one record is selected, and if user is administrator or cash desk
        mnuCreateCertif.Enabled = (grdPendings.SelectedRows.Count = 1) And (LoggedUser.IsAdmin Or LoggedUser.CashDesk)
    End Sub

    Private Sub MNUCompleted_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNUCompleted.Opening
        ' enable view report if one record is selected
        ' enable deletion if one record is selected, and if user is administrator or cash desk
        mnuView.Enabled = (grdCompleted.SelectedRows.Count = 1)
        ' Viewing needs only a selection, while deleting also needs an administrator or cash-desk
        ' user.
        mnuDelete.Enabled = (grdCompleted.SelectedRows.Count = 1) And (LoggedUser.IsAdmin Or LoggedUser.CashDesk)
    End Sub

    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Click
        If fIKACertifReport Is Nothing Then
            ' Reads the hidden idCertif of the selected row; like creation, this opens nothing if
            ' a report window is already shown.
            fIKACertifReport = New frmCertifReport(CInt(grdCompleted.SelectedRows(0).Cells("idCertif").Value), False)
            fIKACertifReport.StartPosition = FormStartPosition.CenterScreen
            fIKACertifReport.MdiParent = fMain
            fIKACertifReport.Show()
        End If
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If MsgBox("Πρόκειται να διαγραφεί οριστικά η επιλεγμένη βέβαίωση παρακράτησης Ι.Κ.Α. - Ε.Τ.Α.Μ.." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteCertificate()
        End If
    End Sub

    Private Sub mnuCreateCertif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateCertif.Click
        If MsgBox("Πρόκειται να καταχωρηθεί βέβαίωση παρακράτησης Ι.Κ.Α. - Ε.Τ.Α.Μ. για τον επιλεγμένο προμηθευτή." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ' The idSupplier cell value is converted implicitly to the Integer parameter; the menu
            ' item is enabled only with exactly one row selected.
            CreateTaxCertification(grdPendings.SelectedRows(0).Cells("idSupplier").Value)
        End If
    End Sub

#End Region

End Class
