' Routes the main window's toolbar New, Save and Delete buttons to the child form that is active,
' and opens some child forms from menu items. Each toolbar handler reads ActivatedForm, exits when
' it is Nothing, and picks a target by the active form's Name string. Where one form class backs
' several child variables, the Name alone is ambiguous, so the handler then compares references
' with Is or reads the form's Tag as a LookupUses value. The record work happens in the child's
' CreateNew, Save or Delete method. Each menu handler builds a fresh form, centers it, makes it an
' MDI child of fMain and shows it, replacing the reference in the matching f-prefixed variable.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a new record on the active child form. Routing is by Name, so an active form whose
    ''' Name is not listed here does nothing.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' With no active child there is nothing to route to, and reading ActivatedForm.Name would
        ' fail on Nothing.
        If ActivatedForm Is Nothing Then Exit Sub

        ' Cases compare the form's Name property as a string, so changing a form's Name in its
        ' designer stops the button from reaching it, without any error.
        Select Case ActivatedForm.Name
            Case "frmWFAssignments"
                fWFAssignments.CreateNew()

            Case "frmMemberRecord"
                ' Select Case True runs the first case whose condition is True. The
                ' frmMemberRecord class serves both fMemberRecord and fFriendRecord, so the
                ' reference decides which one gets the call. If the active form is neither
                ' instance, nothing happens.
                Select Case True
                    Case ActivatedForm Is fMemberRecord
                        fMemberRecord.CreateNew()
                    Case ActivatedForm Is fFriendRecord
                        fFriendRecord.CreateNew()
                End Select

            Case "frmClientsList"
                fClientsList.CreateNew()

            Case "frmDeposits"
                fDeposits.CreateNew()

            Case "frmDeposit"
                fDeposit.CreateNew()

            Case "frmWithdrawals"
                fWithdrawals.CreateNew()

            Case "frmWithdrawal"
                fWithdrawal.CreateNew()

            Case "frmUsers"
                fUsers.CreateNew()

            Case "frmDefaultReason"
                fDefaultReason.CreateNew()

            Case "frmMember"
                ' Here Case Else sends every frmMember instance other than fFriend to fMember,
                ' even when the active instance is not fMember itself.
                Select Case True
                    Case ActivatedForm Is fFriend
                        fFriend.CreateNew()
                    Case Else
                        fMember.CreateNew()
                End Select

            Case "frmAsset"
                fAsset.CreateNew()

            Case "frmMembersIndex"
                ' Reference check as above: fMembersIndex if it is the active form, otherwise
                ' fFriendsIndex.
                Select Case True
                    Case ActivatedForm Is fMembersIndex
                        fMembersIndex.CreateNew()
                    Case Else
                        fFriendsIndex.CreateNew()
                End Select

            Case "frmAssetsIndex"
                fAssetsIndex.CreateNew()

            Case "frmBooksIndex"
                fBooksIndex.CreateNew()

            Case "frmBook"
                fBook.CreateNew()

            ' For the suppliers list, New works on the single-supplier form. An existing fSupplier
            ' is brought forward with Activate and then cleared with CreateNew. Otherwise a new
            ' form is built already in the CreateNew state and shown as an MDI child of fMain.
            Case "frmSuppliers"
                If Not fSupplier Is Nothing Then
                    fSupplier.Activate()
                    fSupplier.CreateNew()
                Else
                    fSupplier = New frmSupplier(FormStates.CreateNew)
                    fSupplier.StartPosition = FormStartPosition.CenterScreen
                    fSupplier.MdiParent = fMain
                    fSupplier.Show()
                    fSupplier.Activate()
                End If

            Case "frmReceipTemplates"
                fReceipTemplates.CreateNew()

            Case "frmReceptDesigner"
                fReceptDesigner.CreateNew()

            Case "frmPriceList"
                fPriceList.CreateNew()

            Case "frmReceipt"
                fReceipt.CreateNew()

            Case "frmSupplier"
                fSupplier.CreateNew()

            Case "frmBudgetDrawing"
                fBudgetDrawing.CreateNew()

            Case "frmBudget"
                fBudget.CreateNew()

            ' This case matches frmFundSources but does nothing. Fund sources get New through the
            ' frmLookups case with Tag FundSources.
            Case "frmFundSources"

            Case "frmLookups"
                ' frmLookups backs six lookup lists, and its Tag is cast to LookupUses to choose
                ' the matching variable. For example, a form built by mnuInvoiceTypes_Click with
                ' LookupUses.InvoiceTypes is routed to fLookupInvoiceTypes. A Tag value matching
                ' none of the six cases does nothing.
                Select Case CType(ActivatedForm.Tag, LookupUses)
                    Case LookupUses.FundSources
                        fLookupFundSources.CreateNew()

                    Case LookupUses.IncomeSources
                        fLookupIncomeSources.CreateNew()

                    Case LookupUses.IncomeTypes
                        fLookupIncomeTypes.CreateNew()

                    Case LookupUses.OutcomeTypes
                        fLookupOutcomeTypes.CreateNew()

                    Case LookupUses.SupplierCategories
                        fLookupSupplierCategories.CreateNew()

                    Case LookupUses.InvoiceTypes
                        fLookupInvoiceTypes.CreateNew()

                End Select

            Case "frmOutcome"
                fOutcome.CreateNew()

            Case "frmBill"
                fBill.CreateNew()

            Case "frmIncome"
                fIncome.CreateNew()

            Case "frmAPD"
                fAPD.CreateNew()

        End Select

    End Sub

    ''' <summary>
    ''' Saves the active child form, using the same Name dispatch as New. Its list of names is
    ''' separate, so many report forms here support Save but have no New.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If ActivatedForm Is Nothing Then Exit Sub


        ' VB Select Case runs only the first matching case and never falls through to the next
        ' one.
        Select Case ActivatedForm.Name
            Case "frmIKAStatementReport"
                fIKAStatementReport.Save()

            Case "frmMTPYStatementReport"
                fMTPYStatementReport.Save()

            Case "frmLaborOutcomes"
                fLaborOutcomes.Save()

            Case "frmOutcomeLabor"
                fOutcomeLabor.Save()

            Case "frmChargesReport"
                fChargesReport.Save()

            Case "frmAssetsReport"
                fAssetsReport.Save()

            Case "frmAssetsHistoryReport"
                fAssetsHistoryReport.Save()

            Case "frmBooksReport"
                fBooksReport.Save()

            Case "frmBorrowsReport"
                fBorrowsReport.Save()

            Case "frmAllMembersRecordsReport"
                fAllMembersRecordsReport.Save()

            Case "frmAnalisysReport"
                fAnalisysReport.Save()

            Case "frmMovements"
                fMovements.Save()

            Case "frmMemberRecordReport"
                fMemberRecordReport.Save()

            Case "frmTempTaxStatement"
                fTempTaxStatement.Save()

            Case "frmStatementTempReport"
                fStatementTempReport.Save()

            Case "frmTaxCertifReport"
                fTaxCertifReport.Save()

            Case "frmStatementReport"
                fStatementReport.Save()

            Case "frmDeposit"
                fDeposit.Save()

            Case "frmWithdrawal"
                fWithdrawal.Save()

            Case "frmDepositsReport"
                fDepositsReport.Save()

            Case "frmBillHistReport"
                fBillHistReport.Save()

            Case "frmPriceListReport"
                fPriceListReport.Save()

            Case "frmUsers"
                fUsers.Save()

            Case "frmLogReport"
                fLogReport.Save()

            Case "frmBudgetModifs"
                fBudgetModifs.Save()

            Case "frmDefaultReason"
                fDefaultReason.Save()

            Case "frmMember"
                ' Any frmMember that is not fFriend is saved through fMember.
                Select Case True
                    Case ActivatedForm Is fFriend
                        fFriend.Save()
                    Case Else
                        fMember.Save()
                End Select

            Case "frmCertifReport"
                ' frmCertifReport serves two report instances. An active instance that is neither
                ' of them is not saved.
                Select Case True
                    Case ActivatedForm Is fMTPYCertifReport
                        fMTPYCertifReport.Save()
                    Case ActivatedForm Is fIKACertifReport
                        fIKACertifReport.Save()
                End Select

            Case "frmAsset"
                fAsset.Save()

            Case "frmBook"
                fBook.Save()

            Case "frmPersonFields"
                ' Any frmPersonFields instance other than fMemberFields is saved through
                ' fFriendFields.
                Select Case True
                    Case ActivatedForm Is fMemberFields
                        fMemberFields.Save()
                    Case Else
                        fFriendFields.Save()
                End Select

            Case "frmCashReport"
                ' Any frmCashReport instance other than fCashReportMems is saved through
                ' fCashReportFriends.
                Select Case True
                    Case ActivatedForm Is fCashReportMems
                        fCashReportMems.Save()
                    Case Else
                        fCashReportFriends.Save()
                End Select

            Case "frmLabels"
                fLabels.Save()

            Case "frmInOutReport"
                fInOutReport.Save()

            Case "frmReceptDesigner"
                fReceptDesigner.Save()

            Case "frmReceipt"
                fReceipt.Save()

            ' frmDatabase matches an empty case, so it saves nothing. Because VB cases do not fall
            ' through, it does not reach the frmMembersReport branch below.
            Case "frmDatabase"
            Case "frmMembersReport"
                ' Here fFriendsReport is tested first, and every other frmMembersReport instance
                ' goes to fMembersReport.
                Select Case True
                    Case ActivatedForm Is fFriendsReport
                        fFriendsReport.Save()
                    Case Else
                        fMembersReport.Save()
                End Select

            Case "frmReceiptsReport"
                fReceiptsReport.Save()

            Case "frmSumCodes"
                fSumCodes.Save()

            Case "frmSupplier"
                fSupplier.Save()

            Case "frmBudgetDrawing"
                fBudgetDrawing.Save()

            Case "frmBudget"
                fBudget.Save()

            Case "frmBudgetCodes"
                fBudgetCodes.Save()

            Case "frmBudgetDraft"
                fBudgetDraft.Save()

            Case "frmFundSources"

            Case "frmModifyBudget"
                fModifyBudget.Save()

            Case "frmOutcome"
                fOutcome.Save()

            Case "frmOutcomeTax"
                fOutcomeTax.Save()

            Case "frmOutcomeIKA"
                fOutcomeIKA.Save()

            Case "frmOutcomeMTPY"
                fOutcomeMTPY.Save()

            Case "frmOutcomeTaxTemp"
                fOutcomeTaxTemp.Save()

            Case "frmIncome"
                fIncome.Save()

            Case "frmOrganization"
                fOrganization.Save()

            Case "frmAPD"
                fAPD.Save()

            Case "frmOutcomeAPD"
                fOutcomeAPD.Save()

            ' frmParams likewise matches an empty case and does not run fAssessment.Save.
            Case "frmParams"
            Case "frmAssessment"
                fAssessment.Save()

            Case "frmBudgetReport"
                fBudgetReport.Save()

            Case "frmMovesByReason"
                fMovesByReason.Save()

            Case "frmBudgetDraftReport"
                fBudgetDraftReport.Save()

            Case "frmReportView"
                fReportView.Save()

            Case "frmBudgetImage"
                fBudgetImage.Save()

            Case "frmCashBook"
                fCashBook.Save()

            Case "frmBill"
                fBill.Save()

            Case "frmSupCustReport"
                fSupCustReport.Save()

            Case "frmBillsReport"
                fBillsReport.Save()
        End Select
    End Sub

    ''' <summary>
    ''' Deletes through the active child form, with the same guard and Name dispatch as New and
    ''' Save. Names not listed here, such as most record-editing forms, do nothing on Delete.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If ActivatedForm Is Nothing Then Exit Sub


        Select Case ActivatedForm.Name
            Case "frmWFSendReceive"
                fWFSendReceive.Delete()

            Case "frmMemberRecord"
                ' If the active frmMemberRecord is neither fMemberRecord nor fFriendRecord, no
                ' delete is issued.
                Select Case True
                    Case ActivatedForm Is fMemberRecord
                        fMemberRecord.Delete()
                    Case ActivatedForm Is fFriendRecord
                        fFriendRecord.Delete()
                End Select

            Case "frmAssetsIndex"
                fAssetsIndex.Delete()

            Case "frmBooksIndex"
                fBooksIndex.Delete()

            Case "frmUsers"
                fUsers.Delete()

            Case "frmClientsList"
                fClientsList.Delete()

            Case "frmPriceList"
                fPriceList.Delete()

            Case "frmDefaultReason"
                fDefaultReason.Delete()

            Case "frmReceipTemplates"
                fReceipTemplates.Delete()

            ' Delete for frmSuppliers acts on the list form fSuppliers itself. New for the same
            ' Name goes to the single-record form fSupplier.
            Case "frmSuppliers"
                fSuppliers.Delete()

            Case "frmBudgetDrawing"
                fBudgetDrawing.Delete()

            Case "frmBudget"
                fBudget.Delete()

            Case "frmFundSources"

            Case "frmBudgetCodes"
                fBudgetCodes.Delete()

            Case "frmVouchers"
                fVouchers.Delete()

            Case "frmReceiptIndex"
                fReceiptIndex.Delete()

            Case "frmPDAs"
                fPDAs.Delete()

            Case "frmLookups"
                ' Same Tag-based routing as New: the LookupUses value in the active form's Tag
                ' selects which lookup variable's Delete runs.
                Select Case CType(ActivatedForm.Tag, LookupUses)
                    Case LookupUses.FundSources
                        fLookupFundSources.Delete()

                    Case LookupUses.IncomeSources
                        fLookupIncomeSources.Delete()

                    Case LookupUses.IncomeTypes
                        fLookupIncomeTypes.Delete()

                    Case LookupUses.OutcomeTypes
                        fLookupOutcomeTypes.Delete()

                    Case LookupUses.SupplierCategories
                        fLookupSupplierCategories.Delete()

                    Case LookupUses.InvoiceTypes
                        fLookupInvoiceTypes.Delete()

                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Opens a new income form already in the CreateNew state. Assigning it to fIncome means later
    ''' toolbar calls routed for frmIncome go to this newest instance.
    ''' </summary>
    Private Sub mnuCashTake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCashTake.Click
        fIncome = New frmIncome(FormStates.CreateNew)
        fIncome.StartPosition = FormStartPosition.CenterScreen
        fIncome.MdiParent = fMain
        fIncome.Show()
    End Sub

    ''' <summary>
    ''' Same pattern for outcomes: a new frmOutcome in the CreateNew state replaces the form held in
    ''' fOutcome, and toolbar calls for frmOutcome use that reference.
    ''' </summary>
    Private Sub mnuCashPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCashPay.Click
        fOutcome = New frmOutcome(FormStates.CreateNew)
        fOutcome.StartPosition = FormStartPosition.CenterScreen
        fOutcome.MdiParent = fMain
        fOutcome.Show()
    End Sub

    ''' <summary>
    ''' Builds the lookup form with LookupUses.InvoiceTypes, the value that the frmLookups branches
    ''' of New and Delete look for in the Tag to reach fLookupInvoiceTypes.
    ''' </summary>
    Private Sub mnuInvoiceTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInvoiceTypes.Click
        fLookupInvoiceTypes = New frmLookups(LookupUses.InvoiceTypes)
        fLookupInvoiceTypes.StartPosition = FormStartPosition.CenterScreen
        fLookupInvoiceTypes.MdiParent = fMain
        fLookupInvoiceTypes.Show()
    End Sub


    ''' <summary>
    ''' Opens the vouchers form, and Delete on the toolbar then reaches it through fVouchers.
    ''' </summary>
    Private Sub mnuVouchers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVouchers.Click
        fVouchers = New frmVouchers
        fVouchers.StartPosition = FormStartPosition.CenterScreen
        fVouchers.MdiParent = fMain
        fVouchers.Show()
    End Sub

    ''' <summary>
    ''' Opens the organization form, and Save on the toolbar then reaches it through fOrganization.
    ''' </summary>
    Private Sub mnuOrganization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrganization.Click
        fOrganization = New frmOrganization
        fOrganization.StartPosition = FormStartPosition.CenterScreen
        fOrganization.MdiParent = fMain
        fOrganization.Show()
    End Sub

End Class
