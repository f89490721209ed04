Partial Public Class frmMember
    Inherits System.Windows.Forms.Form
#Region "golobal varibles"
#End Region

End Class
