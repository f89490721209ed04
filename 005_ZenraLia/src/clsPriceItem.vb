''' <summary>
''' List-view row carrying an IsUnpredict flag and current and original start and end date strings.
''' </summary>
Public Class clsPriceItem
    Inherits ListViewItem
    Public IsUnpredict As Boolean = False
    Public DateStart As String = Nothing
    Public DateEnd As String = Nothing

    Public OriginalDateStart As String = Nothing
    Public OriginalDateEnd As String = Nothing
End Class
