' Holds one user's id, full name and four permission flags. SetData copies them from a DataRow and
' leaves the row's displayed text untouched.
Imports System.Windows.Forms

Public Class cUser
    Inherits ListViewItem
    Public IdUser As Integer = 0
    Public Fullname As String = ""
    ''' <summary>
    ''' Each flag starts True and stays that way until SetData overwrites it.
    ''' </summary>
    Public IsAdmin As Boolean = True
    Public CashDesk As Boolean = True
    Public EditData As Boolean = True
    Public Designers As Boolean = True
    Public Sub SetData(ByVal dRow As DataRow)
        IdUser = dRow("idUser")
        Fullname = dRow("FullName")
        IsAdmin = dRow("isAdmin")
        CashDesk = dRow("cashDesk")
        EditData = dRow("editData")
        Designers = dRow("designers")
    End Sub
End Class
