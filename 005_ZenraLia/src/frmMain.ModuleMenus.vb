' Opens the application's working windows from the main menu. Each click handler builds a fresh
' form, centres it, makes it a child of the form held in fMain and shows it without blocking.
' Every handler stores its new instance in a field named after the form, so code that later reads
' that field sees only the most recent window opened from that item. Several items reuse
' frmLookups, passing a LookupUses value so one form class serves different lists. The
' translations item differs: it opens modally, with no parent and no stored reference. The class
' also declares the InfoTypes enumeration.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each click builds a new frmBudgetHistory instead of reusing the one in fBudgetHistory, so
    ''' clicking twice leaves two windows open and the field refers only to the second; the same
    ''' holds for every MDI handler below.
    ''' </summary>
    Private Sub mnuBudgetHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBudgetHistory.Click
        fBudgetHistory = New frmBudgetHistory
        ' StartPosition is read when the form is first shown, so it has to be set before Show for
        ' the centring to take effect.
        fBudgetHistory.StartPosition = FormStartPosition.CenterScreen
        ' Setting MdiParent makes the form a child window of fMain; Windows Forms raises an
        ' exception here if fMain is not an MDI container, and the form stays a top-level window
        ' if fMain is Nothing.
        fBudgetHistory.MdiParent = fMain
        ' Show returns at once, so the handler ends while the child stays open and the user can
        ' move between several open children.
        fBudgetHistory.Show()
    End Sub

    Private Sub mnuDeposits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeposits.Click
        fDeposits = New frmDeposits
        fDeposits.StartPosition = FormStartPosition.CenterScreen
        fDeposits.MdiParent = fMain
        fDeposits.Show()
    End Sub

    Private Sub mnuBankAccounts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBankAccounts.Click
        ' frmLookups is built with a LookupUses value, here BankAccounts, and that argument is the
        ' only thing that tells its instances apart; each lookup item keeps the instance in a
        ' field of its own.
        fLookupBankAccounts = New frmLookups(LookupUses.BankAccounts)
        fLookupBankAccounts.StartPosition = FormStartPosition.CenterScreen
        fLookupBankAccounts.MdiParent = fMain
        fLookupBankAccounts.Show()
    End Sub

    Private Sub mnuWithdraws_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWithdraws.Click
        fWithdrawals = New frmWithdrawals
        fWithdrawals.StartPosition = FormStartPosition.CenterScreen
        fWithdrawals.MdiParent = fMain
        fWithdrawals.Show()
    End Sub

    Private Sub mnuCertifs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCertifs.Click
        fTaxCertificates = New frmTaxCertificates
        fTaxCertificates.StartPosition = FormStartPosition.CenterScreen
        fTaxCertificates.MdiParent = fMain
        fTaxCertificates.Show()
    End Sub

    Private Sub mnuStatements_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStatements.Click
        fTaxStatements = New frmTaxStatements
        fTaxStatements.StartPosition = FormStartPosition.CenterScreen
        fTaxStatements.MdiParent = fMain
        fTaxStatements.Show()
    End Sub

    Private Sub mnuTempStatements_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTempStatements.Click
        fTaxTempStatements = New frmTaxTempStatements
        fTaxTempStatements.StartPosition = FormStartPosition.CenterScreen
        fTaxTempStatements.MdiParent = fMain
        fTaxTempStatements.Show()
    End Sub

    Private Sub mnuMovements_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMovements.Click
        fMovements = New frmMovements
        fMovements.StartPosition = FormStartPosition.CenterScreen
        fMovements.MdiParent = fMain
        fMovements.Show()
    End Sub

    Private Sub mnuMovementsAnalisys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMovementsAnalisys.Click
        fMovementsAnalisys = New frmMovementsAnalisys
        fMovementsAnalisys.StartPosition = FormStartPosition.CenterScreen
        fMovementsAnalisys.MdiParent = fMain
        fMovementsAnalisys.Show()
    End Sub

    Private Sub mnuMevesByReason_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMevesByReason.Click
        fMovesByReason = New frmMovesByReason
        fMovesByReason.StartPosition = FormStartPosition.CenterScreen
        fMovesByReason.MdiParent = fMain
        fMovesByReason.Show()
    End Sub

    Private Sub mnuAssets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAssets.Click
        fAssetsIndex = New frmAssetsIndex
        fAssetsIndex.StartPosition = FormStartPosition.CenterScreen
        fAssetsIndex.MdiParent = fMain
        fAssetsIndex.Show()
    End Sub

    Private Sub mnuAssetStates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAssetStates.Click
        ' Same form class as the bank accounts item with a different LookupUses value; the other
        ' lookup items below follow this exact pattern, each with its own field.
        fLookupAssetStates = New frmLookups(LookupUses.AssetStates)
        fLookupAssetStates.StartPosition = FormStartPosition.CenterScreen
        fLookupAssetStates.MdiParent = fMain
        fLookupAssetStates.Show()
    End Sub

    Private Sub mnuAssetSources_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAssetSources.Click
        fLookupAssetSources = New frmLookups(LookupUses.AssetSources)
        fLookupAssetSources.StartPosition = FormStartPosition.CenterScreen
        fLookupAssetSources.MdiParent = fMain
        fLookupAssetSources.Show()
    End Sub

    Private Sub mnuAssetCategories_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAssetCategories.Click
        fLookupAssetCategories = New frmLookups(LookupUses.AssetCategories)
        fLookupAssetCategories.StartPosition = FormStartPosition.CenterScreen
        fLookupAssetCategories.MdiParent = fMain
        fLookupAssetCategories.Show()
    End Sub

    Private Sub mnuBooks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBooks.Click
        fBooksIndex = New frmBooksIndex
        fBooksIndex.StartPosition = FormStartPosition.CenterScreen
        fBooksIndex.MdiParent = fMain
        fBooksIndex.Show()
    End Sub

    Private Sub mnuAuthors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAuthors.Click
        fLookupAuthors = New frmLookups(LookupUses.Authors)
        fLookupAuthors.StartPosition = FormStartPosition.CenterScreen
        fLookupAuthors.MdiParent = fMain
        fLookupAuthors.Show()
    End Sub

    Private Sub mnuTags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTags.Click
        fLookupTags = New frmLookups(LookupUses.Tags)
        fLookupTags.StartPosition = FormStartPosition.CenterScreen
        fLookupTags.MdiParent = fMain
        fLookupTags.Show()
    End Sub

    Private Sub mnuAssignments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAssignments.Click
        fWFAssignments = New frmWFAssignments
        fWFAssignments.StartPosition = FormStartPosition.CenterScreen
        fWFAssignments.MdiParent = fMain
        fWFAssignments.Show()
    End Sub

    Private Sub mnuSendReceive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSendReceive.Click
        fWFSendReceive = New frmWFSendReceive
        fWFSendReceive.StartPosition = FormStartPosition.CenterScreen
        fWFSendReceive.MdiParent = fMain
        fWFSendReceive.Show()
    End Sub

    Private Sub mnuLaborOutcomes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLaborOutcomes.Click
        fLaborOutcomes = New frmLaborOutcomes
        fLaborOutcomes.StartPosition = FormStartPosition.CenterScreen
        fLaborOutcomes.MdiParent = fMain
        fLaborOutcomes.Show()
    End Sub

    Private Sub mnuMTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMTPY.Click
        fMTPY = New frmMTPY
        fMTPY.StartPosition = FormStartPosition.CenterScreen
        fMTPY.MdiParent = fMain
        fMTPY.Show()
    End Sub

    Private Sub mnuIKA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIKA.Click
        fIKA = New frmIKA
        fIKA.StartPosition = FormStartPosition.CenterScreen
        fIKA.MdiParent = fMain
        fIKA.Show()
    End Sub

    Private Sub mnuMTPYCertifs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMTPYCertifs.Click
        fMTPYCertificates = New frmMTPYCertificates
        fMTPYCertificates.StartPosition = FormStartPosition.CenterScreen
        fMTPYCertificates.MdiParent = fMain
        fMTPYCertificates.Show()
    End Sub

    Private Sub mnuIKACertifs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIKACertifs.Click
        fIKACertificates = New frmIKACertificates
        fIKACertificates.StartPosition = FormStartPosition.CenterScreen
        fIKACertificates.MdiParent = fMain
        fIKACertificates.Show()
    End Sub

    Private Sub mnuChangeNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeNames.Click
        ' With New creates an instance that can be reached only inside this block; unlike the
        ' other menu items, no field keeps a reference to it.
        With New frmTranslations
            .StartPosition = FormStartPosition.CenterScreen
            ' ShowDialog opens the form modally and blocks until it is closed, and no MdiParent is
            ' set because Windows Forms refuses to show an MDI child as a modal dialog.
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Severity levels nested inside frmMain, so code outside the class refers to them as
    ''' frmMain.InfoTypes; None is 0, the value an uninitialised variable of this type holds.
    ''' </summary>
    Public Enum InfoTypes
        None = 0
        Info = 1
        Warning = 2
        ''' <summary>
        ''' Error is a Visual Basic keyword, so the brackets are needed to use it as a member name.
        ''' </summary>
        [Error] = 3
    End Enum

End Class
