' Builds a list-view row from a template DataRow: idGroup as text, both titles and an active-state
' word as sub-items, idTemplate in Tag, and UsedBy kept for the read-only Used property.
Imports System.Windows.Forms
Imports System.Data


Public Class clsReceiptTemplate
    Inherits ListViewItem
    Private mUsed As Integer
    Public Sub New(ByVal dRow As DataRow)
        Me.Text = dRow("idGroup")
        Me.SubItems.Add(dRow("MainTitle"))
        Me.SubItems.Add(dRow("SubTitle"))
        If dRow("isActive") Then
            Me.SubItems.Add("ΝΑΙ")
        Else
            Me.SubItems.Add("ΟΧΙ")
            ' Inactive templates are also struck through.
            Me.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Strikeout)
        End If
        Me.Tag = dRow("idTemplate")
        mUsed = dRow("UsedBy")
    End Sub
    Public ReadOnly Property Used() As Integer
        Get
            Return mUsed
        End Get
    End Property
End Class
