<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMember
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbMember As System.Windows.Forms.TabControl
    Friend WithEvents tbGen As System.Windows.Forms.TabPage
    Friend WithEvents tbSup As System.Windows.Forms.TabPage
    Friend WithEvents chkIsHonMember As System.Windows.Forms.CheckBox
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtMotherName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lnkPhoto As System.Windows.Forms.LinkLabel
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents DateInsert As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblRegDate As System.Windows.Forms.Label
    Friend WithEvents grpDeactivateReason As System.Windows.Forms.GroupBox
    Friend WithEvents txtDateDeactivate As System.Windows.Forms.Label
    Friend WithEvents txtDeactivateReason As System.Windows.Forms.TextBox
    Friend WithEvents chkIsActive As System.Windows.Forms.CheckBox
    Friend WithEvents txtFatherName As System.Windows.Forms.TextBox
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TXT010 As System.Windows.Forms.TextBox
    Friend WithEvents LBL016 As System.Windows.Forms.Label
    Friend WithEvents TXT009 As System.Windows.Forms.TextBox
    Friend WithEvents LBL015 As System.Windows.Forms.Label
    Friend WithEvents BOL010 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL009 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL008 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL007 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL006 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL005 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL004 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL003 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL002 As System.Windows.Forms.CheckBox
    Friend WithEvents BOL001 As System.Windows.Forms.CheckBox
    Friend WithEvents DAT003 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DAT002 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DAT001 As System.Windows.Forms.DateTimePicker
    Friend WithEvents INT003 As System.Windows.Forms.ComboBox
    Friend WithEvents INT002 As System.Windows.Forms.ComboBox
    Friend WithEvents INT001 As System.Windows.Forms.ComboBox
    Friend WithEvents TXT008 As System.Windows.Forms.TextBox
    Friend WithEvents TXT007 As System.Windows.Forms.TextBox
    Friend WithEvents TXT006 As System.Windows.Forms.TextBox
    Friend WithEvents TXT005 As System.Windows.Forms.TextBox
    Friend WithEvents TXT004 As System.Windows.Forms.TextBox
    Friend WithEvents TXT003 As System.Windows.Forms.TextBox
    Friend WithEvents TXT002 As System.Windows.Forms.TextBox
    Friend WithEvents TXT001 As System.Windows.Forms.TextBox
    Friend WithEvents LBL014 As System.Windows.Forms.Label
    Friend WithEvents LBL013 As System.Windows.Forms.Label
    Friend WithEvents LBL012 As System.Windows.Forms.Label
    Friend WithEvents LBL011 As System.Windows.Forms.Label
    Friend WithEvents LBL010 As System.Windows.Forms.Label
    Friend WithEvents LBL009 As System.Windows.Forms.Label
    Friend WithEvents LBL008 As System.Windows.Forms.Label
    Friend WithEvents LBL007 As System.Windows.Forms.Label
    Friend WithEvents LBL006 As System.Windows.Forms.Label
    Friend WithEvents LBL005 As System.Windows.Forms.Label
    Friend WithEvents LBL004 As System.Windows.Forms.Label
    Friend WithEvents LBL003 As System.Windows.Forms.Label
    Friend WithEvents LBL002 As System.Windows.Forms.Label
    Friend WithEvents LBL001 As System.Windows.Forms.Label
    Friend WithEvents tbIncomes As System.Windows.Forms.TabPage
    Friend WithEvents lstIncomes As System.Windows.Forms.ListView
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TXT020 As System.Windows.Forms.TextBox
    Friend WithEvents LBL026 As System.Windows.Forms.Label
    Friend WithEvents TXT019 As System.Windows.Forms.TextBox
    Friend WithEvents LBL025 As System.Windows.Forms.Label
    Friend WithEvents TXT018 As System.Windows.Forms.TextBox
    Friend WithEvents TXT017 As System.Windows.Forms.TextBox
    Friend WithEvents TXT016 As System.Windows.Forms.TextBox
    Friend WithEvents TXT015 As System.Windows.Forms.TextBox
    Friend WithEvents TXT014 As System.Windows.Forms.TextBox
    Friend WithEvents TXT013 As System.Windows.Forms.TextBox
    Friend WithEvents TXT012 As System.Windows.Forms.TextBox
    Friend WithEvents TXT011 As System.Windows.Forms.TextBox
    Friend WithEvents LBL024 As System.Windows.Forms.Label
    Friend WithEvents LBL023 As System.Windows.Forms.Label
    Friend WithEvents LBL022 As System.Windows.Forms.Label
    Friend WithEvents LBL021 As System.Windows.Forms.Label
    Friend WithEvents LBL020 As System.Windows.Forms.Label
    Friend WithEvents LBL019 As System.Windows.Forms.Label
    Friend WithEvents LBL018 As System.Windows.Forms.Label
    Friend WithEvents LBL017 As System.Windows.Forms.Label
    Friend WithEvents tbDocuments As System.Windows.Forms.TabPage
    Friend WithEvents lstDocuments As System.Windows.Forms.ListView
    Friend WithEvents DocImages As System.Windows.Forms.ImageList
    Friend WithEvents MNUDocs As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

#Region "Dichiarazione variabili e controlli"

    Dim tblMemberFields As DataTable 'contiene i campi descrittivi
    Dim tblPriceList As DataTable 'listino prezzi
    Dim MemberPrices As DataTable 'fee dei singoli membri
    Dim MemberDocuments As DataTable 'documenti di un membro
    Dim mFormState As myMod.FormStates
    Dim mIdMember As Integer
    Dim SelMember As DataRow
    Dim RequiredFields As List(Of Control)  'conterrà i controlli obbligatori
    Dim CustomTextFields As Hashtable   'array con i campi personalizzati che sono TextBox
    Dim ValidateFieldsAs As Hashtable 'conterrà il validation type dei controlli personalizzati (del tipo TextBox)
    Dim LabelsVisible As Hashtable  'indica se le Label dei campi personalizzati sono visibili o meno
    Dim AddedControls As Hashtable   'conterrà l'oggetto Label o TextBox (puri , senza maschera) aggiunto
    Dim LastTabIndex As Integer
    Dim VisibleControls As Integer  'numero di controlli visibili (tenendo conto se sono TextBox o ComboBox)
    Dim UniqueField As String
    Dim IsPolulating As Boolean
    Dim IncomesChanged As Boolean
    Dim CCUtil As CreditCardUtility    'CreditCard Utility
    Private mIndexPurpose As IndexPurposes
    Dim m_SortingColumn As ColumnHeader

#End Region

End Class
