' Sets up the main window and opens the program's other windows from its menus. The constructor
' prepares shared variables, builds the designer controls and runs Init with IsPopulating held
' True. Init sets button images and tooltips, the icons and the DPI factor, and builds the
' document-template menu. Load then resets the shared form tracking and disconnects. Each menu
' handler creates a child form, parents it to fMain and shows it, and closing this window ends the
' whole application.
Imports DocRes
Imports Globals


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' myMod.PrepareVars runs before InitializeComponent, when none of this form's controls exist
    ''' yet.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        myMod.PrepareVars()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        IsPopulating = True
        ' IsPopulating stays True for all of Init and is cleared only afterwards; SelectBudgetYear
        ' guards its programmatic selection the same way.
        Init()
        IsPopulating = False
        ' Connect is enabled only if the ClientsPath folder exists when the form is constructed;
        ' nothing here checks it again later.
        mnuConnect.Enabled = IO.Directory.Exists(ClientsPath)

    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The tray icon is hidden first so it does not linger in the notification area once the
        ' process ends.
        Me.NOTIF.Visible = False
        ' Application.Exit also closes every other open form, so closing this window ends the
        ' whole program; when Exit itself closes it, Exit is not called again.
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        myMod.GreekCulture()
        ManualUpdatingCompleted = False
        ' Version.ToString gives the four-part major.minor.build.revision form, so the caption
        ' reads the title followed by that version in parentheses.
        Me.Text = My.Application.Info.Title & " (Έκδοση " & My.Application.Info.Version.ToString & ")"
        Me.NOTIF.Text = My.Application.Info.Title

        ' Only direct children of the form are recoloured; controls nested inside containers keep
        ' their own BackColor.
        For Each Ctrl As Control In Me.Controls
            Ctrl.BackColor = System.Drawing.Color.White
        Next


        ' A new empty collection replaces any earlier one, and ActivatedForm is cleared before
        ' ButtonStates runs, so the button states are computed with no child form active.
        myMod.LoadedForms = New Collection
        myMod.ActivatedForm = Nothing
        myMod.ButtonStates()


        ' Every start therefore begins in the disconnected state.
        myMod.Disconnect()

    End Sub

    ''' <summary>
    ''' Shows a balloon over the tray icon for 3000 ms, though Windows may apply its own minimum and
    ''' maximum display times.
    ''' </summary>
    Sub Notify(Message As String, Title As String, InfoType As InfoTypes)

        'OK HERE FOR SIMPLICITY sInfoType is treated as numeric

        Me.NOTIF.BalloonTipText = Message
        Me.NOTIF.BalloonTipTitle = Title
        ' The InfoTypes value is assigned straight to BalloonTipIcon, so its number is read as a
        ' ToolTipIcon: 0 None, 1 Info, 2 Warning, 3 Error.
        Me.NOTIF.BalloonTipIcon = InfoType
        Me.NOTIF.ShowBalloonTip(3000)

    End Sub


    Public Sub ResetNotifier()
        'Force a hide and show of notification datasource 
        Me.NOTIF.Visible = False
        ' Toggling Visible off and on removes the tray icon and adds it again.
        Me.NOTIF.Visible = True
    End Sub

    Private Sub Init()

        Me.btnNew.Image = ImageRes.clsImages.CreateNew
        Me.btnSave.Image = ImageRes.clsImages.Save
        Me.btnDelete.Image = ImageRes.clsImages.Delete
        Me.btnPrint.Image = ImageRes.clsImages.Print
        Me.btnMembers.Image = ImageRes.clsImages.Members
        Me.btnFriends.Image = ImageRes.clsImages.Friends
        Me.btnSuppliers.Image = ImageRes.clsImages.Supplier
        Me.btnBudget.Image = ImageRes.clsImages.Money
        Me.btnCashBook.Image = ImageRes.clsImages.Book

        Me.btnNew.ToolTipText = "Νέο..."
        Me.btnSave.ToolTipText = "Αποθήκευση"
        Me.btnDelete.ToolTipText = "Διαγραφή"
        Me.btnPrint.ToolTipText = "Εκτύπωση"
        Me.btnMembers.ToolTipText = "Μητρώο μελών"
        Me.btnFriends.ToolTipText = "Κατάλογος φίλων"
        Me.btnSuppliers.ToolTipText = "Κατάλογος συναλλασσομένων"
        Me.btnBudget.ToolTipText = "Προϋπολογισμός"
        Me.btnCashBook.ToolTipText = "Βιβλίο ταμείου"

        ' The five module buttons start disabled; Init itself never enables them.
        Me.btnMembers.Enabled = False
        Me.btnFriends.Enabled = False
        Me.btnSuppliers.Enabled = False
        Me.btnBudget.Enabled = False
        Me.btnCashBook.Enabled = False

        Me.cboBudgetYears.Visible = False


        ' These keys are the names by which the images are fetched from IML.
        IML.Images.Add("ok", ImageRes.clsImages.Check)
        IML.Images.Add("loc", ImageRes.clsImages.Lock)

        IML.Images.Add("coins", ImageRes.clsImages.Coins)
        IML.Images.Add("doc", ImageRes.clsImages.DocumentEmpty)

        Me.NOTIF.Icon = ImageRes.clsImages.Key
        Me.Icon = ImageRes.clsImages.Key

        ' Must be created before the template menu is built, because that code reads
        ' DocumentTemplates.Documents.
        DocumentTemplates = New clsDocuments

        'DPI CAlculating

        Using g As Graphics = Me.CreateGraphics()
            Dim dpiX = CInt(g.DpiX) '96 default
            ' Integer divided by Integer with / gives a Double in VB: 96 DPI gives 1.0, 120 gives
            ' 1.25 and 144 gives 1.5.
            DPIFactor = dpiX / 96 'Other possible valuse are 120d and 144d (in the last case might have to add support for 126 DPI graphic icons!)
        End Using



        If DocumentTemplates.Documents.Count > 0 Then

            Me.mnuDocTemplates.Enabled = True
            Dim MenuItem As ToolStripMenuItem

            For Each d As clsDocument In DocumentTemplates.Documents

                MenuItem = New ToolStripMenuItem
                MenuItem.Text = d.Title
                ' The Tag carries the resource name that DocTemplateMenuHandler reads back to find
                ' the template.
                MenuItem.Tag = d.ResourceName
                AddHandler MenuItem.Click, AddressOf DocTemplateMenuHandler
                Me.mnuDocTemplates.DropDownItems.Add(MenuItem)
            Next
        Else
            Me.mnuDocTemplates.Enabled = False
        End If


    End Sub

    Public Sub SelectBudgetYear(SelectedYear As Integer)
        'Utiity to set the budget Year select combo 
        IsPopulating = True
        ' Linear search that stops at the first item whose ID matches; if no item matches, the
        ' current selection is left unchanged.
        For Each item As cComboItem In Me.cboBudgetYears.Items
            If item.ID = SelectedYear Then
                Me.cboBudgetYears.SelectedItem = item
                Exit For
            End If
        Next
        IsPopulating = False
    End Sub


    Private Sub DocTemplateMenuHandler(sender As Object, e As EventArgs)
        'OPen the clsDocuments proper template file.....
        Exc = ""
        Try
            Dim ResourceName As String = CStr(CType(sender, ToolStripMenuItem).Tag)
            Dim docTitle As String = CType(sender, ToolStripMenuItem).Text

            Me.TextBlock = New HtmlRichText.HtmlRichTextBox
            ' The template text is loaded as RTF into a fresh HtmlRichTextBox only so that
            ' SaveFile can write it to disk.
            TextBlock.Rtf = clsDocuments.GetItem(ResourceName)

            ' The file name comes from the resource name alone, so opening the same template again
            ' overwrites the earlier temp file.
            Me.TextBlock.SaveFile(clsSettings.TempPath & "\" & ResourceName & ".rtf")
            ' Process.Start hands the .rtf path to the shell, which opens it with whatever program
            ' is associated with that extension.
            Process.Start(clsSettings.TempPath & "\" & ResourceName & ".rtf")


        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub


    Private Sub mnuConnect_Click(sender As Object, e As EventArgs) Handles mnuConnect.Click

        ' Each click creates a new instance and fClientsList points to the newest; the same holds
        ' for every menu handler below.
        fClientsList = New frmClientsList
        fClientsList.MdiParent = fMain
        fClientsList.Show()
    End Sub

    Private Sub mnuDisconnect_Click(sender As Object, e As EventArgs) Handles mnuDisconnect.Click


        myMod.Disconnect()
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click

        ' Close raises FormClosing, which calls Application.Exit, so disconnecting first happens
        ' before every window closes.
        myMod.Disconnect()
        Me.Close()
    End Sub

    Private Sub mnuMembers_Click(sender As Object, e As EventArgs) Handles mnuMembers.Click
        fMembersIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Members, Nothing)
        fMembersIndex.StartPosition = FormStartPosition.CenterScreen
        fMembersIndex.MdiParent = fMain
        fMembersIndex.Show()
    End Sub

    Private Sub mnuBudgetDrawing_Click(sender As Object, e As EventArgs) Handles mnuBudgetDrawing.Click
        ' Opens the budget drawing form in its CreateNew state.
        fBudgetDrawing = New frmBudgetDrawing(myMod.FormStates.CreateNew)
        fBudgetDrawing.StartPosition = FormStartPosition.CenterScreen
        fBudgetDrawing.MdiParent = fMain
        fBudgetDrawing.Show()
    End Sub

    Private Sub mnuSuppliers_Click(sender As Object, e As EventArgs) Handles mnuSuppliers.Click
        fSuppliers = New frmSuppliers(Nothing)
        fSuppliers.StartPosition = FormStartPosition.CenterScreen
        fSuppliers.MdiParent = fMain
        fSuppliers.Show()
    End Sub

    Private Sub mnuSupplierCategories_Click(sender As Object, e As EventArgs) Handles mnuSupplierCategories.Click
        ' One frmLookups class serves every lookup list; the LookupUses value picks the list, and
        ' each list has its own form variable.
        fLookupSupplierCategories = New frmLookups(LookupUses.SupplierCategories)
        fLookupSupplierCategories.StartPosition = FormStartPosition.CenterScreen
        fLookupSupplierCategories.MdiParent = fMain
        fLookupSupplierCategories.Show()
    End Sub

    Private Sub mnuFundSources_Click(sender As Object, e As EventArgs) Handles mnuFundSources.Click
        fLookupFundSources = New frmLookups(LookupUses.FundSources)
        fLookupFundSources.StartPosition = FormStartPosition.CenterScreen
        fLookupFundSources.MdiParent = fMain
        fLookupFundSources.Show()
    End Sub

    Private Sub mnuIncomeSources_Click(sender As Object, e As EventArgs) Handles mnuIncomeSources.Click
        fLookupIncomeSources = New frmLookups(LookupUses.IncomeSources)
        fLookupIncomeSources.StartPosition = FormStartPosition.CenterScreen
        fLookupIncomeSources.MdiParent = fMain
        fLookupIncomeSources.Show()
    End Sub

    Private Sub mnuIncomeTypes_Click(sender As Object, e As EventArgs) Handles mnuIncomeTypes.Click
        fLookupIncomeTypes = New frmLookups(LookupUses.IncomeTypes)
        fLookupIncomeTypes.StartPosition = FormStartPosition.CenterScreen
        fLookupIncomeTypes.MdiParent = fMain
        fLookupIncomeTypes.Show()
    End Sub
    Private Sub mnuOutcomeTypes_Click(sender As Object, e As EventArgs) Handles mnuOutcomeTypes.Click
        fLookupOutcomeTypes = New frmLookups(LookupUses.OutcomeTypes)
        fLookupOutcomeTypes.StartPosition = FormStartPosition.CenterScreen
        fLookupOutcomeTypes.MdiParent = fMain
        fLookupOutcomeTypes.Show()
    End Sub


    Private Sub mnuIndexes_Click(sender As Object, e As EventArgs) Handles mnuIndexes.Click

    End Sub

    Private Sub mnuBudget_Click(sender As Object, e As EventArgs) Handles mnuBudget.Click
        ' The form is given Organization.Budget at construction.
        fBudgetCodes = New frmBudgetCodes(Organization.Budget)
        fBudgetCodes.StartPosition = FormStartPosition.CenterScreen
        fBudgetCodes.MdiParent = fMain
        fBudgetCodes.Show()
    End Sub


End Class
