' Declares the controls and private fields of an income-entry form. The controls include a context
' menu, panels of labels, combo boxes and text boxes for an income record, a date picker with a
' check box, a save-file dialog and a background worker. Dispose is the only method here. It
' releases the designer's component container before handing off to the base Form. The remaining
' members are fields whose values come from code other than the designer plumbing here.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmIncome
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Form still releases its handle and child controls
        ' even if disposing the component container throws.
        Try
            ' The container is released only on an explicit Dispose call, not from a finalizer
            ' pass where disposing is False. It is also skipped when the form created no
            ' components, because the field then remains Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in the class attach to these controls with Handles clauses, and the
    ''' handlers move with the control if the field is reassigned.
    ''' </summary>
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEmpty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCreateInvoices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblCancelled As System.Windows.Forms.Label
    Friend WithEvents lblPayable As System.Windows.Forms.Label
    Friend WithEvents pnlIncome As System.Windows.Forms.Panel
    Friend WithEvents btnNewType As System.Windows.Forms.Button
    Friend WithEvents cboIncomeType As System.Windows.Forms.ComboBox
    Friend WithEvents lblReceipt As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkPersistDate As System.Windows.Forms.CheckBox
    Friend WithEvents DateIncome As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboIncomeSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboBudgetCodes As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents pnlPayer As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblPayer As System.Windows.Forms.Label
    Friend WithEvents txtFPA As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtReceipt As System.Windows.Forms.TextBox
    Friend WithEvents lblBill As System.Windows.Forms.Label
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents btnPayer As System.Windows.Forms.Button
    Friend WithEvents lblTempSumary As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExportToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFL As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' A BackgroundWorker runs DoWork on a thread-pool thread, so form controls should only be
    ''' touched from its ProgressChanged or RunWorkerCompleted handlers, which run on the UI thread.
    ''' </summary>
    Friend WithEvents BGW As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboChild As System.Windows.Forms.ComboBox

#Region "Variables"

#Region "Data Variables"
    ''' <summary>
    ''' These DataTable fields start as Nothing. Any access before they are assigned raises a
    ''' NullReferenceException.
    ''' </summary>
    Private tblBudgetCodes As DataTable
    Private tblCumulators As DataTable
    Private tblIncomeTypes As DataTable
    Private tblIncomeSources As DataTable
    Private IncomesTemp As DataTable
#End Region

    Private mFormState As FormStates
    ''' <summary>
    ''' Until it is assigned, this Long defaults to 0, and the Boolean fields below default to
    ''' False.
    ''' </summary>
    Private mIdIncome As Long
    Private mGridRow As DataRow
    Private IsPopulating As Boolean

    Private Member As cMember

    Private Customer As ListViewItem
    Private mIndexPurpose As IndexPurposes
    Private SelRow As DataGridViewRow
    Private ButtonPurpose As ButtonPurposes
    Private ExportFile As String
    Private PROG As uProgress
    Private IsInserting As Boolean
    Private IsAborted As Boolean
#End Region

End Class
