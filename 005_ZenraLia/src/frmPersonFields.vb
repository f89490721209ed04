' Designer part of a form that releases its component container and declares labels, a text-box
' list, three hashtables, a population flag, a counter and an index-purpose value.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPersonFields
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is disposed even if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label45 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents Label48 As Label

    Dim TextFields As List(Of TextBox)
    Dim TextLengths As Hashtable
    Dim TextReq As Hashtable
    Dim TextValdAs As Hashtable

    Dim isPopulating As Boolean
    Dim LoadedFields As Integer

    Dim mIndexPurpose As IndexPurposes

End Class
