''' <summary>
''' Class       : frmOutcome
''' Usage       : manage outcome expenses
''' Purpose     : it is the core form of the application it allow user to select codes and create outcomes. Outcomes can 
'''               be inserted by copy paste of copy from older similar outcome
''' </summary>
''' <remarks>
''' </remarks>
''' 
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOutcome
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs and releases the window handle
        ' even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so other managed objects
            ' must not be touched then; components may also be Nothing if no designer component
            ' ever needed the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This has to stay last so that the child components are released before the form's
            ' own handle.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMTPYPercent As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtIKAEmployeePercent As System.Windows.Forms.TextBox
    Friend WithEvents lblIKAEmployeeAmount As System.Windows.Forms.Label
    Friend WithEvents lblIKAEmployerAmount As System.Windows.Forms.Label
    Friend WithEvents lblMTPYAmount As System.Windows.Forms.Label
    Friend WithEvents cboChild As System.Windows.Forms.ComboBox
    Friend WithEvents chkToSupCustReport As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' holds the types of Outcomes
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Administrator]	18/7/2006	Created
    ''' </history>
    Private tblOutcomeTypes As DataTable
    ''' <summary>
    ''' the types of cost controled Invoices
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Administrator]	19/10/2015	Created
    ''' </history>
    Private tblInvoiceTypes As DataTable
    ''' <summary>
    ''' holds the table of cumulators for the specified year
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Administrator]	4/8/2006	Created
    ''' </history>
    Private tblCumulators As DataTable
    ''' <summary>
    ''' holds the specified bill history 
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Administrator]	30/10/2007	Created
    ''' </history>
    Private BillHistory As DataTable
    ''' <summary>
    ''' the temporary table of outcomes to be commited
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Administrator]	15/08/2006	Created
    ''' </history>
    Private OutcomesTemp As DataTable
    ''' <summary>
    ''' the budget codes
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    '''     8/12/2010 last change
    ''' 	[Administrator]	15/08/2006	Created
    ''' </history>
    Private tblCodes As DataTable
    ''' <summary>
    ''' holds the state of the form
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Administrator]	3/4/2007	Created
    ''' </history>
    Private mFormState As myMod.FormStates
    ''' <summary>
    ''' the id outcome under modification/deletion/insertion
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Administrator]	9/9/2006	Created
    ''' </history>
    Private mIdOutcome As Int64
    Private mGridRow As DataRow
    ''' <summary>
    ''' One As clause covers both names, so both are Object and can hold Nothing; changing the type
    ''' here changes it for both.
    ''' </summary>
    Private PrevDate, NextDate As Object
    Private IsPopulating As Boolean
    Private Supplier As ListViewItem
    ''' <summary>
    ''' It is 0 until assigned, just like TempOutcomeID.
    ''' </summary>
    Private mIdBill As Int64
    ''' <summary>
    ''' Decimal holds amounts in base 10, so values like 0.10 stay exact when summed or subtracted,
    ''' which Double would not guarantee.
    ''' </summary>
    Private BillAmount As Decimal
    Private AmountPaidForBill As Decimal
    Private AmountToPayForBill As Decimal
    ''' <summary>
    ''' This is Decimal for the same reason as the bill amounts, so comparisons against them do not
    ''' drift by rounding.
    ''' </summary>
    Private LoadedOutcomeAmount As Decimal
    Private SelRow As DataGridViewRow
    ''' <summary>
    ''' It is False until set, so the exceeded state must be set explicitly for each check.
    ''' </summary>
    Private ExcedingRemCaused As Boolean
    Private ExcededCodes As String
    Private ExportFile As String
    Private AmountOfInsertedBill As Decimal
    Private PROG As uProgress
    Private IsInserting As Boolean
    Private IsAborted As Boolean
    Private APDTypeTitle As String
    Private ProcessAborted As Boolean
End Class
