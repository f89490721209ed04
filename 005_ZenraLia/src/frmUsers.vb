''' <summary>
''' Lets a user list, view, create, edit and delete user accounts, and switch action logging on or
''' off for all users; the form runs as an MDI child of fMain. LoadUsers fills lstUsers and caches
''' every user row in tblUsers. Selecting one row sets SelUser and calls LoadUser to fill the edit
''' fields; clearing the selection calls Clear, which returns to new-record mode. SelUser being
''' Nothing marks a new record throughout FieldsValid and Save. Save validates against the cached
''' table, calls a stored procedure, then reloads the list, and isPopulating stops checkbox side
''' effects while fields are filled.
''' </summary>
Public Class frmUsers
    ''' <summary>
    ''' List item being edited: its Tag holds idUser and SubItems(1).Tag holds that user's log-entry
    ''' count. Nothing means a new record.
    ''' </summary>
    Dim SelUser As ListViewItem
    ''' <summary>
    ''' Snapshot of all users from the last LoadUsers. FieldsValid runs its cross-user checks
    ''' against it, so they reflect the database only as of that reload.
    ''' </summary>
    Dim tblUsers As DataTable
    ''' <summary>
    ''' True while LoadUser or LoadUsers copy database values into controls, so the cashDesk and
    ''' design handlers leave editData as stored.
    ''' </summary>
    Dim isPopulating As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Init()
        ' Runs in the constructor, so the list is filled before the Load event attaches the form
        ' to fMain.
        LoadUsers()
    End Sub

    Private Sub frmUsers_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Records this form as the active one before ButtonStates is called.
        ActivatedForm = Me
        ButtonStates()
    End Sub
    Private Sub frmUsers_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unregisters the form, re-enables the menu item that Load disabled, and drops the fUsers
        ' reference so the menu can open the form again.
        RemoveForm("fUsers")
        Deactivating()
        fMain.mnuUsers.Enabled = True
        fUsers = Nothing
    End Sub

    Private Sub frmUsers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl+N and Ctrl+S act only while the matching fMain toolbar button is enabled, so they
        ' follow the same gating as the buttons.
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then CreateNew()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Save()
        End If
    End Sub

    Private Sub frmUsers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = fMain
        fMain.mnuUsers.Enabled = False
        Me.Text = "Διαχείριση χρηστών (νέα εγγραφή)"
        LoadedForms.Add(Me, "fUsers")
        ' Starts the form in new-record mode with no user selected.
        Clear()
    End Sub

    Private Sub Clear()
        Dim li As ListViewItem
        ' Deselecting items can raise lstUsers_SelectedIndexChanged, which calls Clear for an
        ' empty selection.
        For Each li In lstUsers.Items
            li.Selected = False
        Next
        txtFullName.Text = ""
        txtPSW.Text = ""
        chkCashDesk.Checked = False
        chkDesign.Checked = False
        chkEditData.Checked = False
        chkIsActive.Checked = False
        chkIsAdmin.Checked = False
        ' A Nothing SelUser makes FieldsValid and Save treat the fields as a new account, and
        ' Delete stays disabled.
        SelUser = Nothing
        fMain.btnDelete.Enabled = False
        Me.Text = "Διαχείριση χρηστών (νέα εγγραφή)"
    End Sub

    ''' <summary>
    ''' Sets up a single-select details view with name, active and admin columns. It runs once,
    ''' before LoadUsers adds rows.
    ''' </summary>
    Private Sub Init()
        lstUsers.Items.Clear()
        lstUsers.View = View.Details
        lstUsers.GridLines = True
        lstUsers.FullRowSelect = True
        lstUsers.MultiSelect = False
        lstUsers.HideSelection = False

        lstUsers.Columns.Add("Ονοματεπώνυμο", 250, HorizontalAlignment.Left)
        lstUsers.Columns.Add("Ενεργό", 100, HorizontalAlignment.Left)
        lstUsers.Columns.Add("Διαχειριστής", 100, HorizontalAlignment.Left)
    End Sub

    ''' <summary>
    ''' Reads the full row for SelUser.Tag and copies it into the fields. If no row exists, Rows(0)
    ''' throws; the error is caught, logged and shown.
    ''' </summary>
    Private Sub LoadUser()
        Dim dr As DataRow = Nothing

        Exc = ""
        Try
            ' Finally also resets the flag, so a failure part-way through does not leave the
            ' checkbox handlers suppressed.
            isPopulating = True
            ClearDataset()
            ' The id comes from the item Tag, which LoadUsers sets from the idUser column.
            cmdTXT.CommandText = "SELECT idUser,FullName,PSW,isActive,isAdmin,cashDesk,editData,designers FROM tblUsers WHERE idUser=" & SelUser.Tag
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "user")

            dr = dsGen.Tables("user").Rows(0)

            txtFullName.Text = dr("FullName")
            txtPSW.Text = dr("PSW")
            chkCashDesk.Checked = dr("cashDesk")
            chkDesign.Checked = dr("designers")
            chkEditData.Checked = dr("editData")
            chkIsActive.Checked = dr("isActive")
            chkIsAdmin.Checked = dr("isAdmin")

            ' Delete is allowed only for a user with no log rows. For example, a user with 3
            ' entries in tblLog can be edited but not deleted.
            fMain.btnDelete.Enabled = (SelUser.SubItems(1).Tag = 0)

            Me.Text = "Διαχείριση χρηστών (επεξεργασία)"
            isPopulating = False

        Catch ex As Exception
            Exc = ex.Message
        Finally
            isPopulating = False
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list ordered by FullName, shows isActive and isAdmin as ΝΑΙ or ΟΧΙ, and sets
    ''' the logging button caption from EnableLogging.
    ''' </summary>
    Private Sub LoadUsers()
        Dim li As ListViewItem = Nothing
        Dim dr As DataRow = Nothing

        Exc = ""
        Try
            isPopulating = True
            lstUsers.Items.Clear()
            ClearDataset()
            ' The subquery counts each user's tblLog rows. PSW is fetched so that FieldsValid can
            ' check password uniqueness against tblUsers.
            cmdTXT.CommandText = "SELECT idUser,FullName,isActive,isAdmin,PSW,(SELECT COUNT(idUser) FROM tblLog WHERE idUser=U.idUser) AS UsedInLog FROM tblUsers AS U ORDER BY FullName"
            adGen.SelectCommand = cmdTXT
            Conn.Open()

            adGen.Fill(dsGen, "users")
            ' Kept for FieldsValid, which filters this table instead of querying the database.
            tblUsers = dsGen.Tables("users")
            For Each dr In tblUsers.Rows
                li = lstUsers.Items.Add(dr("FullName"))
                If dr("isActive") Then
                    li.SubItems.Add("ΝΑΙ")
                Else
                    li.SubItems.Add("ΟΧΙ")
                End If
                If dr("isAdmin") Then
                    li.SubItems.Add("ΝΑΙ")
                Else
                    li.SubItems.Add("ΟΧΙ")
                End If

                li.Tag = dr("idUser")
                ' LoadUser reads this count to decide whether Delete is enabled.
                li.SubItems(1).Tag = dr("UsedInLog")
            Next

            If EnableLogging Then
                btnLogging.Text = "Απενεργοποίηση καταγραφής ενεργειών για όλους τους χρήστες"
            Else
                btnLogging.Text = "Ενεργοποίηση καταγραφής ενεργειών για όλους τους χρήστες"
            End If
            isPopulating = False

        Catch ex As Exception
            Exc = ex.Message
        Finally
            isPopulating = False
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Sub CreateNew()
        Clear()
    End Sub

    ''' <summary>
    ''' Compares SelUser.Tag with LoggedUser.IdUser to refuse self-deletion, asks for confirmation,
    ''' deletes the account, then clears the form and reloads the list.
    ''' </summary>
    Public Sub Delete()
        If SelUser.Tag = LoggedUser.IdUser Then
            MsgBox("Δεν επιτρέπεται να διαγράψετε τον εαυτό σας.", MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If
        If MsgBox("Πρόκειται να διαγράψετε τον επιλεγμένο λογαριασμό χρήστη." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Exc = ""
        Try
            cmdTXT.CommandText = "DELETE FROM tblUsers WHERE idUser = " & SelUser.Tag
            Conn.Open()
            cmdTXT.ExecuteNonQuery()

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Clear drops SelUser, which points to an item whose row no longer exists, before
            ' LoadUsers rebuilds the list.
            Clear()
            LoadUsers()
        End If
    End Sub

    ''' <summary>
    ''' Collects every failed rule into one message rather than stopping at the first, shows it
    ''' once, and returns False if any rule failed.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim valid As Boolean = True
        Dim s As String = ""
        Dim dr As DataRow = Nothing
        Dim adm, act As Integer

        adm = 0 : act = 0

        If Trim$(txtFullName.Text).Length = 0 Then
            valid = False
            s &= "Το ονοματεπώνυμο είναι κενό." & vbCrLf
        End If

        ' Checks run on the trimmed text, so "  abc12 " counts as 5 characters and is rejected.
        ' The rights, uniqueness and admin checks run only when the password passes.
        If Trim$(txtPSW.Text).Length = 0 Then
            valid = False
            s &= "Το Συνθηματικό είναι κενό." & vbCrLf
        ElseIf Trim$(txtPSW.Text).Length < 6 Then
            valid = False
            s &= "Το Συνθηματικό έχει λιγότερους από έξι (6) χαρακτήρες." & vbCrLf
        Else
            ' Cash-desk and design rights both require edit rights. The CheckedChanged handlers
            ' further down enforce the same rule as the user clicks.
            If chkCashDesk.Checked And Not chkEditData.Checked Then
                valid = False
                s &= "Έχετε επιτρέψει πρόσβαση στο ταμείο αλλά δεν επιτρέψατε ενημερώσεις η/και διαγραφές." & vbCrLf
            End If

            If chkDesign.Checked And Not chkEditData.Checked Then
                valid = False
                s &= "Έχετε επιτρέψει τη σχεδίαση καταλόγου μελών, φίλων και υποδειγμάτων αποδείξεων είσπραξης, αλλά δεν επιτρέψατε ενημερώσεις η/και διαγραφές." & vbCrLf
            End If

            ' For a new user, the password is compared with every cached user. Single quotes are
            ' doubled so the text stays a literal inside the DataTable filter.
            If SelUser Is Nothing Then
                If tblUsers.Select("PSW='" & Trim$(txtPSW.Text).Replace("'", "''") & "'").Length > 0 Then
                    valid = False
                    s &= "Το Συνθηματικό έχει ήδη χρησιμοποιηθεί." & vbCrLf
                End If

                ' Keeps at least one active administrator. A non-admin newcomer needs an existing
                ' active admin. An inactive admin newcomer fails only when active users exist but
                ' none is admin: one active non-admin gives act=1 and adm=0, so the save is
                ' rejected.
                If Not chkIsAdmin.Checked Then
                    If tblUsers.Select("isAdmin=1 AND isActive=1").Length = 0 Then
                        valid = False
                        s &= "Τουλάχιστον ένας ενεργός χρήστης πρέπει να είναι διαχειριστής." & vbCrLf
                    End If

                ElseIf Not chkIsActive.Checked Then
                    For Each dr In tblUsers.Select("isActive=1")
                        act += 1
                        If dr("isAdmin") Then adm += 1
                    Next
                    If act > 0 And adm = 0 Then
                        valid = False
                        s &= "Τουλάχιστον ένας ενεργός χρήστης πρέπει να είναι διαχειριστής." & vbCrLf
                    End If
                End If
            Else
                ' When editing, the user's own row is excluded, so keeping the current password
                ' passes.
                If tblUsers.Select("idUser<>" & SelUser.Tag & " AND PSW='" & Trim$(txtPSW.Text).Replace("'", "''") & "'").Length > 0 Then
                    valid = False
                    s &= "Το Συνθηματικό έχει ήδη χρησιμοποιηθεί." & vbCrLf
                End If

                If Not chkIsAdmin.Checked Then
                    ' The edited user is excluded because this save removes their admin role, so
                    ' another active admin must already exist.
                    If tblUsers.Select("isAdmin=1 AND isActive=1 AND idUser <>" & SelUser.Tag).Length = 0 Then
                        valid = False
                        s &= "Τουλάχιστον ένας ενεργός χρήστης πρέπει να είναι διαχειριστής." & vbCrLf
                    End If

                ElseIf Not chkIsActive.Checked Then
                    ' Counts active users other than the one being edited, whose own row would
                    ' become inactive.
                    For Each dr In tblUsers.Select("isActive=1 AND idUser <>" & SelUser.Tag)
                        act += 1
                        If dr("isAdmin") Then adm += 1
                    Next
                    If act > 0 And adm = 0 Then
                        valid = False
                        s &= "Τουλάχιστον ένας ενεργός χρήστης πρέπει να είναι διαχειριστής." & vbCrLf
                    End If
                End If
            End If
        End If

        If Not valid Then
            MsgBox("Η αποθήκευση ακυρλωθηκε επειδή" & vbCrLf & s, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        Return valid
    End Function

    ''' <summary>
    ''' Validates, asks for confirmation, then calls usp_SaveUser. idUser is 0 when SelUser is
    ''' Nothing, otherwise the selected user's id.
    ''' </summary>
    Sub Save()
        If Not FieldsValid() Then Exit Sub
        If MsgBox("Να αποθηκευτεί ο λογαριασμός χρήστη;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Dim idUser As New VistaDB.Provider.VistaDBParameter("@idUser", VistaDB.VistaDBType.Int, 4, 1)
        Dim fullName As New VistaDB.Provider.VistaDBParameter("@FullName", VistaDB.VistaDBType.NVarChar, 100, 1)
        Dim PSW As New VistaDB.Provider.VistaDBParameter("@PSW", VistaDB.VistaDBType.NVarChar, 50, 1)
        Dim isActive As New VistaDB.Provider.VistaDBParameter("@isActive", VistaDB.VistaDBType.Bit, 1, 1)
        Dim isAdmin As New VistaDB.Provider.VistaDBParameter("@isAdmin", VistaDB.VistaDBType.Bit, 1, 1)
        Dim cashDesk As New VistaDB.Provider.VistaDBParameter("@cashDesk", VistaDB.VistaDBType.Bit, 1, 1)
        Dim editData As New VistaDB.Provider.VistaDBParameter("@editData", VistaDB.VistaDBType.Bit, 1, 1)
        Dim designers As New VistaDB.Provider.VistaDBParameter("@designers", VistaDB.VistaDBType.Bit, 1, 1)

        Exc = ""
        Try
            cmdSP.CommandText = "usp_SaveUser"

            cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() {idUser, fullName, PSW, isActive, isAdmin, cashDesk, editData, designers})
            If SelUser Is Nothing Then
                idUser.Value = 0
            Else
                idUser.Value = SelUser.Tag
            End If
            fullName.Value = Trim$(txtFullName.Text)
            PSW.Value = Trim$(txtPSW.Text)
            ' Each checkbox state goes through ToByte to fill its Bit parameter.
            isActive.Value = ToByte(chkIsActive.Checked)
            isAdmin.Value = ToByte(chkIsAdmin.Checked)
            cashDesk.Value = ToByte(chkCashDesk.Checked)
            editData.Value = ToByte(chkEditData.Checked)
            designers.Value = ToByte(chkDesign.Checked)

            Conn.Open()
            cmdSP.ExecuteNonQuery()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' The parameters are cleared even on failure. The cmdSP command is reused, and the
            ' next Save adds the same parameter names again.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            Clear()
            LoadUsers()
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation worded by the current state, then writes the opposite value to
    ''' enableLog on every tblConfig row.
    ''' </summary>
    Private Sub ChangeLoggingState()
        If EnableLogging Then
            If MsgBox("Πρόκειται να απενεργοποιηθεί η καταγραφή ενεργειών για όλους τους χρήστες. Μετά την ενέργεια αυτή δεν θα ενημερώνεται πλέον το αρχείο καταγραφής." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Πρόκειται να ενεργοποιηθεί η καταγραφή ενεργειών για όλους τους χρήστες. Μετά την ενέργεια αυτή θα ενημερώνεται το αρχείο καταγραφής για κάθε ένεργεια των χρηστών." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        Exc = ""
        Try
            If EnableLogging Then
                cmdTXT.CommandText = "UPDATE tblConfig SET enableLog=0"
            Else
                cmdTXT.CommandText = "UPDATE tblConfig SET enableLog=1"
            End If
            Conn.Open()
            cmdTXT.ExecuteNonQuery()
            ' The flag flips only after ExecuteNonQuery succeeds, so a failed update leaves
            ' EnableLogging matching the database.
            EnableLogging = Not EnableLogging

            If EnableLogging Then
                btnLogging.Text = "Απενεργοποίηση καταγραφής ενεργειών για όλους τους χρήστες"
            Else
                btnLogging.Text = "Ενεργοποίηση καταγραφής ενεργειών για όλους τους χρήστες"
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            If EnableLogging Then
                MsgBox("Η ενεργοποίηση καταγραφής ενεργειών ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Else
                MsgBox("Η καταγραφή ενεργειών απενεργοποιήθηκε.", MsgBoxStyle.Information, "Επιτυχία")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exactly one selected item loads that user; no selection resets to new-record mode.
    ''' </summary>
    Private Sub lstUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstUsers.SelectedIndexChanged
        If lstUsers.SelectedItems.Count = 1 Then
            SelUser = lstUsers.SelectedItems(0)
            LoadUser()
        Else
            Clear()
        End If
    End Sub

    Private Sub chkIsAdmin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsAdmin.CheckedChanged
        ' Checking the admin box disables the rights group.
        grpRights.Enabled = Not chkIsAdmin.Checked
    End Sub

    Private Sub btnLogging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogging.Click
        ChangeLoggingState()
    End Sub

    Private Sub chkCashDesk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCashDesk.CheckedChanged
        ' Checking cash desk also checks edit rights, matching FieldsValid's rule. This is skipped
        ' while isPopulating, so loaded values show exactly as stored.
        If Not isPopulating AndAlso chkCashDesk.Checked Then chkEditData.Checked = True
    End Sub

    Private Sub chkDesign_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDesign.CheckedChanged
        If Not isPopulating AndAlso chkDesign.Checked Then chkEditData.Checked = True
    End Sub
End Class
