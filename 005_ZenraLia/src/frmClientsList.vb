' Lets the user pick, open, create, import, edit, delete and turn into templates the client data
' files, each stored as ClientsPath plus the client's AFM plus ".vdb4". The list is read from the
' tblClients table of the shared ClientsList dataset, and every change to that table is saved to
' dsClients.xsd through WriteXml with schema. The list item's Tag holds the AFM, which is the key
' for row lookups and file names alike. Most methods use the shared Exc string the same way: clear
' it, set it in Catch, then log it and show it after the Try. Database work goes through the
' shared Conn and cmdTXT objects, which OpenClient rebuilds each time a client is opened.
Imports Globals

Public Class frmClientsList
    ''' <summary>
    ''' The column of the last sort, kept between clicks so SortListItems can be given it back and
    ''' can return the one to keep next.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    ''' <summary>
    ''' The single selected list row, or Nothing when none or more than one is selected; the edit,
    ''' open, delete and template actions read the AFM from its Tag.
    ''' </summary>
    Private SelClient As ListViewItem

    Private Sub frmClientsList_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Marks this form as the active one before the button states are refreshed, so
        ' ButtonStates sees this form.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmClientsList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The connect menu item was disabled in Load; it is enabled again only when no client was
        ' loaded, so the item stays off once a client is open.
        If (ClientLoaded = False) Then fMain.mnuConnect.Enabled = True
        RemoveForm("fClientsList")
        Deactivating()
    End Sub

    Private Sub frmClientsList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers the form under the key "fClientsList", the same key FormClosing removes, and
        ' disables the connect menu item while this form is open.
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fClientsList")
        fMain.mnuConnect.Enabled = False
        ClientLoaded = False
        Me.Text = "Σύνδεση"
        SelClient = Nothing
        ' Init must run before LoadClients, because LoadClients adds sub-items for the four
        ' columns that Init creates.
        Call Init()
        Call LoadClients()
    End Sub

    Private Sub Init()
        ' The import dialog accepts a single file and shows only .vdb4 data files.
        OFL.Title = "Επιλογή αρχείου δεδομένων για εισαγωγή"
        OFL.Filter = "Αρχείο δεδομένων|*.vdb4"
        OFL.FileName = ""
        OFL.Multiselect = False

        lstClients.View = View.Details
        lstClients.FullRowSelect = True
        lstClients.MultiSelect = False
        lstClients.GridLines = True
        ' Keeps the selected row highlighted after focus moves to the filter boxes or the menu.
        lstClients.HideSelection = False
        lstClients.Columns.Add("Επωνυμία", 290, HorizontalAlignment.Left)
        lstClients.Columns.Add("Α.Φ.Μ.", 80, HorizontalAlignment.Left)
        lstClients.Columns.Add("Δ.Ο.Υ.", 160, HorizontalAlignment.Left)
        lstClients.Columns.Add("Διεύθυνση", 210, HorizontalAlignment.Left)
        ClientLoaded = False
    End Sub

    ''' <summary>
    ''' Builds the row filter for DataTable.Select from the three filter boxes, joined with AND,
    ''' each a contains-match on trimmed text with single quotes doubled. For example, title "O'Ne"
    ''' and AFM "12" give "Title LIKE '%O''Ne%' AND AFM LIKE '%12%'". When all boxes are blank it
    ''' returns an empty string, and Select then returns every row.
    ''' </summary>
    Private Function GetSQL() As String
        Dim Cond As String = ""
        If (Trim(txtTitle.Text).Length > 0) Then
            Cond = Cond & "Title LIKE '%" & Trim(txtTitle.Text).Replace("'", "''") & "%'"
        End If
        If (Trim(txtAFM.Text).Length > 0) Then
            If (Cond.Length = 0) Then
                Cond = Cond & "AFM LIKE '%" & Trim(txtAFM.Text).Replace("'", "''") & "%'"
            Else
                Cond = Cond & " AND AFM LIKE '%" & Trim(txtAFM.Text).Replace("'", "''") & "%'"
            End If
        End If
        If (Trim(txtDOY.Text).Length > 0) Then
            If (Cond.Length = 0) Then
                Cond = Cond & "DOY LIKE '%" & Trim(txtDOY.Text).Replace("'", "''") & "%'"
            Else
                Cond = Cond & " AND DOY LIKE '%" & Trim(txtDOY.Text).Replace("'", "''") & "%'"
            End If
        End If
        Return Cond
    End Function


    ''' <summary>
    ''' Refills the list from tblClients using the GetSQL filter, sorted by Title ascending; any
    ''' failure, such as a bad filter expression, is logged and shown, and the list is left as far
    ''' as it was filled.
    ''' </summary>
    Private Sub LoadClients()
        Dim Str As String
        Dim ClientsRow As DataRow = Nothing
        Dim ClientsRows() As DataRow = Nothing
        Dim ClientsItem As ListViewItem = Nothing

        Str = ""
        Exc = ""
        Try
            lstClients.Items.Clear()
            ClientsRows = ClientsList.Tables("tblClients").Select(GetSQL, "Title ASC")
            For Each ClientsRow In ClientsRows
                ' Line breaks in the title become spaces so each client fits on one row, then one
                ' pass turns double spaces into single ones: "A" CR LF "B" becomes "A  B" and then
                ' "A B".
                Str = ClientsRow.Item("Title")
                Str = Str.Replace(vbCr, " ")
                Str = Str.Replace(vbLf, " ")
                Str = Str.Replace(vbCrLf, " ")
                Str = Str.Replace("  ", " ")
                ClientsItem = lstClients.Items.Add(Str)
                ClientsItem.SubItems.Add(ClientsRow.Item("AFM"))
                ClientsItem.SubItems.Add(ClientsRow.Item("DOY"))
                ClientsItem.SubItems.Add(ClientsRow.Item("Address"))
                ' The AFM in the Tag is what every other action uses to find the row and the .vdb4
                ' file.
                ClientsItem.Tag = ClientsRow.Item("AFM")
            Next
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Opens the new-database dialog modally; that dialog is expected to call CreateClient, which
    ''' closes it through fNewDatabase on success.
    ''' </summary>
    Public Sub CreateNew()
        Try
            fNewDatabase = New frmNewDatabase()
            fNewDatabase.StartPosition = FormStartPosition.CenterScreen
            fNewDatabase.ShowDialog()
            Exc = ""
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If (Exc.Length > 0) Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes the client only if its .vdb4 file exists. In that case
    ''' the registry row is removed and dsClients.xsd saved before the data file itself is deleted.
    ''' If the file is missing, nothing changes but the list is still reloaded.
    ''' </summary>
    Public Sub Delete()
        If (MsgBox("Προσοχή!" & vbCrLf & _
            "Έχετε επιλέξει την οριστική διαγραφή του αρχείου δεδομένων με Α.Φ.Μ.: " & SelClient.Tag & vbCrLf & MSGSure, _
            MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No) Then
            Exit Sub
        End If
        Dim rowDel As DataRow = Nothing
        Exc = ""
        Try
            If (IO.File.Exists(ClientsPath & CStr(SelClient.Tag) & ".vdb4") = True) Then
                ' Select returns every row with this AFM and the first is taken; with no match,
                ' indexing (0) throws and the error is reported through Exc.
                rowDel = ClientsList.Tables("tblClients").Select("AFM='" & CStr(SelClient.Tag).Replace("'", "''") & "'")(0)
                ClientsList.Tables("tblClients").Rows.Remove(rowDel)
                ClientsList.WriteXml(ClientsPath & "dsClients.xsd", System.Data.XmlWriteMode.WriteSchema)
                IO.File.Delete(ClientsPath & CStr(SelClient.Tag) & ".vdb4")
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If (Exc.Length > 0) Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadClients()
        End If
    End Sub

    ''' <summary>
    ''' Saves edited Title, DOY and Address both inside the client's .vdb4 file and in the registry
    ''' row, then refreshes the list and closes the edit dialog opened by EditClient. Returns False,
    ''' with no message, when the data file does not exist; returns False after showing the error
    ''' when any step fails.
    ''' </summary>
    Public Function UpdateClient(ByVal ClientRow As DataRow) As Boolean
        Dim rowVDB As DataRow = Nothing
        Dim rowDS As DataRow = Nothing
        Dim Title As String = ""
        Dim DOY As String = ""
        Dim Address As String = ""
        Dim Result As Boolean

        Exc = ""

        Try
            If (IO.File.Exists(ClientsPath & ClientRow.Item("AFM") & ".vdb4")) Then
                Title = ClientRow.Item("Title")
                DOY = ClientRow.Item("DOY")
                Address = ClientRow.Item("Address")
                Title = Trim(Title)
                DOY = Trim(DOY)
                Address = Trim(Address)
                ' Quotes are doubled only in the copies used to build the SQL text; the registry
                ' row below gets the original values.
                Title = Title.Replace("'", "''")
                DOY = DOY.Replace("'", "''")
                Address = Address.Replace("'", "''")
                Call ClearDataset()
                Conn.ConnectionString = "Data Source='" + ClientsPath & ClientRow.Item("AFM") & ".vdb4" + "'"
                ' The UPDATE has no WHERE clause, so every row of tblOrganization in the client
                ' file gets the new values.
                cmdTXT.CommandText = "UPDATE tblOrganization SET Title='" & Title & "',DOY='" & DOY & "',Address='" & Address & "'"
                Conn.Open()
                cmdTXT.ExecuteNonQuery()
                Conn.Close()
                ' The registry row is changed only after the database update succeeded, so a
                ' failed UPDATE leaves both places unchanged.
                rowVDB = ClientsList.Tables("tblClients").Select("AFM='" & CStr(ClientRow.Item("AFM")).Replace("'", "''") & "'")(0)
                rowVDB.Item("Title") = ClientRow.Item("Title")
                rowVDB.Item("DOY") = ClientRow.Item("DOY")
                rowVDB.Item("Address") = ClientRow.Item("Address")
                ClientsList.WriteXml(ClientsPath & "dsClients.xsd", System.Data.XmlWriteMode.WriteSchema)
                Result = True
            End If
        Catch ex As Exception
            Exc = ex.Message
            ' The connection may still be open if ExecuteNonQuery threw, so it is closed here so
            ' the next use of the shared Conn is not left with an open connection.
            If (Conn IsNot Nothing AndAlso Conn.State <> ConnectionState.Closed) Then Conn.Close()
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf (Result) Then
            LoadClients()
            fEditClient.Close()
            MsgBox("Η ενημέρωση ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Looks up the selected client's registry row by AFM and passes it to the edit dialog, shown
    ''' modally; does nothing when no row is selected.
    ''' </summary>
    Private Sub EditClient()
        If (SelClient Is Nothing) Then Exit Sub
        Dim ClientRow As DataRow = Nothing
        Try
            ClientRow = ClientsList.Tables("tblClients").Select("AFM='" & CStr(SelClient.Tag).Replace("'", "''") & "'")(0)
            fEditClient = New frmEditClient(ClientRow)
            fEditClient.StartPosition = FormStartPosition.CenterScreen
            fEditClient.ShowDialog()
            Exc = ""
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If (Exc.Length > 0) Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Imports the .vdb4 file chosen in OFL after confirmation. It reads the first tblOrganization
    ''' row of that file to get the client's AFM, then copies the file to ClientsPath under that AFM
    ''' and adds or updates the registry row. An AFM already in the list is replaced only if the
    ''' user agrees.
    ''' </summary>
    Private Sub ImportDataFile()
        Dim ImpFile As String
        Dim ClientRow As DataRow = Nothing
        Dim ClientOrgRow As DataRow = Nothing
        Dim Inserted As Boolean = False

        ImpFile = OFL.FileName
        If (MsgBox("Έχετε επιλέξει το αρχείο δεδομένων " & vbCrLf & OFL.FileName & vbCrLf & ("Θέλετε να γίνει εισαγωγή του αρχείου;"), MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No) Then Exit Sub
        Exc = ""
        Try
            If (IO.File.Exists(OFL.FileName)) Then
                Call ClearDataset()
                Conn.ConnectionString = "Data Source='" & OFL.FileName & "'"
                ' Only the first organization row is read; its AFM decides the new file name and
                ' registry key.
                cmdTXT.CommandText = "SELECT TOP 1 Title,AFM,DOY,Address FROM tblOrganization"
                adGen.SelectCommand = cmdTXT
                Conn.Open()
                adGen.Fill(dsGen, "org")
                Conn.Close()
                ' The AFM becomes part of a file path, so a value with characters not allowed in
                ' file names is treated like a file without usable details.
                If (dsGen.Tables("org").Rows.Count > 0 AndAlso IsPlainFileName(CStr(dsGen.Tables("org").Rows(0).Item("AFM")))) Then
                    ClientOrgRow = dsGen.Tables("org").Rows(0)
                    If (ClientsList.Tables("tblClients").Select("AFM='" & CStr(ClientOrgRow.Item("AFM")).Replace("'", "''") & "'").Length = 0) Then
                        ClientRow = ClientsList.Tables("tblClients").NewRow()
                        ClientRow.Item("AFM") = ClientOrgRow.Item("AFM")
                        ClientRow.Item("DOY") = ClientOrgRow.Item("DOY")
                        ClientRow.Item("Title") = ClientOrgRow.Item("Title")
                        ClientRow.Item("Address") = ClientOrgRow.Item("Address")
                        ' Copy overwrites, since a leftover .vdb4 with this AFM may exist without
                        ' a registry row.
                        IO.File.Copy(OFL.FileName, ClientsPath & ClientOrgRow.Item("AFM") & ".vdb4", True)
                        ClientsList.Tables("tblClients").Rows.Add(ClientRow)
                        ClientsList.WriteXml(ClientsPath & "dsClients.xsd", System.Data.XmlWriteMode.WriteSchema)
                        Inserted = True
                    Else
                        If (MsgBox("Το αρχείο δεδομένων που επιλέξατε για εισαγωγή περιέχει την επωνυμία : " & _
                            ClientOrgRow.Item("Title") & " με Α.Φ.Μ.: " & ClientOrgRow.Item("AFM") & ", η οποία υπάρχει ήδη στον κατάλογο." & _
                            vbCrLf & "Θέλετε να γίνει αντικατάσταση του υπάρχοντος αρχείου δεδομένων με αυτό που επιλέξατε για εισαγωγή;", _
                            MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes) Then
                            ' Re-setting AFM on the row found by that same AFM leaves the key
                            ' unchanged; only DOY, Title and Address take new values.
                            ClientRow = ClientsList.Tables("tblClients").Select("AFM='" & CStr(ClientOrgRow.Item("AFM")).Replace("'", "''") & "'")(0)
                            ClientRow.Item("AFM") = ClientOrgRow.Item("AFM")
                            ClientRow.Item("DOY") = ClientOrgRow.Item("DOY")
                            ClientRow.Item("Title") = ClientOrgRow.Item("Title")
                            ClientRow.Item("Address") = ClientOrgRow.Item("Address")
                            IO.File.Copy(OFL.FileName, ClientsPath & ClientOrgRow.Item("AFM") & ".vdb4", True)
                            ClientsList.WriteXml(ClientsPath & "dsClients.xsd", System.Data.XmlWriteMode.WriteSchema)
                            Inserted = True
                        End If
                    End If
                Else
                    MsgBox("Το αρχείο δεδομένων που επιλέξατε δεν περιέχει τα στοιχεία (Επωνυμία, Α.Φ.Μ. και Δ.Ο.Υ.).", MsgBoxStyle.Exclamation, MSGActCancel)
                End If
            Else
                MsgBox("Το αρχείο δεδομένων που επιλέξατε δεν ήταν δυνατό να βρεθεί.", MsgBoxStyle.Exclamation, MSGActCancel)
            End If
        Catch ex As Exception
            Exc = ex.Message
            If (Conn IsNot Nothing AndAlso Conn.State <> ConnectionState.Closed) Then Conn.Close()
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' The list is reloaded only when a row was added or replaced, so declining the replace
            ' prompt ends silently.
            If (Inserted = True) Then
                LoadClients()
                MsgBox("Η εισαγωγή του αρχείου δεδομένων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            End If
        End If
    End Sub

    ''' <summary>
    ''' True when Name holds none of the characters the platform forbids in file names: "123456789"
    ''' passes, "12/34" fails because '/' is forbidden.
    ''' </summary>
    Private Function IsPlainFileName(ByVal Name As String) As Boolean
        Return Name.IndexOfAny(IO.Path.GetInvalidFileNameChars()) < 0
    End Function

    ''' <summary>
    ''' Builds a new client data file from a template and registers it. The temp folder is emptied,
    ''' an empty database is taken as assoc.vdb4 from the zip given by GetAbstractDatabase, and the
    ''' template XML is imported into it. The result is then copied to ClientsPath under the AFM and
    ''' given a fresh organization row. Template.SubItems(1).Tag = True means the XML comes from a
    ''' resource zip named by Template.Tag; otherwise Template.Tag is a file name under
    ''' TemplatesPath.
    ''' </summary>
    Public Sub CreateClient(ByVal Title As String, ByVal AFM As String, ByVal DOY As String, ByVal Address As String, ByVal Template As ListViewItem)
        If (Not System.IO.Directory.Exists(clsSettings.TempPath)) Then
            System.IO.Directory.CreateDirectory(clsSettings.TempPath)
        End If

        If (MsgBox("Έχετε επιλέξει τη δημιουργία νέου αρχείου δεδομένων για την επωνυμία: " & Title & " και Α.Φ.Μ.: " & AFM & vbCrLf & MSGSure, _
            MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No) Then Exit Sub
        Dim fsX As System.IO.FileStream = Nothing
        Dim dda As VistaDB.DDA.IVistaDBDDA = Nothing
        Dim db As VistaDB.DDA.IVistaDBDatabase = Nothing
        ' The database is assembled in the temp folder under the AFM name and copied to
        ' ClientsPath only after the import succeeds.
        Dim TempDBPath As String = clsSettings.TempPath & "\" & AFM & ".vdb4"
        Dim TempSetPath As String = clsSettings.TempPath & "\" & AFM & ".zip"
        Dim rowVDB As DataRow = Nothing
        Dim Created As Boolean = False
        Dim sxmlFile As String = ""
        Dim aZipStream As Byte()
        Dim ZipEntryX As Ionic.Zip.ZipEntry = Nothing
        Dim ZipEntrySet As Ionic.Zip.ZipEntry = Nothing
        Dim fsSet As System.IO.FileStream = Nothing
        Dim aZipStreamSet As Byte() = Nothing
        Dim strTemp As String
        Exc = ""
        Try
            ' Every file in the temp folder is deleted first and again at the end, so extracted
            ' files from an earlier run cannot be picked up by the name checks below.
            Dim Files As String() = System.IO.Directory.GetFiles(clsSettings.TempPath)
            For Each strTemp In Files
                System.IO.File.Delete(strTemp)
            Next
            If (Template.SubItems(1).Tag = True) Then
                sxmlFile = clsSettings.TempPath + "\" & Template.Tag & ".zip"
                aZipStream = DocRes.clsDocuments.GetZipStream(CStr(Template.Tag))
                fsX = New System.IO.FileStream(sxmlFile, System.IO.FileMode.Create)
                fsX.Write(aZipStream, 0, aZipStream.Length)
                fsX.Close()
                Using zz As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile(sxmlFile)
                    For Each ZipEntryX In zz
                        ' Only the entry named after the template tag plus ".xml" is extracted; if
                        ' the resource zip has no such entry, Created stays False and the failure
                        ' message is shown.
                        If (ZipEntryX.FileName.Equals(CStr(Template.Tag) + ".xml")) Then
                            Call ZipEntryX.Extract(clsSettings.TempPath, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                            aZipStreamSet = DocRes.clsDocuments.GetAbstractDatabase()
                            fsSet = New System.IO.FileStream(TempSetPath, System.IO.FileMode.Create)
                            fsSet.Write(aZipStreamSet, 0, aZipStreamSet.Length)
                            fsSet.Close()
                            Using z As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile(TempSetPath)
                                For Each ZipEntrySet In z
                                    If (ZipEntrySet.FileName.Equals("assoc.vdb4")) Then
                                        ZipEntrySet.Extract(clsSettings.TempPath, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                                        System.IO.File.Copy(clsSettings.TempPath & "\assoc.vdb4", TempDBPath, True)
                                        dda = VistaDB.DDA.VistaDBEngine.Connections.OpenDDA()
                                        db = dda.OpenDatabase(TempDBPath, VistaDB.VistaDBDatabaseOpenMode.ExclusiveReadWrite, Nothing)
                                        Try
                                            ' The Finally closes the exclusively opened database
                                            ' even when the import fails, releasing the file so
                                            ' the temp cleanup can delete it on a later run.
                                            db.ImportXml(clsSettings.TempPath & "\" & CStr(Template.Tag) & ".xml", VistaDB.DDA.VistaDBXmlReadMode.AutoDetect, True)
                                        Finally
                                            db.Close()
                                        End Try
                                        Created = True
                                        Exit For
                                    End If
                                Next
                            End Using
                            ' Stops the outer scan once the matching template entry has been
                            ' handled, whether or not assoc.vdb4 was found.
                            Exit For
                        End If
                    Next
                End Using
            ElseIf (IO.File.Exists(clsSettings.TemplatesPath & "\" & Template.Tag.ToString()) = True) Then
                aZipStreamSet = DocRes.clsDocuments.GetAbstractDatabase()
                fsSet = New System.IO.FileStream(TempSetPath, System.IO.FileMode.Create)
                fsSet.Write(aZipStreamSet, 0, aZipStreamSet.Length)
                fsSet.Close()
                Using z As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile(TempSetPath)
                    For Each ZipEntrySet In z
                        If (ZipEntrySet.FileName.Equals("assoc.vdb4")) Then
                            ZipEntrySet.Extract(clsSettings.TempPath, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                            System.IO.File.Copy(clsSettings.TempPath & "\assoc.vdb4", TempDBPath, True)
                            dda = VistaDB.DDA.VistaDBEngine.Connections.OpenDDA()
                            db = dda.OpenDatabase(TempDBPath, VistaDB.VistaDBDatabaseOpenMode.ExclusiveReadWrite, Nothing)
                            Try
                                db.ImportXml(clsSettings.TemplatesPath & "\" & Template.Tag.ToString(), VistaDB.DDA.VistaDBXmlReadMode.AutoDetect, True)
                            Finally
                                db.Close()
                            End Try
                            Created = True
                            Exit For
                        End If
                    Next
                End Using
            End If
            If (Created) Then
                rowVDB = ClientsList.Tables("tblClients").NewRow
                rowVDB.Item("AFM") = AFM
                rowVDB.Item("DOY") = DOY
                rowVDB.Item("Title") = Title
                rowVDB.Item("Address") = Address
                ' The registry row is added before the file is copied and the organization row
                ' written; dsClients.xsd is saved only after those steps succeed.
                ClientsList.Tables("tblClients").Rows.Add(rowVDB)
                IO.File.Copy(TempDBPath, ClientsPath & AFM & ".vdb4", True)
                Conn.ConnectionString = "Data Source='" + ClientsPath & AFM & ".vdb4'"
                Conn.Open()
                ' Any organization rows brought in by the template are removed, so the file holds
                ' exactly one row with the entered details plus the fixed default numbers below.
                cmdTXT.CommandText = "DELETE FROM tblOrganization"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "INSERT INTO tblOrganization (Title,AFM,DOY,Address,idAPDStart,idIncomeStart,idOutcomeStart,idMemberStart,TaxPercent,StampPercent,APDSalesLimit,APDServicesLimit,APDTotLimit)" & _
                    " VALUES('" & Title.Replace("'", "''") & "','" & AFM.Replace("'", "''") & "','" & DOY.Replace("'", "''") & "','" & Address.Replace("'", "''") & "',1,1,1,1,20,1.2,6000,5000,6000)"
                cmdTXT.ExecuteNonQuery()
                Conn.Close()
                ClientsList.WriteXml(ClientsPath & "dsClients.xsd", System.Data.XmlWriteMode.WriteSchema)
                System.IO.File.Delete(TempDBPath)
            End If
            ' The temp folder is emptied again, removing the extracted zip contents and the temp
            ' database copy.
            Files = System.IO.Directory.GetFiles(clsSettings.TempPath)
            For Each strTemp In Files
                System.IO.File.Delete(strTemp)
            Next
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' With no error but Created False, no template XML or no assoc.vdb4 entry was found,
            ' so the new-database dialog stays open for another try.
            If (Created) Then
                LoadClients()
                fNewDatabase.Close()
                MsgBox("Το αρχείο δεδομένων δημιουργήθηκε με επιτυχία", MsgBoxStyle.Information, "Επιτυχία")
            Else
                MsgBox("Το αρχείο δεδομένων δεν ήταν δυνατό να δημιουργηθεί!" & vbCrLf & "Πιθανόν να μην βρέθηκε το αρχείο διαμόρφωσης.", MsgBoxStyle.Exclamation, "Αποτυχία")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns the selected client's data file into a reusable template. It copies the file to the
    ''' temp folder, empties its transactional tables, exports every table with schema and data as
    ''' XML into TemplatesPath, and adds a row to the tblTemplates table of DataTemplates, which is
    ''' saved to dsTemplates.xsd. KeepSuppliers False also empties LookupSuppliers.
    ''' </summary>
    Public Sub CreateTemplate(ByVal Template As String, ByVal Description As String, ByVal KeepSuppliers As Boolean)
        Dim rowVDB As DataRow = Nothing
        Dim rowTemplate As DataRow = Nothing
        Dim StrName As String = ""
        Dim TempDBName As String = ""
        Dim dda As VistaDB.DDA.IVistaDBDDA = Nothing
        Dim db As VistaDB.DDA.IVistaDBDatabase = Nothing
        Dim TempTable As String = ""
        Exc = ""
        Try
            rowVDB = ClientsList.Tables("tblClients").Select("AFM='" & CStr(SelClient.Tag).Replace("'", "''") & "'")(0)
            If (IO.File.Exists(ClientsPath & rowVDB.Item("AFM") & ".vdb4") = True) Then
                ' Both names come from the current file time, so repeated runs get new names; the
                ' two calls may give different numbers, and only StrName is recorded in the
                ' template row.
                StrName = DateTime.Now.ToFileTime().ToString() + ".xml"
                TempDBName = DateTime.Now.ToFileTime().ToString() + ".vdb4"
                rowTemplate = DataTemplates.Tables("tblTemplates").NewRow()
                rowTemplate.Item("Title") = Template
                rowTemplate.Item("Description") = Description
                rowTemplate.Item("FileName") = StrName
                ' The work is done on a temp copy, so the client's own data file is never changed
                ' by the deletes below.
                System.IO.File.Copy(ClientsPath & rowVDB.Item("AFM") & ".vdb4", clsSettings.TempPath & "\" & TempDBName, True)
                Conn.ConnectionString = "Data Source='" & _
                clsSettings.TempPath & "\" & TempDBName & "'"
                Conn.Open()
                If (KeepSuppliers = False) Then
                    cmdTXT.CommandText = "DELETE FROM LookupSuppliers"
                    cmdTXT.ExecuteNonQuery()
                End If
                ' Only in/out groups tied to a budget (idBudget > 0) are removed; the other lookup
                ' groups stay in the template.
                cmdTXT.CommandText = "DELETE FROM LookupInOutGroups WHERE idBudget > 0"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblAPDs"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblBills"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblBudgetCodes"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblBudgetModificationDecisions"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblBudgetModifications"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblBudgets"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblFundSources"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblIncomes"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblMembers"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblOutcomes"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblRestAnalysis"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblTAX"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM tblUsers"
                cmdTXT.ExecuteNonQuery()
                ' tblOrganization is emptied too; CreateClient writes a fresh organization row
                ' into each database built from a template.
                cmdTXT.CommandText = "DELETE FROM tblOrganization"
                cmdTXT.ExecuteNonQuery()
                Conn.Close()
                dda = VistaDB.DDA.VistaDBEngine.Connections.OpenDDA()
                db = dda.OpenDatabase(clsSettings.TempPath & "\" & TempDBName, VistaDB.VistaDBDatabaseOpenMode.ExclusiveReadWrite, Nothing)
                ' Every table name is added to the transfer list so the export carries all tables,
                ' including the emptied ones with their schema.
                For Each TempTable In db.GetTableNames()
                    Call db.AddToXmlTransferList(TempTable)
                Next
                db.ExportXml(clsSettings.TemplatesPath & "\" & StrName, VistaDB.DDA.VistaDBXmlWriteMode.ExportSchemaAndData)
                db.Close()
                ' The template row is added only after the export succeeds, so a failed export
                ' leaves no row pointing at a missing XML file.
                DataTemplates.Tables("tblTemplates").Rows.Add(rowTemplate)
                DataTemplates.WriteXml(clsSettings.TemplatesPath & "\dsTemplates.xsd", System.Data.XmlWriteMode.WriteSchema)
                System.IO.File.Delete(clsSettings.TempPath & "\" & TempDBName)
            Else
                MsgBox("Το αρχείο δεδομένων δεν βρέθηκε!", MsgBoxStyle.Exclamation, MSGActCancel)
            End If
        Catch ex As Exception
            Exc = ex.Message
            If (Conn IsNot Nothing AndAlso Conn.State <> ConnectionState.Closed) Then Conn.Close()
        End Try


        If (Exc.Length > 0) Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf (rowTemplate IsNot Nothing) Then
            fTemplate.Close()
            MsgBox("Το αρχείο δεδομένων δημιουργήθηκε με επιτυχία", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the shared connection, both commands, the adapter and dataset, and binds the
    ''' commands to the new connection. It then points the connection at the selected client's .vdb4
    ''' file and calls Connect. A missing file shows a message and leaves the connection string
    ''' empty.
    ''' </summary>
    Private Sub OpenClient()
        If (SelClient Is Nothing) Then Exit Sub
        Exc = ""
        Try
            Conn = New VistaDB.Provider.VistaDBConnection()
            cmdSP = New VistaDB.Provider.VistaDBCommand()
            cmdTXT = New VistaDB.Provider.VistaDBCommand()
            adGen = New VistaDB.Provider.VistaDBDataAdapter()
            dsGen = New DataSet()
            cmdSP.Connection = Conn
            cmdTXT.Connection = Conn
            cmdSP.CommandType = CommandType.StoredProcedure
            cmdTXT.CommandType = CommandType.Text
            If (IO.File.Exists(ClientsPath & SelClient.Tag & ".vdb4") = True) Then
                Conn.ConnectionString = "Data Source='" + ClientsPath & SelClient.Tag & ".vdb4" + "'"
                Connect()
            Else
                MsgBox("Το αρχείο δεδομένων " + vbCrLf + ClientsPath & SelClient.Tag & ".vdb4" & "δεν βρέθηκε!", _
                    MsgBoxStyle.Exclamation, "Αποτυχία σύνδεσης")
                Conn.ConnectionString = ""
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If (Exc.Length > 0) Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub lstClients_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstClients.ColumnClick
        m_SortingColumn = SortListItems(lstClients, m_SortingColumn, e)
    End Sub

    Private Sub lstClients_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstClients.DoubleClick
        Call OpenClient()
    End Sub

    Private Sub lstClients_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstClients.KeyUp
        ' Keys.Enter and Keys.Return have the same value, so pressing Enter opens the selected
        ' client just like a double click.
        If (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return) Then
            Call OpenClient()
        End If
    End Sub

    ''' <summary>
    ''' SelClient is set only when exactly one row is selected; the main form's delete button
    ''' follows it.
    ''' </summary>
    Private Sub lstClients_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstClients.SelectedIndexChanged
        If (lstClients.SelectedItems.Count = 1) Then
            SelClient = lstClients.SelectedItems.Item(0)
        Else
            SelClient = Nothing
        End If
        fMain.btnDelete.Enabled = Not (SelClient Is Nothing)
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtAFM.Text = ""
        txtDOY.Text = ""
        txtTitle.Text = ""
        Call LoadClients()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        LoadClients()
    End Sub

    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' Actions that need a selected client are enabled only when one is selected; import and
        ' new need no selection.
        mnuDelete.Enabled = Not (SelClient Is Nothing)
        mnuEdit.Enabled = Not (SelClient Is Nothing)
        mnuOpen.Enabled = Not (SelClient Is Nothing)
        mnuCreateTemplate.Enabled = Not (SelClient Is Nothing)
    End Sub

    Private Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click
        If (OFL.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Call ImportDataFile()
        End If
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        Call EditClient()
    End Sub

    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        Call CreateNew()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Call Delete()
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        Call OpenClient()
    End Sub

    Private Sub mnuCreateTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateTemplate.Click
        ' Relies on the menu item being disabled when no client is selected, since SelClient is
        ' used without a check; the registry row is passed to the template dialog, which is
        ' expected to call CreateTemplate.
        Dim rowVDB As DataRow = ClientsList.Tables("tblClients").Select("AFM='" & CStr(SelClient.Tag).Replace("'", "''") & "'")(0)

        fTemplate = New frmTemplate(rowVDB)
        fTemplate.StartPosition = FormStartPosition.CenterScreen
        fTemplate.ShowDialog()
    End Sub
End Class
