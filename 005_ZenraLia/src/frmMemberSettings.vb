' Lets the user choose which member or friend fields appear as columns in the index forms, and
' saves each choice per organization AFM in an XML file under the application data path. The
' constructor picks the purpose and the matching parallel field and label arrays. Load builds a
' checkable list from those defaults plus the extra fields passed in, creating any missing
' settings rows. Each later check change updates one row, rewrites the file and asks the matching
' index form to show or hide that column. The IsPopulating flag stops the list-building pass from
' being treated as user edits.
Imports System.Data
Imports System.IO
Imports Globals
Public Class frmMemberSettings
    ''' <summary>
    ''' Extra field rows supplied by the caller; the code reads their FieldName and Label columns,
    ''' and a Phone row here overrides the default Phone label.
    ''' </summary>
    Private mMemberFields As DataTable
    ''' <summary>
    ''' Built-in field names; index i pairs with DefaultLabels(i), so both arrays must keep the same
    ''' order and length.
    ''' </summary>
    Dim DefaultFields() As String = {"idMember", "isHonMember", "isActive", "FirstName", "LastName", "FatherName", _
                                     "MotherName", "DateInsert", "Comments", "Phone", "Address", "Email"}
    Dim DefaultLabels() As String = {"A/A", "Επίτιμο μέλος", "Ενεργό", "Όνομα", "Επώνυμο", "Όνομα πατέρα", _
                                     "Όνομα μητέρας", "Ημερ. εγγραφής", "Παρατηρήσεις", "Τηλέφωνο", "Διεύθυνση", "Email"}
    ''' <summary>
    ''' True while LoadSettings fills the list, so ItemChecked ignores the Checked changes that
    ''' filling makes.
    ''' </summary>
    Private IsPopulating As Boolean
    ''' <summary>
    ''' Chooses which settings dataset, file and index form every method works with.
    ''' </summary>
    Private mIndexPurpose As IndexPurposes
    Public Enum IndexPurposes
        Members
        Friends
    End Enum

    Public Sub New(ByVal MemberFields As DataTable, ByVal IndexPurpose As IndexPurposes)

        mMemberFields = MemberFields
        mIndexPurpose = IndexPurpose
        ' Friends drops isHonMember from both arrays, giving 11 fields instead of 12; the arrays
        ' are replaced before InitializeComponent and Load, so all later loops see the shorter
        ' pair.
        If mIndexPurpose = IndexPurposes.Friends Then
            DefaultFields = {"idMember", "isActive", "FirstName", "LastName", "FatherName", _
                            "MotherName", "DateInsert", "Comments", "Phone", "Address", "Email"}
            DefaultLabels = {"A/A", "Ενεργό", "Όνομα", "Επώνυμο", "Όνομα πατέρα", "Όνομα μητέρας", _
                          "Ημερ. εγγραφής", "Παρατηρήσεις", "Τηλέφωνο", "Διεύθυνση", "Email"}
        End If
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub frmMemberSettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the shared reference to this form when it closes.
        fMemberSettings = Nothing
    End Sub

    Private Sub frmMemberSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Ρυθμίσεις"
        Me.lblInfo.Text = "Τσεκάρετε τα πεδία που επιθυμείτε να φαίνονται και ξε-τσεκάρετε εκείνα που επιθυμείτε να αποκρύψετε." & vbNewLine & _
                          "Στη συνέχεια κλείστε αυτή τη φόρμα."

        ' Init must come first, because LoadSettings adds items that rely on the column and
        ' checkboxes already being set up.
        Init()
        LoadSettings()
    End Sub
    Private Sub Init()
        With Me.lstSettings
            .View = View.Details
            .GridLines = True
            .MultiSelect = False
            .HideSelection = False
            .CheckBoxes = True
            .FullRowSelect = True
            ' Single column made 20 pixels narrower than the list, e.g. a 300-pixel-wide list
            ' gives a 280-pixel column.
            .Columns.Add("Πεδίο", .Width - 20, HorizontalAlignment.Left)
        End With
    End Sub
    Private Sub LoadSettings()
        Dim MemberFieldsRow As DataRow = Nothing
        Dim MemberFieldsRow_original As DataRow = Nothing
        Dim myItem As ListViewItem
        Dim rowsFields() As DataRow = Nothing
        myItem = Nothing
        Exc = ""
        Try
            ' Setting Checked on each new item raises ItemChecked; with this flag set, those
            ' events skip the at-least-one rule and SaveChanges.
            IsPopulating = True
            With Me.lstSettings
                .Items.Clear()
                If mIndexPurpose = IndexPurposes.Members Then
                    MemberSettings = New dsMemberSettings
                    ' A missing file is created by writing the empty dataset with its schema, so
                    ' later reads find a file.
                    If System.IO.File.Exists(clsSettings.AppDataPath & "\" & "dsMemberSettings.xsd") Then
                        MemberSettings.ReadXml(clsSettings.AppDataPath & "\" & "dsMemberSettings.xsd", XmlReadMode.Auto)
                    Else
                        MemberSettings.WriteXml(clsSettings.AppDataPath & "\" & "dsMemberSettings.xsd", XmlWriteMode.WriteSchema)
                    End If
                    For i = 0 To DefaultFields.Length - 1
                        ' Looks up the stored row for this organization AFM and field; only a
                        ' result of exactly one row counts as a stored setting.
                        rowsFields = MemberSettings.Tables("MemberFields").Select("AFM='" & Organization.AFM & "' AND FieldName='" & DefaultFields(i) & "'")
                        ' Phone takes its label from the caller's Phone row when exactly one
                        ' exists, and otherwise from the default label.
                        If Not DefaultFields(i).Equals("Phone") Then
                            myItem = .Items.Add(DefaultLabels(i))
                        Else
                            If mMemberFields.Select("FieldName='Phone'").Length = 1 Then
                                myItem = .Items.Add(CType(mMemberFields.Select("FieldName='Phone'")(0), DataRow)("Label"))
                            Else
                                myItem = .Items.Add(DefaultLabels(i))
                            End If
                        End If
                        ' The Tag carries the field name that SaveChanges and ShowHideColumns use
                        ' to find the setting.
                        myItem.Tag = DefaultFields(i)
                        If rowsFields.Length = 1 Then
                            myItem.Checked = CType(rowsFields(0), DataRow)("isEnabled")
                        Else
                            ' With no single stored row (none, or more than one), a new row is
                            ' added for this AFM and field and the item starts checked, so a new
                            ' field is visible by default.
                            MemberFieldsRow = MemberSettings.Tables("MemberFields").NewRow
                            MemberFieldsRow("FieldName") = DefaultFields(i)
                            MemberFieldsRow("AFM") = Organization.AFM
                            MemberSettings.Tables("MemberFields").Rows.Add(MemberFieldsRow)
                            myItem.Checked = True
                        End If
                    Next
                    ' Extra fields from the caller follow the defaults; Phone is skipped here
                    ' because the first loop already listed it.
                    For Each MemberFieldsRow_original In mMemberFields.Rows
                        If Not CStr(CType(MemberFieldsRow_original, DataRow)("FieldName")).Equals("Phone") Then
                            rowsFields = MemberSettings.Tables("MemberFields").Select("AFM='" & Organization.AFM & "' AND FieldName='" & CType(MemberFieldsRow_original, DataRow)("FieldName") & "'")
                            myItem = .Items.Add(CType(MemberFieldsRow_original, DataRow)("Label"))
                            myItem.Tag = CType(MemberFieldsRow_original, DataRow)("FieldName")
                            If rowsFields.Length = 1 Then
                                myItem.Checked = CType(rowsFields(0), DataRow)("isEnabled")
                            Else
                                MemberFieldsRow = MemberSettings.Tables("MemberFields").NewRow
                                MemberFieldsRow("FieldName") = CType(MemberFieldsRow_original, DataRow)("FieldName")
                                MemberFieldsRow("AFM") = Organization.AFM
                                MemberSettings.Tables("MemberFields").Rows.Add(MemberFieldsRow)
                                myItem.Checked = True
                            End If
                        End If
                    Next
                    ' The file is rewritten so that rows added above are saved even if the user
                    ' changes nothing.
                    MemberSettings.WriteXml(clsSettings.AppDataPath & "\" & "dsMemberSettings.xsd", XmlWriteMode.WriteSchema)
                Else
                    ' Same steps as the Members branch, but against FriendSettings and its own
                    ' file, so the two purposes keep separate choices.
                    FriendSettings = New dsMemberSettings
                    If System.IO.File.Exists(clsSettings.AppDataPath & "\" & "dsFriendSettings.xsd") Then
                        FriendSettings.ReadXml(clsSettings.AppDataPath & "\" & "dsFriendSettings.xsd", XmlReadMode.Auto)
                    Else
                        FriendSettings.WriteXml(clsSettings.AppDataPath & "\" & "dsFriendSettings.xsd", XmlWriteMode.WriteSchema)
                    End If
                    For i = 0 To DefaultFields.Length - 1
                        rowsFields = FriendSettings.Tables("MemberFields").Select("AFM='" & Organization.AFM & "' AND FieldName='" & DefaultFields(i) & "'")
                        If Not DefaultFields(i).Equals("Phone") Then
                            myItem = .Items.Add(DefaultLabels(i))
                        Else
                            If mMemberFields.Select("FieldName='Phone'").Length = 1 Then
                                myItem = .Items.Add(CType(mMemberFields.Select("FieldName='Phone'")(0), DataRow)("Label"))
                            Else
                                myItem = .Items.Add(DefaultLabels(i))
                            End If
                        End If
                        myItem.Tag = DefaultFields(i)
                        If rowsFields.Length = 1 Then
                            myItem.Checked = CType(rowsFields(0), DataRow)("isEnabled")
                        Else
                            MemberFieldsRow = FriendSettings.Tables("MemberFields").NewRow
                            MemberFieldsRow("FieldName") = DefaultFields(i)
                            MemberFieldsRow("AFM") = Organization.AFM
                            FriendSettings.Tables("MemberFields").Rows.Add(MemberFieldsRow)
                            myItem.Checked = True
                        End If
                    Next
                    For Each MemberFieldsRow_original In mMemberFields.Rows
                        If Not CStr(CType(MemberFieldsRow_original, DataRow)("FieldName")).Equals("Phone") Then
                            rowsFields = FriendSettings.Tables("MemberFields").Select("AFM='" & Organization.AFM & "' AND FieldName='" & CType(MemberFieldsRow_original, DataRow)("FieldName") & "'")
                            myItem = .Items.Add(CType(MemberFieldsRow_original, DataRow)("Label"))
                            myItem.Tag = CType(MemberFieldsRow_original, DataRow)("FieldName")
                            If rowsFields.Length = 1 Then
                                myItem.Checked = CType(rowsFields(0), DataRow)("isEnabled")
                            Else
                                MemberFieldsRow = FriendSettings.Tables("MemberFields").NewRow
                                MemberFieldsRow("FieldName") = CType(MemberFieldsRow_original, DataRow)("FieldName")
                                MemberFieldsRow("AFM") = Organization.AFM
                                FriendSettings.Tables("MemberFields").Rows.Add(MemberFieldsRow)
                                myItem.Checked = True
                            End If
                        End If
                    Next
                    FriendSettings.WriteXml(clsSettings.AppDataPath & "\" & "dsFriendSettings.xsd", XmlWriteMode.WriteSchema)
                End If

            End With
            IsPopulating = False
        Catch ex As Exception
            ' Only the message is kept; it is logged and shown after the Finally block has cleared
            ' IsPopulating.
            Exc = ex.Message
        Finally
            IsPopulating = False
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub
    Private Sub SaveChanges(ByVal CheckedItem As ListViewItem)
        Dim FieldName As String = ""
        Dim rows() As DataRow = Nothing
        Exc = ""
        Try
            ' The item's Tag holds the field name set in LoadSettings.
            FieldName = CStr(CheckedItem.Tag)
            If mIndexPurpose = IndexPurposes.Members Then
                rows = MemberSettings.Tables("MemberFields").Select("AFM='" & Organization.AFM & "' AND FieldName='" & FieldName & "'")
                ' Updates only when exactly one row matches; otherwise the change is neither saved
                ' nor applied to the index form.
                If rows.Length = 1 Then
                    rows(0)("isEnabled") = CheckedItem.Checked
                    ' The whole dataset is written back after each single change, before the index
                    ' form is updated, so the file already holds the new value even if
                    ' ShowHideColumns fails.
                    MemberSettings.WriteXml(clsSettings.AppDataPath & "\" & "dsMemberSettings.xsd", XmlWriteMode.WriteSchema)
                    fMembersIndex.ShowHideColumns(CheckedItem)
                End If
            Else
                ' The Friends branch mirrors the Members branch, using FriendSettings, its own
                ' file and the friends index form.
                rows = FriendSettings.Tables("MemberFields").Select("AFM='" & Organization.AFM & "' AND FieldName='" & FieldName & "'")
                If rows.Length = 1 Then
                    rows(0)("isEnabled") = CheckedItem.Checked
                    FriendSettings.WriteXml(clsSettings.AppDataPath & "\" & "dsFriendSettings.xsd", XmlWriteMode.WriteSchema)
                    fFriendsIndex.ShowHideColumns(CheckedItem)
                End If
            End If

        Catch ex As Exception
            Exc = ex.Message
        End Try
        ' Errors from the lookup, the write or the column update are logged and shown; the list
        ' item keeps its new check state.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub

    Private Sub lstSettings_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstSettings.ItemChecked
        ' Events raised while LoadSettings fills the list are not user edits.
        If IsPopulating Then Exit Sub
        ' Unchecking the last checked field is undone: the item is checked again and the user is
        ' warned, so at least one column stays visible. The uncheck itself never reaches
        ' SaveChanges.
        If Me.lstSettings.CheckedItems.Count = 0 Then
            e.Item.Checked = True
            MsgBox("Πρέπει να υπάρχει ένα τουλάχιστον πεδίο τσεκαρισμένο!", MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If
        ' Each accepted check change is saved and applied to the index form at once, with no
        ' separate confirm step.
        SaveChanges(e.Item)
    End Sub
End Class
