''' <summary>
''' A user control that shows a hint line and a progress line, set through write-only properties and
''' blanked when the control loads.
''' </summary>
Public Class uProgress

    Private Sub uProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.lblHint.Text = ""
        Me.lblProgress.Text = ""
    End Sub

  
    Public WriteOnly Property Hint() As String
        Set(ByVal value As String)
            Me.lblHint.Text = value
        End Set
     
    End Property

    Public WriteOnly Property Progress() As String
        Set(ByVal value As String)
            Me.lblProgress.Text = value
        End Set
    End Property
End Class
