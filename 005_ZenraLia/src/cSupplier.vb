' Represents a supplier as a ListView row built from a DataRow. Only the SupplierList purpose
' fills it. The row shows category, title and AFM, and its Tag holds IdSupplier. Inactive
' suppliers are drawn with a strikeout font.
Imports System.Windows.Forms
Public Class cSupplier
    Inherits ListViewItem
    ''' <summary>
    ''' The constructor handles only SupplierList; a SupplierReport item keeps its defaults.
    ''' </summary>
    Public Enum Purposes
        SupplierList = 0
        SupplierReport
    End Enum
    Public IdSupplier As Integer = 0
    Public IdCategory As Integer = 0
    Public Category As String = ""
    Public Title As String = ""
    Public Address As String = ""
    Public AFM As String = ""
    Public DOY As String = ""
    Public IsActive As Boolean = True
    Public Used As Integer = 0
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal dRow As DataRow, ByVal Purpose As Purposes)
        MyBase.New()
        If Purpose = Purposes.SupplierList Then
            IdSupplier = dRow("idSupplier")
            IdCategory = dRow("idCategory")
            ' Category is the only column checked for DBNull; a null category is shown as "-- --".
            If IsDBNull(dRow("Category")) = True Then
                Category = "-- --"
            Else
                Category = dRow("Category")
            End If
            Title = dRow("Title")
            Address = dRow("Address")
            AFM = dRow("AFM")
            DOY = dRow("DOY")
            IsActive = dRow("isActive")
            Used = dRow("Used")
            ' Category is the first column, so sorting on column 0 groups suppliers by category.
            MyBase.Text = Category
            MyBase.SubItems.Add(Title)
            MyBase.SubItems.Add(AFM)
            MyBase.Tag = IdSupplier
            If IsActive = False Then
                MyBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Strikeout)
            End If
        End If
    End Sub

End Class
