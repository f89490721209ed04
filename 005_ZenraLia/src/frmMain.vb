' Designer-generated declarations for the application's main window. The menu strip, toolbar,
' status strip, image list and their items are held as Friend WithEvents fields, so any handler in
' the class can bind to them through a Handles clause, and other code in the assembly can reach
' them directly. The Dispose override first frees the components container and then always hands
' off to the base form. Three private fields at the end hold per-form state that the designer does
' not manage.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees that MyBase.Dispose runs even if disposing the container throws,
        ' so the form's window handle and child controls are still released.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects such
            ' as the container must not be touched then. The Nothing test covers a form whose
            ' container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The same flag is passed on, so the base form applies the same
            ' managed-versus-finalizer rule to its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new object to a WithEvents field detaches every Handles-bound handler from the
    ''' old object and attaches it to the new one. Replacing one of these controls at run time
    ''' therefore keeps its event wiring.
    ''' </summary>
    Friend WithEvents STS As System.Windows.Forms.StatusStrip
    Friend WithEvents stUser As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Menu items further down are declared in no particular nesting order. Where each one sits in
    ''' this strip's hierarchy is decided where the items are added to their parents' DropDownItems,
    ''' not by the order of these fields.
    ''' </summary>
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisconnect As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators get fields too, even though they raise no useful events. This lets code hide or
    ''' show them together with the items they divide.
    ''' </summary>
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIndexes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdmin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCatalog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMembers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBudgetDrawing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSuppliers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFundSources As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIncomeSources As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIncomeTypes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutcomeTypes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSupplierCategories As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBudget As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCashDesk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCashPay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCashTake As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVouchers As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A toolbar separate from the menu. Because its buttons are WithEvents fields, their Click
    ''' events can share handlers with menu items through one Handles list.
    ''' </summary>
    Friend WithEvents TS1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IML As System.Windows.Forms.ImageList
    Friend WithEvents mnuInvoiceTypes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOrganization As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuBudgetImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAPD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAPDs As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A second status label, so the strip can report more than one value at once.
    ''' </summary>
    Friend WithEvents stBudgetYear As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuRestAnalysis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBudgets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuModifyBudget As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuActivateBudget As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseBudget As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssessment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuErrorLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuStatements As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTempStatements As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMovements As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMovementsAnalisys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMevesByReason As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAssetStates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssetSources As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssetCategories As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBooks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAuthors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWorkFlow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssignments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSendReceive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLaborOutcomes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMTPY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIKA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMTPYCertifs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuIKACertifs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeNames As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Class-level Dim makes this Private and not WithEvents, so unlike the controls above it is
    ''' reachable only inside frmMain and cannot be used in a Handles clause. It stays Nothing until
    ''' code assigns it.
    ''' </summary>
    Dim DocumentTemplates As DocRes.clsDocuments
    ''' <summary>
    ''' Also Private and not WithEvents, so none of this control's events can be bound by Handles.
    ''' Any handler must be attached with AddHandler after the control is assigned.
    ''' </summary>
    Dim TextBlock As HtmlRichText.HtmlRichTextBox
    ''' <summary>
    ''' Boolean fields start as False, so the form begins in the not-populating state until code
    ''' sets this flag.
    ''' </summary>
    Dim IsPopulating As Boolean
End Class
