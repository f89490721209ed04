' Lists, for the current budget, suppliers still awaiting a withheld-tax certificate and
' certificates already issued, filtered by title, AFM and DOY boxes. LoadCertificates runs one
' stored procedure that fills the shared dataset with two result sets, and BuildGrids binds them
' to the pending and completed grids. Creating or deleting a certificate reloads both grids
' afterwards. Every data method shares the module-level connection, commands and Exc. Each one
' opens the connection, closes it and clears command parameters in Finally, then reports any
' failure through LogError and a message box.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmTaxCertificates

    'File:      frmTaxCertificates.vb
    'Type:     Form
    'Module:   Certifications
    'Descr:    Handles certifications of suppliers
    '**********************************************************************************

    '--- Form ACTIVATED
    Private Sub frmTaxCertificates_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Activated
        ' Registers this form as the active one before ButtonStates runs, so the button refresh
        ' sees this form.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    '--- Form CLOSING
    Private Sub frmTaxCertificates_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        ' Undoes what Load did: drops the "fTaxCertificates" entry, re-enables the main menu item
        ' and clears the global reference so the menu can create a fresh instance.
        RemoveForm("fTaxCertificates")
        Deactivating()
        'Restore MDI Form menu
        fMain.mnuCertifs.Enabled = True
        fTaxCertificates = Nothing
    End Sub

    '--- Form LOAD
    Private Sub frmTaxCertificates_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        Text = "Βεβαιώσεις παρακράτησης φόρου"
        ' The menu entry stays disabled while this form is loaded, so the menu cannot open a
        ' second copy.
        MdiParent = fMain

        'Disable MDI Form Menu
        fMain.mnuCertifs.Enabled = False
        ' The key must match the one passed to RemoveForm on closing.
        LoadedForms.Add(Me, "fTaxCertificates")

        'Complete grid
        With grdCompleted
            ' Full-row, single selection matters because the context menus and actions read
            ' SelectedRows(0) and expect exactly one row.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .MultiSelect = False
        End With
        'Pending grid
        With grdPendings
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .MultiSelect = False
        End With

    End Sub


    ''' <summary>
    ''' Only empties the filters; the grids keep their last results until Search runs again.
    ''' </summary>
    Private Sub ClearFields()
        txtAFM.Text = ""
        txtDOY.Text = ""
        txtTitle.Text = ""
    End Sub


    Private Sub LoadCertificates()
        ' Parameters are rebuilt on each call and attached to the shared cmdSP; the Finally block
        ' removes them so the next use of cmdSP starts with none.
        Dim pBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim pTitle As New VistaDBParameter("@Title", VistaDBType.NVarChar, 50, 1)
        Dim pAFM As New VistaDBParameter("@AFM", VistaDBType.NVarChar, 10, 1)
        Dim pDOY As New VistaDBParameter("@DOY", VistaDBType.NVarChar, 30, 1)

        ' Exc acts as the error flag: it stays empty on success and holds the exception message
        ' otherwise.
        Exc = ""

        Try
            ClearDataset()

            'Load the certificates
            cmdSP.CommandText = "usp_GetTaxCertificates"
            adGen.SelectCommand = cmdSP

            pBudget.Value = Organization.Budget.IdBudget

            ' An empty filter becomes "%" and every "*" becomes "%", so typing "12*" in a box
            ' sends "12%".
            If Trim(txtTitle.Text).Length = 0 Then
                pTitle.Value = "%"
            Else
                pTitle.Value = Trim(txtTitle.Text).Replace("*", "%")
            End If

            If Trim(txtAFM.Text).Length = 0 Then
                pAFM.Value = "%"
            Else
                ' AFM and DOY trim after replacing, while title trims first; the result is the
                ' same because the replacement never touches spaces.
                pAFM.Value = Trim(txtAFM.Text.Replace("*", "%"))
            End If

            If Trim(txtDOY.Text).Length = 0 Then
                pDOY.Value = "%"
            Else
                pDOY.Value = Trim(txtDOY.Text.Replace("*", "%"))
            End If

            cmdSP.Parameters.Add(pBudget)
            cmdSP.Parameters.Add(pTitle)
            cmdSP.Parameters.Add(pAFM)
            cmdSP.Parameters.Add(pDOY)

            ' The procedure returns two result sets, which Fill turns into two tables; they are
            ' renamed by position (first pendings, second completed) because BuildGrids looks them
            ' up by these names.
            Conn.Open()
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "Pendings" : dsGen.Tables(1).TableName = "Completed"

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close() : cmdSP.Parameters.Clear()
        End Try

        ' On failure the grids are not rebuilt and keep whatever they were bound to before.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            'Build grid
            BuildGrids()
        End If
    End Sub


    ''' <summary>
    ''' Depends on the exact column names the procedure returns; a missing column throws, which is
    ''' caught and shown to the user.
    ''' </summary>
    Private Sub BuildGrids()

        Dim dCol As DataGridViewColumn = Nothing

        Exc = ""

        Try
            ' Binding raises DataBindingComplete, whose handlers clear the selection, so the menus
            ' stay disabled until the user picks a row.
            grdPendings.DataSource = dsGen.Tables("Pendings")
            grdCompleted.DataSource = dsGen.Tables("Completed")

            'Hide unwanted fields
            grdPendings.Columns("idSupplier").Visible = False
            ' The id columns are hidden but kept, because the actions read supplier and
            ' certificate ids from the selected row's cells.
            grdCompleted.Columns("idCertif").Visible = False
            grdCompleted.Columns("idSupplier").Visible = False

            grdPendings.Columns("Title").HeaderText = "Επωνυμία"
            grdPendings.Columns("AFM").HeaderText = "Α.Φ.Μ."
            grdPendings.Columns("Address").HeaderText = "Διεύθυνση"
            grdPendings.Columns("DOY").HeaderText = "Δ.Ο.Υ."
            grdPendings.Columns("TaxSum").HeaderText = "Ποσό παρακρατηθέντος φόρου"
            ' The "C" format renders the amount as currency using the current culture.
            grdPendings.Columns("TaxSum").DefaultCellStyle.Format = "C"

            grdCompleted.Columns("DateCertif").HeaderText = "Ημερομηνία έκδοσης"
            grdCompleted.Columns("Title").HeaderText = "Επωνυμία"
            grdCompleted.Columns("AFM").HeaderText = "Α.Φ.Μ."
            grdCompleted.Columns("Address").HeaderText = "Διεύθυνση"
            grdCompleted.Columns("DOY").HeaderText = "Δ.Ο.Υ."
            grdCompleted.Columns("TaxAmount").HeaderText = "Ποσό παρακρατηθέντος φόρου"
            grdCompleted.Columns("TaxAmount").DefaultCellStyle.Format = "C"

            ' The issue date uses the shared FormatDateSimple pattern instead of a fixed format.
            grdCompleted.Columns("DateCertif").DefaultCellStyle.Format = FormatDateSimple

            'Read-only columns
            For Each dCol In grdPendings.Columns
                dCol.ReadOnly = True
            Next
            For Each dCol In grdCompleted.Columns
                dCol.ReadOnly = True
            Next

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub


    ''' <summary>
    ''' Creates a certificate for one supplier in the current budget. On success it reloads the
    ''' grids and offers to open the report for the new certificate.
    ''' </summary>
    Private Sub CreateTaxCertification(ByVal IdSupplier As Integer)
        Dim pBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim pSupplier As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
        Dim i As Integer = 0

        Exc = ""

        Try
            'Create the certificate
            pBudget.Value = Organization.Budget.IdBudget
            pSupplier.Value = IdSupplier
            cmdSP.CommandText = "usp_CreateTaxCertificate"
            cmdSP.Parameters.Add(pBudget) : cmdSP.Parameters.Add(pSupplier)

            Conn.Open()
            ' The scalar the procedure returns is implicitly converted to Integer and later passed
            ' to the report form as the certificate id.
            i = cmdSP.ExecuteScalar

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close() : cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)

        Else
            'Reload the grid
            LoadCertificates()

            'Ask if user wants to view the report
            If MsgBox("Η καταχώρηση της βεβαίωσης παρακράτησης φόρου ολοκληρώθηκε με επιτυχία." & vbCrLf & _
                      "θέλετε να εκτυπωθεί τώρα;", _
                      MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                ' The report opens only when no report form exists; otherwise the request does
                ' nothing and the existing report stays as it is.
                If fTaxCertifReport Is Nothing Then
                    fTaxCertifReport = New frmTaxCertifReport(i)
                    fTaxCertifReport.StartPosition = FormStartPosition.CenterScreen
                    fTaxCertifReport.MdiParent = fMain
                    fTaxCertifReport.Show()
                End If
            End If

        End If
    End Sub


    ''' <summary>
    ''' Deletes the certificate selected in the completed grid, item rows first and then the header
    ''' row, so no items are left for a removed certificate.
    ''' </summary>
    Private Sub DeleteCertificate()
        Dim drGet As DataGridViewRow = Nothing
        Dim idCertif As Integer = 0

        Exc = ""

        Try
            ' Throws if no row is selected. The menu enables Delete only for a single selection,
            ' and any exception is caught and reported.
            drGet = grdCompleted.SelectedRows(0)
            idCertif = drGet.Cells("idCertif").Value

            Conn.Open()
            cmdTXT.CommandText = "DELETE FROM tblTaxCertifItems WHERE idCertif=" & idCertif
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "DELETE FROM tblTaxCertif WHERE idCertif=" & idCertif
            cmdTXT.ExecuteNonQuery()

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close() : cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadCertificates() 'Reload the grid
        End If
    End Sub


    '***********************************************************************************
    '--- PAGE: Search 
    '***********************************************************************************

    'Clear Fields
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearFields()
    End Sub

    'Search
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        LoadCertificates()
    End Sub

    'DataGrid
    Private Sub grdCompleted_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdCompleted.DataBindingComplete
        'UnSelect first record
        grdCompleted.ClearSelection()
    End Sub

    ''' <summary>
    ''' Clearing the selection after each bind stops the first row from being preselected, which
    ''' would otherwise enable the menus.
    ''' </summary>
    Private Sub grdPendings_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdPendings.DataBindingComplete
        'UnSelect first record
        grdPendings.ClearSelection()
    End Sub


    '***********************************************************************************
    '--- PAGE: Pendings 
    '***********************************************************************************
    '----------------------
    'CLICKS
    '----------------------
    'Pendings
    Private Sub MNUPendings_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNUPendings.Opening
        ' Create is enabled only when exactly one pending row is selected and the user is an admin
        ' or a cash desk user; all operands are Boolean, so And/Or act logically.
        mnuCreateCertif.Enabled = (grdPendings.SelectedRows.Count = 1) And _
                                  (LoggedUser.IsAdmin Or LoggedUser.CashDesk)
    End Sub

    'Completed
    Private Sub MNUCompleted_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNUCompleted.Opening
        ' Viewing needs only a single selection, while deleting also requires the admin or cash
        ' desk role.
        mnuView.Enabled = (grdCompleted.SelectedRows.Count = 1)
        mnuDelete.Enabled = (grdCompleted.SelectedRows.Count = 1) And _
                            (LoggedUser.IsAdmin Or LoggedUser.CashDesk)
    End Sub


    '----------------------
    'MENU
    '----------------------
    'View
    Private Sub mnuView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView.Click
        ' Uses the same single-report check as after creation, passing the selected certificate's
        ' hidden id.
        If fTaxCertifReport Is Nothing Then
            fTaxCertifReport = New frmTaxCertifReport(grdCompleted.SelectedRows(0).Cells("idCertif").Value)
            fTaxCertifReport.StartPosition = FormStartPosition.CenterScreen
            fTaxCertifReport.MdiParent = fMain
            fTaxCertifReport.Show()
        End If
    End Sub


    'Delete
    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' Deletion happens only after the user confirms with Yes.
        If MsgBox("Πρόκειται να διαγραφεί οριστικά η επιλεγμένη βέβαίωση παρακράτησης φόρου." & vbCrLf & _
                  MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteCertificate()
        End If
    End Sub


    'Create Certificate
    Private Sub mnuCreateCertif_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateCertif.Click
        If MsgBox("Πρόκειται να καταχωρηθεί βέβαίωση παρακράτησης φόρου για τον επιλεγμένο προμηθευτή." & vbCrLf & _
                  MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ' The supplier id comes from the hidden idSupplier column of the single selected
            ' pending row.
            CreateTaxCertification(grdPendings.SelectedRows(0).Cells("idSupplier").Value)
        End If
    End Sub

End Class
