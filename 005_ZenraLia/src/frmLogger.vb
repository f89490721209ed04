' Shows the user-action log as an MDI child of fMain, filtered by action, user and date range, and
' lets the user delete one entry or the whole log. Init fills the two filter combo boxes once,
' with actions taken from UserActionTitles and sorted by title and users read from tblUsers, and
' keeps the user table for later name lookups. SearchLog runs the SELECT built by SQL() through
' the shared adapter and dataset, then FillList turns each row into a list item tagged with its
' idLog. SelLogItem, set by the selection handler, enables the context menu's delete item and
' names the row DeleteLogEntry removes.
Imports System.Text
Imports System.ComponentModel

Public Class frmLogger
    ''' <summary>
    ''' Loaded once in Init and reused for the life of the form: FillList looks up user names in it
    ''' and the report form receives it.
    ''' </summary>
    Private tblUsers As DataTable
    Private tblLog As DataTable
    ''' <summary>
    ''' Holds the single selected list item, or Nothing when no item is selected.
    ''' </summary>
    Private SelLogItem As ListViewItem
    Private StrCriteria As StringBuilder
    ''' <summary>
    ''' Full SELECT text of the last search, passed to the report form; it stays empty until a
    ''' search has built a query.
    ''' </summary>
    Private SearchQuery As String

    Private Sub frmLogger_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmLogger_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unregisters the form, re-enables its menu item and clears the shared fLogger reference,
        ' undoing what Load set up.
        RemoveForm("fLogger")
        Deactivating()
        fMain.mnuLog.Enabled = True
        fLogger = Nothing
    End Sub

    Private Sub frmLogger_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = fMain
        ' Disabled while this form is open and re-enabled in FormClosing, so the menu cannot open
        ' a second instance.
        fMain.mnuLog.Enabled = False
        Me.Text = "Διαχείριση αρχείου καταγραφής ενεργειών"
        LoadedForms.Add(Me, "fLogger")
        ' Init must run before Clear, because Clear selects index 0, which only exists after Init
        ' adds the "all" items.
        Init()
        Clear()
    End Sub

    Private Sub Init()
        Dim R As DataRow = Nothing
        Dim tbl As DataTable = Nothing
        Dim V As DataView = Nothing
        Dim RV As DataRowView = Nothing
        Dim Key As String

        lstLog.View = View.Details
        lstLog.GridLines = True
        lstLog.FullRowSelect = True
        lstLog.MultiSelect = False
        lstLog.HideSelection = False
        lstLog.Columns.Add("Ημερομηνία / Ώρα", 120, HorizontalAlignment.Left)
        lstLog.Columns.Add("Χρήστης", 220, HorizontalAlignment.Left)
        lstLog.Columns.Add("Ενέργεια", 220, HorizontalAlignment.Left)
        lstLog.Columns.Add("Παρατηρήσεις", 250, HorizontalAlignment.Left)

        ' The items at index 0 mean "no filter"; SQL() tests SelectedIndex > 0 rather than the ID,
        ' so the 0 is never sent to the query.
        cboAction.Items.Add(New cComboItem("Όλες οι ενέργειες", 0))
        cboUser.Items.Add(New cComboItem("Όλοι οι χρήστες", 0))

        Exc = ""
        Try

            StrCriteria = New StringBuilder

            ' A throwaway table sorted through its DataView gives the action list in title order.
            ' CInt turns each string key into the Int32 ID, and a non-numeric key would throw into
            ' the Catch below.
            tbl = New DataTable
            With tbl
                .Columns.Add("Title", Type.GetType("System.String"))
                .Columns.Add("Key", Type.GetType("System.Int32"))
            End With

            For Each Key In UserActionTitles.Keys
                R = tbl.NewRow
                R.Item("Title") = UserActionTitles(Key)
                R.Item("Key") = CInt(Key)
                tbl.Rows.Add(R)
            Next
            V = tbl.DefaultView
            V.Sort = "Title ASC"

            For Each RV In V
                cboAction.Items.Add(New cComboItem(RV("Title"), RV("Key")))
            Next

            ' dsGen is shared, so it is cleared before being filled into the "users" table.
            ClearDataset()
            cmdTXT.CommandText = "SELECT idUser,FullName,isAdmin FROM tblUsers ORDER BY FullName"
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "users")
            tblUsers = dsGen.Tables("users")

            For Each R In tblUsers.Rows
                ' Administrators get a suffix on their name; FillList applies the same rule when
                ' it lists log rows.
                If CBool(R.Item("isAdmin")) = True Then
                    cboUser.Items.Add(New cComboItem(R.Item("FullName") & " (Διαχειριστής)", R.Item("idUser")))
                Else
                    cboUser.Items.Add(New cComboItem(R.Item("FullName"), R.Item("idUser")))
                End If
            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' The connection is closed whether or not the fill failed. The error is reported after
            ' the Try, so the message box never opens while the connection is still open.
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Only the date values are reset; the Checked state that decides whether a date filter applies
    ''' is left as it is.
    ''' </summary>
    Private Sub Clear()
        cboUser.SelectedIndex = 0
        cboAction.SelectedIndex = 0
        DateFrom.Value = Date.Now
        DateTo.Value = Date.Now
    End Sub

    ''' <summary>
    ''' Builds the WHERE and ORDER BY part of the log query. For example, action ID 5, user ID 3 and
    ''' DateFrom checked give " WHERE  Action = 5 AND idUser=3 AND
    ''' DATEDIFF(DAY,'from',DateLog)&gt;=0  ORDER BY DateLog DESC". With no filters it returns
    ''' "WHERE 1=1", so the caller can always append the result.
    ''' </summary>
    Private Function SQL() As String
        ' The builder is reused across searches, so it is emptied first.
        StrCriteria.Remove(0, StrCriteria.Length)
        If cboAction.SelectedIndex > 0 Then
            StrCriteria.Append(" Action = " & CType(cboAction.SelectedItem, cComboItem).ID)
        End If
        If cboUser.SelectedIndex > 0 Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" idUser=" & CType(cboUser.SelectedItem, cComboItem).ID)
            Else
                StrCriteria.Append(" AND idUser=" & CType(cboUser.SelectedItem, cComboItem).ID)
            End If
        End If

        If DateFrom.Checked = True Then
            If StrCriteria.Length = 0 Then
                ' DATEDIFF in days ignores the time of day, so DateFrom is an inclusive bound on
                ' or after that day; the DateTo clause below is the matching inclusive upper
                ' bound.
                StrCriteria.Append(" DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateLog)>=0 ")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,'" & DateFrom.Value.ToString(FormatDateSimple) & "',DateLog)>=0 ")
            End If
        End If
        If DateTo.Checked = True Then
            If StrCriteria.Length = 0 Then
                StrCriteria.Append(" DATEDIFF(DAY,DateLog,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0 ")
            Else
                StrCriteria.Append(" AND DATEDIFF(DAY,DateLog,'" & DateTo.Value.ToString(FormatDateSimple) & "')>=0 ")
            End If
        End If

        If StrCriteria.Length > 0 Then
            Return " WHERE " & StrCriteria.ToString & " ORDER BY DateLog DESC"
        Else
            Return " WHERE 1=1  ORDER BY DateLog DESC"
        End If
    End Function

    Private Sub SearchLog()
        Exc = ""
        Try
            SearchQuery = ""
            ' The list is emptied before the query, so a failed search leaves it empty instead of
            ' showing stale rows.
            lstLog.Items.Clear()
            ClearDataset()
            cmdTXT.CommandText = "SELECT idLog,idUser,DateLog,Action,Comments FROM tblLog " & SQL()
            adGen.SelectCommand = cmdTXT
            ' Recorded before the connection opens, so it holds the query text even if the fill
            ' then fails.
            SearchQuery = cmdTXT.CommandText
            Conn.Open()
            adGen.Fill(dsGen, "log")
            tblLog = dsGen.Tables("log")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' The list is filled only when the query succeeded, since tblLog may otherwise be
            ' missing or stale.
            FillList()
        End If
    End Sub
    Private Sub FillList()
        Dim R As DataRow = Nothing
        Dim LItem As ListViewItem = Nothing
        Dim Col() As DataRow = Nothing

        Exc = ""
        Try
            For Each R In tblLog.Rows
                LItem = lstLog.Items.Add(CDate(R.Item("DateLog")).ToString("dd/MM/yyyy HH:mm"))
                ' The name comes from the cached tblUsers; a log row whose idUser has no match
                ' shows the placeholder instead.
                Col = tblUsers.Select("idUser=" & R.Item("idUser"))
                If Col.Length = 1 Then
                    If CBool(Col(0).Item("isAdmin")) = True Then
                        LItem.SubItems.Add(Col(0).Item("FullName") & " (Διαχειριστής)")
                    Else
                        LItem.SubItems.Add(Col(0).Item("FullName"))
                    End If
                Else
                    LItem.SubItems.Add("- - -")
                End If
                ' An action code missing from UserActionTitles throws here, which stops the loop;
                ' the items added before it stay in the list.
                LItem.SubItems.Add(UserActionTitles(CStr(R.Item("Action"))))
                LItem.SubItems.Add(R.Item("Comments"))
                ' The idLog kept in Tag is the key DeleteLogEntry uses.
                LItem.Tag = R.Item("idLog")
            Next
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Clear()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchLog()
    End Sub

    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        ' View needs at least one listed row and Delete needs a selected item; mnuDeleteAll is not
        ' gated here.
        mnuView.Enabled = (lstLog.Items.Count > 0)
        mnuDelete.Enabled = (Not SelLogItem Is Nothing)
    End Sub
    Private Sub lstLog_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLog.SelectedIndexChanged
        If lstLog.SelectedItems.Count = 1 Then
            SelLogItem = lstLog.SelectedItems(0)
        Else
            SelLogItem = Nothing
        End If

    End Sub

    Private Sub mnuView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView.Click
        ' Only one report form is opened at a time. It gets the last query, which is empty if no
        ' search has been run.
        If fLogReport Is Nothing Then
            fLogReport = New frmLogReport(SearchQuery, tblUsers)
            fLogReport.StartPosition = FormStartPosition.CenterScreen
            fLogReport.MdiParent = fMain
            fLogReport.Show()
        End If
    End Sub

    Private Sub DeleteLogEntry()
        Exc = ""
        Try
            ' The row is deleted by the idLog stored in the item's Tag.
            cmdSP.CommandText = "DELETE FROM tblLog WHERE idLog=" & SelLogItem.Tag
            Conn.Open()
            cmdSP.ExecuteNonQuery()
            ' Logged while the connection is still open, and the item is removed from the list
            ' only after both the delete and the log call succeed. The new log entry does not
            ' appear until the next search.
            LogUserAction(UserActions.DeleteLogEntry, SelLogItem.Text & ", " & SelLogItem.SubItems(1).Text & ", " & SelLogItem.SubItems(2).Text, True)
            lstLog.Items.Remove(SelLogItem)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    Private Sub ResetEntireLog()
        Exc = ""
        Try
            ' Removes every log row whatever filters are set; the list is cleared before the reset
            ' itself is logged.
            cmdSP.CommandText = "DELETE FROM tblLog"
            Conn.Open()
            cmdSP.ExecuteNonQuery()
            lstLog.Items.Clear()
            LogUserAction(UserActions.DeleteAllLogEntries, "", True)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' Deletion runs only when the user answers Yes; any other answer leaves the log untouched.
        If MsgBox("Πρόκειται να διαγραφεί η επιλεγμένη καταχώρηση από το αρχείο καταγραφής. Ωστόσο, αυτή η ενέργεια της διαγραφής, θα καταχωρηθεί στο τέλος εκ νέου στο αρχείο καταγραφής." & vbNewLine & _
               MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            DeleteLogEntry()
        End If
    End Sub

    Private Sub mnuDeleteAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteAll.Click
        If MsgBox("Πρόκειται να διαγραφούν όλες οι καταχωρήσεις και να αδειάσει το αρχείο καταγραφής. Ωστόσο, αυτή η ενέργεια της διαγραφής, θα καταχωρηθεί στο τέλος εκ νέου στο αρχείο καταγραφής." & vbNewLine & _
              MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ResetEntireLog()
        End If
    End Sub
End Class
