' Represents a member as a ListView row filled from a DataRow. The constructor's Purpose decides
' which columns are read. The visible columns are, in order: id, last name, first name, father's
' name, and insert date formatted with myMod.FormatDateSimple. Update later rewrites those same
' sub-items and fields in place. Inactive members are drawn with a strikeout font.
Imports System.Windows.Forms
Imports ZenraLia.myMod
Public Class cMember
    Inherits ListViewItem
    ''' <summary>
    ''' Only MemberList and FriendsList have a branch in the constructor, so an item built with
    ''' MemberReport keeps its field defaults and has no sub-items.
    ''' </summary>
    Public Enum Purposes
        MemberList = 0
        MemberReport
        FriendsList
    End Enum
    Public IdMember As Integer = 0
    Public FirstName As String = ""
    Public LastName As String = ""
    Public FatherName As String = ""
    Public IsActive As Boolean = True
    Public DeactivateReason As String = ""
    ''' <summary>
    ''' Kept as the raw column value; the display copy is reparsed and reformatted separately.
    ''' </summary>
    Public DateInsert As String = Nothing
    Public DateDeactivate As String = Nothing
    Public Phone As String = ""
    Public Address As String = ""
    Public Email As String = ""
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal dRow As DataRow, ByVal Purpose As Purposes)
        MyBase.New()
        If Purpose = Purposes.MemberList Then
            ' These assignments convert the column values implicitly. A DBNull in any of them
            ' fails to convert, and only DateDeactivate is checked for DBNull.
            IdMember = dRow("idMember")
            FirstName = dRow("FirstName")
            LastName = dRow("LastName")
            FatherName = dRow("FatherName")
            IsActive = dRow("IsActive")
            DateInsert = dRow("DateInsert")
            Phone = dRow("Phone")
            Address = dRow("Address")
            Email = dRow("Email")
            ' The id is both the first column's text and the Tag, so code can find the member from
            ' the selected row.
            MyBase.Text = dRow("idMember")
            MyBase.SubItems.Add(dRow("LastName"))
            MyBase.SubItems.Add(dRow("FirstName"))
            MyBase.SubItems.Add(dRow("FatherName"))
            ' The date is parsed with CDate and reformatted, so the shown text can differ from the
            ' stored DateInsert string.
            MyBase.SubItems.Add(CDate(dRow("DateInsert")).ToString(myMod.FormatDateSimple))
            MyBase.Tag = dRow("idMember")
            If IsActive = False Then
                MyBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Strikeout)
                DeactivateReason = dRow("DeactivateReason")
                ' Only DateDeactivate may be null here; when it is, the field stays Nothing.
                If dRow("DateDeactivate") IsNot DBNull.Value Then
                    DateDeactivate = dRow("DateDeactivate")
                End If
            End If
        ElseIf Purpose = Purposes.FriendsList Then
            ' Friends rows skip the contact and deactivation fields and are never struck out, but
            ' they have the same five columns.
            IdMember = dRow("idMember")
            FirstName = dRow("FirstName")
            LastName = dRow("LastName")
            FatherName = dRow("FatherName")
            IsActive = dRow("IsActive")
            DateInsert = dRow("DateInsert")
            MyBase.Text = dRow("idMember")
            MyBase.SubItems.Add(dRow("LastName"))
            MyBase.SubItems.Add(dRow("FirstName"))
            MyBase.SubItems.Add(dRow("FatherName"))
            MyBase.SubItems.Add(CDate(dRow("DateInsert")).ToString(myMod.FormatDateSimple))
            MyBase.Tag = dRow("idMember")
        End If
    End Sub
    ''' <summary>
    ''' Update writes sub-items 1 to 4 by index, so the item must already have been built with
    ''' MemberList or FriendsList. A default-constructed item has none of them.
    ''' </summary>
    Public Sub Update(ByVal dRow As DataRow)
        IdMember = dRow("idMember")
        FirstName = dRow("FirstName")
        LastName = dRow("LastName")
        FatherName = dRow("FatherName")
        IsActive = dRow("IsActive")
        DateInsert = dRow("DateInsert")
        Phone = dRow("Phone")
        Address = dRow("Address")
        Email = dRow("Email")
        MyBase.SubItems.Item(1).Text = dRow("LastName")
        MyBase.SubItems.Item(2).Text = dRow("FirstName")
        MyBase.SubItems.Item(3).Text = dRow("FatherName")
        MyBase.SubItems.Item(4).Text = CDate(dRow("DateInsert")).ToString(myMod.FormatDateSimple)
        If IsActive = False Then
            MyBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Strikeout)
            DeactivateReason = dRow("DeactivateReason")
            If dRow("DateDeactivate") IsNot DBNull.Value Then
                DateDeactivate = dRow("DateDeactivate")
            End If
        Else
            ' Reactivating a member drops the strikeout font and clears the deactivation data left
            ' from an earlier Update.
            MyBase.Font = Nothing
            DeactivateReason = ""
            DateDeactivate = Nothing
        End If
    End Sub
End Class
