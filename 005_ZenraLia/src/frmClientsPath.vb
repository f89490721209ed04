' Lets the user pick a data folder, then saves it as ClientsPath in the parameters XML file under
' the application data path. Once the path is saved, it makes sure a clients list file exists in
' that folder. If a local organization database is present, it registers that organization as a
' client and copies its database file into the folder. The chosen path travels from the
' folder-choosing handler to the save step in lblFolder.Tag. On success it enables main-form menus
' and closes, and closing clears the shared fClientsPath reference.
Imports Globals

Public Class frmClientsPath

    ''' <summary>
    ''' Picks which instruction text Load shows. The constructor sets it before InitializeComponent,
    ''' so it is ready by the time Load runs.
    ''' </summary>
    Private mNoPathFound As Boolean

#Region "Events"

    Public Sub New(ByVal NoPathFound As Boolean)
        mNoPathFound = NoPathFound
        InitializeComponent()
    End Sub

    Private Sub frmClientsPath_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Drops the shared reference to this form so it no longer points at a closed instance.
        fClientsPath = Nothing
    End Sub

    Private Sub frmClientsPath_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Save starts disabled and only a successful folder pick enables it, so SaveClientsPath
        ' always runs with a non-Nothing Tag.
        lnkChooseFolder.Enabled = True
        lnkSave.Enabled = False
        FLD.Description = "Επιλογή φακέλου τήρησης των αρχείων δεδομένων"
        lblFolder.Tag = Nothing

        If mNoPathFound Then
            Me.Text = "Δεν έχει οριστεί ο φάκελος τήρησης των αρχείων δεδομένων"
            lblInfo.Text = "Προσοχή!"
            lblInfo.Text &= vbNewLine & "Δεν έχει οριστεί ή δεν βρέθηκε ο φάκελος όπου θα τηρούνται τα αρχεία δεδομένων."
            lblInfo.Text &= vbNewLine & "Παρακαλούμε ακολουθήστε τα πιο κάτω βήματα για τον ορισμό του φακέλου."
            lblInfo.Text &= vbNewLine & vbNewLine & "Εάν θέλετε να λειτουργείτε το Passe-Partout αποκλειστικά σε αυτόν τον υπολογιστή, μπορείτε να δημιουργήσετε ή/και να επιλέξετε έναν φάκελο στον τοπικό σας δίσκο."
            lblInfo.Text &= vbNewLine & vbNewLine & "Εάν θέλετε να λειτουργήσετε το Passe-Partout σε περισσότερους υπολογιστές και να μοιράζεστε τα αρχεία δεδομένων, μπορείτε να δημιουργήσετε ή/και να επιλέξετε έναν κοινόχρηστο φάκελο σε υπολογιστή συνδεδεμένο στο τοπικό σας δίκτυο."
        Else
            Me.Text = "Επιλογή φακέλου τήρησης των αρχείων δεδομένων"
            ' This branch appends to the label's existing text instead of replacing it, so the
            ' designer text stays at the top.
            lblInfo.Text &= vbNewLine & "Παρακαλούμε ακολουθήστε τα πιο κάτω βήματα για τον ορισμό του φακέλου."
            lblInfo.Text &= vbNewLine & vbNewLine & "Εάν θέλετε να λειτουργείτε το Passe-Partout αποκλειστικά σε αυτόν τον υπολογιστή, μπορείτε να δημιουργήσετε ή/και να επιλέξετε έναν φάκελο στον τοπικό σας δίσκο."
            lblInfo.Text &= vbNewLine & vbNewLine & "Εάν θέλετε να λειτουργήσετε το Passe-Partout σε περισσότερους υπολογιστές και να μοιράζεστε τα αρχεία δεδομένων, μπορείτε να δημιουργήσετε ή/και να επιλέξετε έναν κοινόχρηστο φάκελο σε υπολογιστή συνδεδεμένο στο τοπικό σας δίκτυο."

            ' AndAlso skips the existence check when the path is empty. An existing path is only
            ' displayed; Save stays disabled until the user picks a folder again.
            If ClientsPath.Length > 0 AndAlso IO.Directory.Exists(ClientsPath) Then
                lblFolder.Text = ClientsPath
                lblFolder.Tag = ClientsPath
            End If
        End If
    End Sub

    Private Sub lnkChooseFolder_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkChooseFolder.LinkClicked

        If FLD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblFolder.Text = FLD.SelectedPath
            ' The Tag always ends in a backslash because later code appends file names directly.
            ' For example, C:\Data becomes C:\Data\, so the clients file resolves to
            ' C:\Data\dsClients.xsd.
            If Not FLD.SelectedPath.EndsWith("\") Then
                lblFolder.Tag = FLD.SelectedPath & "\"
            Else
                lblFolder.Tag = FLD.SelectedPath
            End If
            lnkSave.Enabled = True
        Else
            ' Cancelling the dialog clears the pending choice and disables Save again.
            lblFolder.Text = "..."
            lblFolder.Tag = Nothing
            lnkSave.Enabled = False
        End If
    End Sub

    Private Sub lnkSave_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSave.LinkClicked

        ' Only a Yes answer saves; the message shows the normalized Tag path.
        If MsgBox("Έχετε επιλέξει ως φάκελο τήρησης των αρχείων δεδομένων τη θέση" & vbNewLine & lblFolder.Tag & vbNewLine & "Θέλετε να αποθηκευτεί η επιλογή σας;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            SaveClientsPath()
        End If
    End Sub

#End Region

#Region "Save"

    Private Sub SaveClientsPath()

        ' Checks the folder again, since it may have been removed after it was chosen.
        If Not IO.Directory.Exists(lblFolder.Tag) Then
            MsgBox("Η θέση " & vbNewLine & lblFolder.Tag & vbNewLine & "δεν ήταν δυνατό να βρεθεί!", MsgBoxStyle.Exclamation, MSGActCancel)

        Else
            Dim dSetParams As dsParams = Nothing
            Dim FileNewParams As DataRow = Nothing
            Dim FileOrgRow As DataRow = Nothing

            ' Exc is reset here; an empty value after the Try is what marks success.
            Exc = ""

            Try
                dSetParams = New dsParams

                If IO.File.Exists(clsSettings.AppDataPath & "\dsParams.xsd") Then
                    dSetParams.ReadXml(clsSettings.AppDataPath & "\dsParams.xsd", XmlReadMode.Auto)

                    ' Only the first row of tblParams holds settings. An existing row is updated,
                    ' and a row is added only when the table is empty.
                    If dSetParams.Tables("tblParams").Rows.Count > 0 Then
                        dSetParams.Tables("tblParams").Rows(0).Item("ClientsPath") = Trim(lblFolder.Tag)
                    Else
                        FileNewParams = dSetParams.Tables("tblParams").NewRow
                        FileNewParams.Item("ClientsPath") = Trim(lblFolder.Tag)
                        dSetParams.Tables("tblParams").Rows.Add(FileNewParams)
                    End If

                Else
                    ' With no file yet, writing the empty dataset with its schema creates the
                    ' file, and reading it back prepares the table for the new row.
                    dSetParams.WriteXml(clsSettings.AppDataPath & "\dsParams.xsd", XmlWriteMode.WriteSchema)
                    dSetParams.ReadXml(clsSettings.AppDataPath & "\dsParams.xsd", XmlReadMode.Auto)

                    FileNewParams = dSetParams.Tables("tblParams").NewRow
                    FileNewParams.Item("ClientsPath") = Trim(lblFolder.Tag)
                    dSetParams.Tables("tblParams").Rows.Add(FileNewParams)

                End If

                dSetParams.WriteXml(clsSettings.AppDataPath & "\dsParams.xsd", XmlWriteMode.WriteSchema)
                ' The global path changes only after the parameters file has been written, so a
                ' failure there leaves it unchanged.
                ClientsPath = Trim(lblFolder.Tag)

                'CLIENTS' LIST
                If Not IO.File.Exists(ClientsPath & "dsClients.xsd") Then
                    ' A missing clients file is created the same way: an empty dataset is written
                    ' with its schema, then read into a fresh dataset.
                    ClientsList = New dsClients
                    ClientsList.WriteXml(ClientsPath & "dsClients.xsd", XmlWriteMode.WriteSchema)

                    ClientsList = New dsClients
                    ClientsList.ReadXml(ClientsPath & "dsClients.xsd", XmlReadMode.Auto)
                Else
                    ClientsList = New dsClients
                    ClientsList.ReadXml(ClientsPath & "dsClients.xsd", XmlReadMode.Auto)
                End If

                If IO.File.Exists(clsSettings.AppDataPath & "\assoc.vdb4") Then
                    ClearDataset()
                    ' Queries the first organization row from the local database in the
                    ' application data folder.
                    Conn.ConnectionString = "Data Source='" & clsSettings.AppDataPath & "\assoc.vdb4'"
                    cmdTXT.CommandText = "SELECT TOP 1 Title,AFM,DOY,Address FROM tblOrganization"
                    adGen.SelectCommand = cmdTXT
                    Conn.Open()
                    adGen.Fill(dsGen, "org")
                    Conn.Close()

                    If dsGen.Tables("org").Rows.Count > 0 Then
                        FileOrgRow = dsGen.Tables("org").Rows(0)

                        ' Doubles single quotes so the filter stays valid; an AFM of O'X becomes
                        ' 'O''X'. The row is added only when no client has this AFM, so repeated
                        ' saves add no duplicates.
                        If ClientsList.Tables("tblClients").Select("AFM='" & CStr(FileOrgRow("AFM")).Replace("'", "''") & "'").Length = 0 Then
                            FileNewParams = ClientsList.Tables("tblClients").NewRow
                            FileNewParams("AFM") = FileOrgRow("AFM")
                            FileNewParams("DOY") = FileOrgRow("DOY")
                            FileNewParams("Title") = FileOrgRow("Title")
                            FileNewParams("Address") = FileOrgRow("Address")
                            ClientsList.Tables("tblClients").Rows.Add(FileNewParams)
                            ' Copies the database into the data folder, overwriting any existing
                            ' file, and names it by AFM. For example, AFM 123 gives
                            ' C:\Data\123.vdb4.
                            IO.File.Copy(clsSettings.AppDataPath & "\assoc.vdb4", ClientsPath & FileOrgRow("AFM") & ".vdb4", True)
                            ClientsList.WriteXml(ClientsPath & "dsClients.xsd", XmlWriteMode.WriteSchema)
                        End If
                    End If

                End If

                ' Reloads the list from disk so the shared dataset matches the written file.
                ClientsList = New dsClients
                ClientsList.ReadXml(ClientsPath & "dsClients.xsd", XmlReadMode.Auto)


                ' The Connect menu follows whether the saved folder exists.
                fMain.mnuConnect.Enabled = IO.Directory.Exists(ClientsPath)

            Catch exp As Exception
                ' Only the message is kept, and anything written before the failure stays on disk.
                Exc = exp.Message
            End Try

            If Exc.Length > 0 Then
                LogError(New StackTrace, Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Else
                ' This branch runs on success; Me.Close raises FormClosing, which clears
                ' fClientsPath.
                fMain.mnuFile.Enabled = True
                MsgBox("Η αποθήκευση των επιλογών σας ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
                Me.Close()
            End If
        End If
    End Sub

#End Region
End Class
