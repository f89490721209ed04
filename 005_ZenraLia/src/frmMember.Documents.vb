' Manages the documents attached to a member record: lstDocuments shows one row per stored
' document, and the methods here delete, open and save those documents. DeleteDocument first calls
' IsFileOpen, which relies on IsFileLocked, to refuse deletion while any selected file is held
' elsewhere. DeleteDocument and SaveDocument both change the MembersDocuments table through the
' shared connection and commands, then rebuild lstDocuments and the DocImages icon list from a
' fresh query. Each list item keeps the document id in its Tag and the full file path in the Tag
' of its second subitem, and the other methods read these back.
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class frmMember
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tries an exclusive read-write open. Only an IOException that IsFileLocked classifies as a
    ''' lock gives True, so a missing file or any other failure gives False.
    ''' </summary>
    Private Function IsFileOpen(ByVal file As FileInfo) As Boolean
        Dim stream As FileStream = Nothing
        'Returns a value indicating if the file is IO-locked.
        Dim isOpen As Boolean
        isOpen = False

        Try
            stream = file.Open(FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        Catch ex As Exception
            'Throws an IOException if the file does not exists or is locked.
            If TypeOf ex Is IO.IOException AndAlso IsFileLocked(ex) Then
                isOpen = True
            End If
        End Try
        ' Closed in its own Try so a failure to close cannot change the result; stream stays
        ' Nothing when the open failed.
        Try
            If Not (stream Is Nothing) Then stream.Close()
        Catch
        End Try

        Return isOpen
    End Function

    Private Shared Function IsFileLocked(ByVal exception As Exception) As Boolean
        ' Masking with &HFFFF keeps the low 16 bits of the HRESULT, which hold the Win32 error
        ' code; for example 0x80070020 gives 0x20 = 32, which counts as locked.
        Dim errorCode As Integer = Marshal.GetHRForException(exception) And &HFFFF
        'GetHRForException = Converts the specified exception to an HRESULT.
        'Checks if IO-Exeption is throwed due to a sharing or lock violation.
        Return (errorCode = 32 OrElse errorCode = 33)
    End Function

    ''' <summary>
    ''' Deletes the selected documents' rows and files, then reloads the list for the current member
    ''' and purpose.
    ''' </summary>
    Private Sub DeleteDocument()
        Dim Counter As Integer
        Dim lstItem As System.Windows.Forms.ListViewItem = Nothing
        Dim DeleteDocs As String
        Dim dtRow As DataRow
        Dim ff As FileInfo
        Dim fDir As DirectoryInfo
        Dim Icn As Icon
        Dim ExtProg As String
        '
        DeleteDocs = ""
        ff = Nothing
        fDir = Nothing
        dtRow = Nothing
        Icn = Nothing
        ExtProg = ""
        Exc = ""
        Try
            ' Checks every selected file before anything is deleted; one open file ends the method
            ' with a warning and leaves the database and disk untouched. An exception in this loop
            ' is swallowed, and deletion still proceeds.
            For Each lstItem In lstDocuments.SelectedItems
                ff = New FileInfo(CType(lstItem.SubItems(1).Tag, String))
                If IsFileOpen(ff) Then
                    MsgBox("Ένα ή περισσότερα αρχεία από αυτά που έχετε επιλέξει για διαγραφή, είναι σε χρήση! Παρακαλούμε να κλείσετε τα ανοιχτά αρχεία και να δοκιμάσετε πάλι.", MsgBoxStyle.Exclamation, "Ακύρωση ενέργειας")
                    Exit Sub
                End If
            Next
        Catch ex As Exception
        End Try
        Try
            ' The icon list is rebuilt from scratch along with the list view below.
            DocImages.Images.Clear()
            For Each lstItem In lstDocuments.SelectedItems
                ' Collects the document ids from the item Tags; ids 5 and 9 give "5,9,".
                DeleteDocs = DeleteDocs & lstItem.Tag & ","
            Next
            DeleteDocs = Trim(DeleteDocs)
            If DeleteDocs.Length > 0 Then
                ' Drops the trailing comma and wraps the ids, so "5,9," becomes " (5,9)".
                DeleteDocs = DeleteDocs.Substring(0, DeleteDocs.LastIndexOf(","))
                DeleteDocs = " (" & DeleteDocs & ")"
            End If
            cmdTXT.CommandText = "DELETE FROM MembersDocuments WHERE idDocument IN " & DeleteDocs
            ClearDataset()
            Conn.Open()
            ' With no ids, the DELETE text ends in "IN " and is never run, but the list is still
            ' reloaded.
            If DeleteDocs.Length > 0 Then
                cmdTXT.ExecuteNonQuery()
                ' Files are deleted only after their rows. A file that cannot be deleted is
                ' skipped silently and stays on disk without a row.
                For Each lstItem In lstDocuments.SelectedItems
                    Try
                        If System.IO.File.Exists(lstItem.SubItems(1).Tag) Then System.IO.File.Delete(lstItem.SubItems(1).Tag)
                    Catch ex As Exception
                    End Try
                Next
            End If
            ' Cleared only after the selection has been used for file deletion, because clearing
            ' the items also empties SelectedItems.
            lstDocuments.Items.Clear()
            adGen.SelectCommand = cmdTXT
            ' forMember is 1 for the Members purpose and 0 otherwise, matching the flag
            ' SaveDocument stores.
            If mIndexPurpose = frmMember.IndexPurposes.Members Then
                cmdTXT.CommandText = "SELECT idDocument,Title,FileName FROM MembersDocuments WHERE forMember=1 AND idMember=" & CStr(mIdMember)
            Else
                cmdTXT.CommandText = "SELECT idDocument,Title,FileName FROM MembersDocuments WHERE forMember=0 AND idMember=" & CStr(mIdMember)
            End If
            adGen.Fill(dsGen, "memdocs")
            MemberDocuments = dsGen.Tables("memdocs")
            For Each dtRow In MemberDocuments.Rows
                ' A row is listed only if its file name is non-empty, the file exists under
                ' ClientDocumentsPath, DocumentAllowed accepts its extension and an associated
                ' program is found. Any other row is left out.
                If CStr(dtRow("FileName")).Length > 0 AndAlso File.Exists(ClientDocumentsPath & "\" & dtRow("FileName")) Then
                    ff = New FileInfo(ClientDocumentsPath & "\" & dtRow("FileName"))
                    If DocumentAllowed(ff.Extension) Then
                        ExtProg = GetAssociatedProgram(ff.Extension)
                        If ExtProg.Length > 0 Then
                            ' Icons are keyed by the associated program's path, so documents
                            ' opened by the same program share one image.
                            If Not DocImages.Images.ContainsKey(ExtProg) Then
                                Icn = Icon.ExtractAssociatedIcon(ExtProg)
                                DocImages.Images.Add(ExtProg, Icn)
                                Icn.Dispose()
                            End If
                            lstItem = New System.Windows.Forms.ListViewItem(CStr(dtRow("Title")))
                            ' The second column shows the file's last write time as day/month/year
                            ' with a 24-hour clock.
                            lstItem.SubItems.Add(ff.LastWriteTime.ToString("dd/MM/yyyy HH:mm"))
                            lstItem.SubItems(1).Tag = ClientDocumentsPath & "\" & dtRow("FileName")
                            lstItem.Tag = dtRow("idDocument")
                            lstDocuments.Items.Add(lstItem)
                            lstItem.ImageKey = ExtProg
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        ' Errors from the delete or the reload are logged and shown once, after Finally has closed
        ' the connection.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Opens the first selected document with its associated program through Process.Start. A
    ''' missing file does nothing, and any exception, including one from an empty selection, is
    ''' logged and shown.
    ''' </summary>
    Private Sub OpenDocument()
        Exc = ""
        Try
            If File.Exists(lstDocuments.SelectedItems(0).SubItems(1).Tag) Then Process.Start(lstDocuments.SelectedItems(0).SubItems(1).Tag)
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Stores a document through usp_SaveMemberDocument and copies the chosen file into
    ''' ClientDocumentsPath under the value the procedure returns. It then reloads the list the same
    ''' way DeleteDocument does.
    ''' </summary>
    Private Sub SaveDocument(ByVal Title As String, ByVal SelectedFile As String)
        Dim Extension As String = ""
        Dim DocumentID As String = ""
        Dim dtRow As DataRow = Nothing
        Dim lstItem As System.Windows.Forms.ListViewItem = Nothing
        Dim ff As FileInfo = Nothing
        Dim fDir As DirectoryInfo = Nothing
        Dim Icn As Icon = Nothing
        Dim ExtProg As String = ""
        Exc = ""
        Try
            DocImages.Images.Clear()
            Extension = IO.Path.GetExtension(SelectedFile)
            ' Parameters are added on every call and cleared in Finally, so each call starts from
            ' an empty collection.
            cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idDocument", VistaDB.VistaDBType.Int, 4, 1))
            cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@idMember", VistaDB.VistaDBType.Int, 4, 1))
            cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@forMember", VistaDB.VistaDBType.Bit, 1, 1))
            cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@FileName", VistaDB.VistaDBType.NVarChar, 10, 1))
            cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@Title", VistaDB.VistaDBType.NVarChar, 100, 1))
            ' The selected item's id is passed only when exactly one item is selected; otherwise 0
            ' is passed.
            If lstDocuments.SelectedItems.Count = 1 Then
                cmdSP.Parameters("@idDocument").Value = lstDocuments.SelectedItems(0).Tag
            Else
                cmdSP.Parameters("@idDocument").Value = 0
            End If
            cmdSP.Parameters("@idMember").Value = mIdMember
            ' Passes a Boolean to the Bit parameter. It is True when the form serves members,
            ' which the reload query reads back as forMember=1.
            cmdSP.Parameters("@forMember").Value = (mIndexPurpose = frmMember.IndexPurposes.Members)
            ' @FileName receives only the extension of the chosen file, for example ".pdf" for a
            ' PDF path.
            cmdSP.Parameters("@FileName").Value = Extension
            cmdSP.Parameters("@Title").Value = Trim(Title)
            cmdSP.CommandText = "usp_SaveMemberDocument"
            ClearDataset()
            Conn.Open()
            DocumentID = CStr(cmdSP.ExecuteScalar)
            ' The copy is named with the value the procedure returns and runs after that call.
            ' File.Copy overwrites an existing file.
            If SelectedFile.Length > 0 Then File.Copy(SelectedFile, ClientDocumentsPath + "\" + DocumentID, True)
            lstDocuments.Items.Clear()
            If mIndexPurpose = frmMember.IndexPurposes.Members Then
                cmdTXT.CommandText = "SELECT idDocument,Title,FileName FROM MembersDocuments WHERE forMember=1 AND idMember=" & CStr(mIdMember)
            Else
                cmdTXT.CommandText = "SELECT idDocument,Title,FileName FROM MembersDocuments WHERE forMember=0 AND idMember=" & CStr(mIdMember)
            End If
            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "memdocs")
            MemberDocuments = dsGen.Tables("memdocs")
            For Each dtRow In MemberDocuments.Rows
                If CStr(dtRow("FileName")).Length > 0 AndAlso File.Exists(ClientDocumentsPath & "\" & dtRow("FileName")) Then
                    ff = New FileInfo(ClientDocumentsPath & "\" & dtRow("FileName"))
                    If DocumentAllowed(ff.Extension) Then
                        ExtProg = GetAssociatedProgram(ff.Extension)
                        If ExtProg.Length > 0 Then
                            If Not DocImages.Images.ContainsKey(ExtProg) Then
                                Icn = Icon.ExtractAssociatedIcon(ExtProg)
                                DocImages.Images.Add(ExtProg, Icn)
                                Icn.Dispose()
                            End If
                            lstItem = New System.Windows.Forms.ListViewItem(CStr(dtRow("Title")))
                            lstItem.SubItems.Add(ff.LastWriteTime.ToString("dd/MM/yyyy HH:mm"))
                            lstItem.SubItems(1).Tag = ClientDocumentsPath & "\" & dtRow("FileName")
                            lstItem.Tag = dtRow("idDocument")
                            lstDocuments.Items.Add(lstItem)
                            lstItem.ImageKey = ExtProg
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' Runs even after a failure, so parameters never carry over into the next call, which
            ' adds them again.
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
End Class
