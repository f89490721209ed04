' Posts the form's draft payment orders to the database in one background run, and keeps the
' in-memory draft list. When the BGW worker finishes, the user confirms the posting. The prompt
' adds a list of overdrawn budget codes when ExcedingRemCaused is set. The UI is then locked and
' BGWINV runs CreateOutcomeInvoices off the UI thread, and its completion handler unlocks the UI
' and reports the result. CreateOutcomeInvoices reloads the drafts, inserts each one through a
' stored procedure with recomputed taxes, marks fully covered bills as paid and empties the draft
' table, all in one transaction. State is shared through form fields: Exc carries the error text
' from the worker to the handler, IsAborted stops the loop, and OutcomesTemp holds the drafts
' bound to grdInvoices.
Imports System.Threading
Imports VistaDB
Imports VistaDB.Provider

Partial Public Class frmOutcome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls are unlocked first, so the form stays usable if the run was aborted or the user
    ''' declines the prompt. They are locked again only once posting actually starts.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        PROG.Hide()
        IsInserting = False
        fMain.btnNew.Enabled = True
        fMain.btnSave.Enabled = True
        btnAddToTemp.Enabled = True
        MNU.Enabled = True
        grdInvoices.Enabled = True
        pnlOutcome.Enabled = True
        pnlBill.Enabled = True
        ' Both abort flags must be clear. Otherwise the handler ends after unlocking and nothing
        ' is posted.
        If ProcessAborted = False And IsAborted = False Then
            ' The prompt depends on two things. If any draft row is linked to a bill (idBill above
            ' zero), it adds that bills are marked paid only when the orders cover the amount
            ' owed. If ExcedingRemCaused is set, it adds a warning that lists ExcededCodes. A No
            ' answer leaves the drafts untouched.
            If OutcomesTemp.Select("idBill>0").Length = 0 Then
                If ExcedingRemCaused Then
                    If MsgBox("Έχετε επιλέξει την καταχώρηση όλων των ενταλμάτων από το πρόχειρο." & vbCrLf & "Τα εντάλματα πληρωμής θα καταχωρηθούν με βάση την ημερομηνία κατά αύξουσα σειρά." &
                              vbCrLf & vbCrLf & "ΠΡΟΣΟΧΗ!" & vbCrLf & "Θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου στα πιο κάτω κεφ. προϋπολογισμού:" & vbCrLf &
                              ExcededCodes & vbCrLf & "Θέλετε οποσδήποτε να πραγματοποιηθεί η καταχώρηση;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else
                    If MsgBox("Έχετε επιλέξει την καταχώρηση όλων των ενταλμάτων από το πρόχειρο." & vbCrLf & "Τα εντάλματα πληρωμής θα καταχωρηθούν με βάση την ημερομηνία κατά αύξουσα σειρά." & vbCrLf & MSGSure,
                              MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            Else
                If ExcedingRemCaused Then
                    If MsgBox("Έχετε επιλέξει την καταχώρηση όλων των ενταλμάτων από το πρόχειρο. Τα εντάλματα πληρωμής θα καταχωρηθούν με βάση την ημερομηνία κατά αύξουσα σειρά. " & vbCrLf &
                              "Τα παραστατικά που αντλήσατε από το πρόχειρο παραστατικών, θα σημανθούν ως εξοφλημένα, μόνο εφόσον το ποσό των ενταλμάτων καλύπτει το οφειλόμενο ποσό." & vbCrLf & vbCrLf & "ΠΡΟΣΟΧΗ!" & vbCrLf & "Θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου στα πιο κάτω κεφ. προϋπολογισμού:" & vbCrLf & ExcededCodes &
                              vbCrLf & "Θέλετε οποσδήποτε να πραγματοποιηθεί η καταχώρηση;",
                              MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else
                    If MsgBox("Έχετε επιλέξει την καταχώρηση όλων των ενταλμάτων από το πρόχειρο. Τα εντάλματα πληρωμής θα καταχωρηθούν με βάση την ημερομηνία κατά αύξουσα σειρά. " & vbCrLf &
                              "Τα παραστατικά που αντλήσατε από το πρόχειρο παραστατικών, θα σημανθούν ως εξοφλημένα, μόνο εφόσον το ποσό των ενταλμάτων καλύπτει το οφειλόμενο ποσό." & vbCrLf & MSGSure,
                              MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' This mirrors the unlock block above: the same controls stay disabled for the length
            ' of the BGWINV run and are re-enabled in BGWINV_RunWorkerCompleted.
            PROG.Show()
            PROG.Hint = "Ενταλματοποίηση. Παρακαλώ περιμένετε..."
            PROG.Progress = ""
            IsInserting = True

            fMain.btnNew.Enabled = False
            fMain.btnSave.Enabled = False
            btnAddToTemp.Enabled = False
            MNU.Enabled = False
            grdInvoices.Enabled = False
            pnlOutcome.Enabled = False
            pnlBill.Enabled = False

            ' ProcessAborted is cleared before the new run, while the posting loop itself checks
            ' IsAborted.
            ProcessAborted = False
            BGWINV.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' This runs on a pool thread, so CreateOutcomeInvoices can report a failure only through Exc,
    ''' which the completion handler reads.
    ''' </summary>
    Private Sub BGWINV_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWINV.DoWork
        CreateOutcomeInvoices()
    End Sub

    Private Sub BGWINV_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWINV.RunWorkerCompleted
        PROG.Hide()
        ' CreateOutcomeInvoices may replace OutcomesTemp with a freshly filled DataTable, so the
        ' grid is rebound to the current object. After a successful run that table has been
        ' cleared; after an abort it still holds the reloaded drafts.
        grdInvoices.DataSource = OutcomesTemp
        IsInserting = False
        fMain.btnNew.Enabled = True
        fMain.btnSave.Enabled = True
        btnAddToTemp.Enabled = True
        MNU.Enabled = True
        grdInvoices.Enabled = True
        pnlOutcome.Enabled = True
        pnlBill.Enabled = True

        ' If Exc is empty but IsAborted is set, the user stopped the run. The fields are cleared,
        ' no success message is shown, and the transaction has already been rolled back.
        If Exc.Length > 0 Then
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ClearFields()
            If IsAborted = False Then
                MsgBox("Όλα τα εντάλματα πληρωμής καταχωρήθηκαν με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Posts every draft row as an outcome inside a single transaction. The order is: collect bill
    ''' ids from the in-memory drafts, reload the drafts from the database, insert each row, settle
    ''' the bills, delete the drafts, commit. An exception or an abort leaves Tran set, so Finally
    ''' rolls the whole run back.
    ''' </summary>
    Private Sub CreateOutcomeInvoices()
        ' The method runs only when Exc is empty on entry. Otherwise nothing is written, and the
        ' completion handler shows the text Exc already held.
        If Exc.Length = 0 Then
            Dim dr As DataRow = Nothing
            Dim CurrentNo As Integer
            Dim FromID As Long = Nothing
            Dim ToID As Long = Nothing
            Dim pAmountText As VistaDBParameter
            Dim comm, comm1 As VistaDBCommand
            Dim dbConn As VistaDBConnection
            Dim Pay As Decimal
            Dim DS As DataSet
            Dim AD As VistaDBDataAdapter
            Dim Tran As VistaDBTransaction = Nothing
            Dim Count As Integer
            Dim BillIDNo As Long
            Dim OutID As Long
            Dim Payabe As Decimal
            Dim TaxList As List(Of Long)
            Dim IKAEmployerPercent As Decimal
            Dim IKAEmployeePercent As Decimal
            Dim MTPYPercent As Decimal
            Dim pDrawingBudgetID As VistaDBParameter
            Dim pOutcomeType As VistaDBParameter
            Dim pInvoiceType As VistaDBParameter
            Dim TaxPurpose As TaxTypes
            Dim TaxPercent As Decimal
            Dim cTaxCalculator As clsTaxCalculator

            'Create the necessary parameters for the outcome invoice insertion
            Dim pBudgetID As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
            ' Each parameter is created once and reused for every row; only its value changes per
            ' iteration.
            Dim pBillID As New VistaDBParameter("@idBill", VistaDBType.BigInt, 8, 1)
            pOutcomeType = New VistaDBParameter("@OutcomeType", VistaDBType.NVarChar, 100, 1)
            pDrawingBudgetID = New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
            Dim pSupplierID As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
            pInvoiceType = New VistaDBParameter("@InvoiceType", VistaDBType.NVarChar, 100, 1)
            Dim pReceipt As New VistaDBParameter("@Receipt", VistaDBType.NVarChar, 20, 1)
            Dim pAmount As New VistaDBParameter("@Amount", VistaDBType.Money)
            Dim pFPA As New VistaDBParameter("@FPA", VistaDBType.Money)
            Dim pUser As New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
            pAmountText = New VistaDBParameter("@AmountText", VistaDBType.NVarChar, 150, 1)
            Dim pDateOutcome As New VistaDBParameter("@DateOutcome", VistaDBType.Date)
            Dim pDateBill As New VistaDBParameter("@DateBill", VistaDBType.Date)
            Dim pComments As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 150, 1)
            Dim pTaxPercent As New VistaDBParameter("@TaxPercent", VistaDBType.Decimal)
            Dim pTaxAmount As New VistaDBParameter("@TaxAmount", VistaDBType.Money)
            Dim pTaxComments As New VistaDBParameter("@TaxComments", VistaDBType.NVarChar, 150, 1)
            Dim pTaxPurpose As New VistaDBParameter("@TaxPurpose", VistaDBType.Int, 4, 1)
            Dim pMTPYPercent As New VistaDBParameter("@MTPYPercent", VistaDBType.Decimal)
            Dim pMTPYStampPercent As New VistaDBParameter("@MTPYStampPercent", VistaDBType.Decimal)
            Dim pMTPYOGAPercent As New VistaDBParameter("@MTPYOGAPercent", VistaDBType.Decimal)
            Dim pIKAEmployerPercent As New VistaDBParameter("@IKAEmployerPercent", VistaDBType.Decimal)
            Dim pIKAEmployeePercent As New VistaDBParameter("@IKAEmployeePercent", VistaDBType.Decimal)
            Dim pMTPYAmount As New VistaDBParameter("@MTPYAmount", VistaDBType.Money)
            Dim pMTPYStampAmount As New VistaDBParameter("@MTPYStampAmount", VistaDBType.Money)
            Dim pMTPYOGAAmount As New VistaDBParameter("@MTPYOGAAmount", VistaDBType.Money)
            Dim pIKAEmployerAmount As New VistaDBParameter("@IKAEmployerAmount", VistaDBType.Money)
            Dim pIKAEmployeeAmount As New VistaDBParameter("@IKAEmployeeAmount", VistaDBType.Money)
            Dim pToCustSup As New VistaDBParameter("@ToCustSup", VistaDBType.Bit, 1, 1)

            Payabe = Nothing
            Pay = Nothing
            Count = Nothing
            BillIDNo = Nothing
            dbConn = Nothing
            comm = Nothing
            comm1 = Nothing
            AD = Nothing
            DS = Nothing
            IKAEmployerPercent = Nothing
            IKAEmployeePercent = Nothing
            MTPYPercent = Nothing
            TaxPurpose = TaxTypes.Regular
            TaxPercent = Nothing
            cTaxCalculator = Nothing
            ' Exc is cleared here so the completion handler sees only errors from this run.
            Exc = ""
            Try
                dbConn = New VistaDBConnection
                comm = New VistaDBCommand
                comm1 = New VistaDBCommand
                AD = New VistaDBDataAdapter
                DS = New DataSet
                dbConn.ConnectionString = Conn.ConnectionString
                comm.CommandType = CommandType.StoredProcedure
                comm1.CommandType = CommandType.Text
                comm.Connection = dbConn
                comm1.Connection = dbConn
                ' Stays True for the whole run; Finally resets it, also after an Exit Sub on abort.
                IsPopulating = True
                ' Bill ids are taken from the in-memory table before the reload below replaces it.
                ' So only bills linked from the drafts the form held are checked for payment
                ' later. Duplicates are skipped, so each bill is checked once.
                TaxList = New List(Of Long)
                For Each dr In OutcomesTemp.Select("idBill > 0")
                    If TaxList.IndexOf(dr("idBill")) = -1 Then
                        TaxList.Add(dr("idBill"))
                    End If
                Next
                ' The parameters are cleared so that usp_GetOutcomesTemp runs with none. The
                ' insert parameters are added only after the fill.
                comm.Parameters.Clear()
                comm.CommandText = "usp_GetOutcomesTemp"
                AD.SelectCommand = comm
                UpdateProgress("Ανάκτηση προχείρου.")
                ' These are fixed pauses on the worker thread; they lengthen the run but change no
                ' data.
                Thread.Sleep(500)
                ' One calculator is reused for every row, and SetValues replaces its inputs before
                ' each CalculateTaxes.
                cTaxCalculator = New clsTaxCalculator(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                dbConn.Open()
                AD.Fill(DS, "temp")
                ' From here on OutcomesTemp is the table read from the database. The rows posted
                ' are therefore the stored drafts, not the rows the grid was showing.
                OutcomesTemp = DS.Tables("temp")

                'Add the parameters to the command
                comm.Parameters.AddRange({pBudgetID, pBillID, pOutcomeType, pDrawingBudgetID, pSupplierID, pInvoiceType, pReceipt, pAmount, pFPA, pUser, pAmountText, pDateOutcome, pDateBill, pComments,
                                         pTaxPurpose, pTaxPercent, pTaxAmount, pTaxComments, pMTPYPercent, pMTPYStampPercent, pMTPYOGAPercent, pIKAEmployerPercent, pIKAEmployeePercent,
                                         pMTPYAmount, pMTPYStampAmount, pMTPYOGAAmount, pIKAEmployerAmount, pIKAEmployeeAmount, pToCustSup})
                'Set the stored procedure that will insert the outcome at the db
                comm.CommandText = "usp_CreateOutcomeInvoice"
                'Set the budget ID
                pBudgetID.Value = Organization.Budget.IdBudget
                UpdateProgress("Προετοιμασία....")
                Thread.Sleep(500)
                LogUserAction(UserActions.InitiateOutcomesFromTemp, "", False)
                ' Both commands join the transaction, so the inserts, the bill updates and the
                ' draft delete commit or roll back together.
                Tran = dbConn.BeginTransaction()
                comm.Transaction = Tran
                comm1.Transaction = Tran
                For Each dr In OutcomesTemp.Rows
                    ' Abort is checked once per row. Exit Sub still runs Finally, which rolls back
                    ' the rows already inserted, so the draft stays whole in the database.
                    If IsAborted = False Then
                        OutID = Nothing
                        TaxPercent = dr("TaxPercent")
                        ' TaxPurpose is reset to Regular for each row and then looked up by
                        ' matching the rate, rounded to two decimals, against TaxPercents. The
                        ' first equal entry picks TaxPurposes at the same index. For example, a
                        ' rate of 3.999 rounds to 4.00 and matches an entry of 4; with no match
                        ' the row keeps Regular.
                        TaxPurpose = TaxTypes.Regular
                        For CurrentNo = 0 To TaxPercents.Length - 1
                            If TaxPercents(CurrentNo) = CDec(TaxPercent.ToString("0.00")) Then
                                TaxPurpose = TaxPurposes(CurrentNo)
                                Exit For
                            End If
                        Next

                        MTPYPercent = dr("MTPYPercent")
                        IKAEmployerPercent = dr("IKAEmployerPercent")
                        IKAEmployeePercent = dr("IKAEmployeePercent")
                        ' These values come straight from the draft row, except the user id, which
                        ' is the logged-in user's and not one stored with the draft.
                        pBillID.Value = dr("idBill")
                        pOutcomeType.Value = dr("OutcomeType")
                        pDrawingBudgetID.Value = dr("idDrawingBudget")
                        pSupplierID.Value = dr("idSupplier")
                        pInvoiceType.Value = dr("InvoiceType")
                        pReceipt.Value = dr("Receipt")
                        pAmount.Value = dr("Amount")
                        pFPA.Value = dr("FPA")
                        pUser.Value = LoggedUser.IdUser
                        pComments.Value = dr("Comments")
                        pDateOutcome.Value = dr("DateOutcome")
                        pDateBill.Value = dr("DateBill")
                        pToCustSup.Value = dr("ToCustSup")
                        pTaxPercent.Value = TaxPercent
                        pTaxPurpose.Value = CInt(TaxPurpose)

                        'Calculate the new taxes for the Outcome
                        cTaxCalculator.SetValues(dr("Amount"), dr("FPA"), TaxPercent, MTPYPercent, IKAEmployerPercent, IKAEmployeePercent)
                        cTaxCalculator.CalculateTaxes()

                        ' Each calculated figure and rate is rounded to two decimals by formatting
                        ' it with "0.00" and parsing it back, so 12.346 is stored as 12.35. Both
                        ' the formatting and the parsing use the current culture, so the decimal
                        ' separator matches.
                        pTaxAmount.Value = CDec(cTaxCalculator.TaxAmount.ToString("0.00"))
                        pMTPYPercent.Value = CDec(MTPYPercent.ToString("0.00"))
                        pMTPYStampPercent.Value = CDec(cTaxCalculator.MTPYStampPercent.ToString("0.00"))
                        pMTPYOGAPercent.Value = CDec(cTaxCalculator.MTPYOGAPercent.ToString("0.00"))
                        pIKAEmployerPercent.Value = CDec(IKAEmployerPercent.ToString("0.00"))
                        pIKAEmployeePercent.Value = CDec(IKAEmployeePercent.ToString("0.00"))

                        pMTPYAmount.Value = CDec(cTaxCalculator.MTPYAmount.ToString("0.00"))
                        pMTPYStampAmount.Value = CDec(cTaxCalculator.MTPYStampAmount.ToString("0.00"))
                        pMTPYOGAAmount.Value = CDec(cTaxCalculator.MTPYOGAAmount.ToString("0.00"))
                        pIKAEmployerAmount.Value = CDec(cTaxCalculator.IKAEmployerAmount.ToString("0.00"))
                        pIKAEmployeeAmount.Value = CDec(cTaxCalculator.IKAEmployeeAmount.ToString("0.00"))

                        ' The amount in words is built from the calculator's Payable, not from the
                        ' row's Amount.
                        pAmountText.Value = TXT.LongToEuroFullText(cTaxCalculator.Payable, EuroTextFormats.FirstPerson)
                        pTaxComments.Value = dr("TaxComments")
                        OutID = comm.ExecuteScalar
                        ' The stored procedure returns the new outcome id, and only an id above
                        ' zero counts. FromID keeps the first such id (it starts at 0, the Long
                        ' value of Nothing), ToID keeps the latest, and Count feeds the progress
                        ' text. A row that returns zero or less is not counted but does not stop
                        ' the loop.
                        If OutID > 0 Then
                            If FromID = Nothing Then
                                FromID = OutID
                            End If
                            ToID = OutID
                            Count += 1
                            UpdateProgress("Καταχωρήθηκαν " & Count & " από " & OutcomesTemp.Rows.Count & " εντάλματα.")
                        End If
                    Else
                        Exit Sub
                    End If
                Next
                UpdateProgress("Η καταχώρηση ολοκληρώθηκε.")
                Thread.Sleep(300)
                UpdateProgress("Ενημέρωση παραστατικών...")
                Thread.Sleep(300)
                ' These queries run inside the transaction, so the SUM includes the outcomes just
                ' inserted. A bill is marked paid only when the total equals its Amount exactly.
                ' For example, a 500.00 bill with outcomes of 200.00 and 300.00 is marked, while
                ' one with only 200.00, or with 600.00, is not. The id is a Long, so the built SQL
                ' contains only digits there.
                For Each BillIDNo In TaxList
                    comm1.CommandText = "SELECT Amount FROM tblBills WHERE idBill=" & BillIDNo
                    Payabe = comm1.ExecuteScalar
                    comm1.CommandText = "SELECT SUM(Amount) FROM tblOutcomes WHERE idBill=" & BillIDNo
                    Pay = comm1.ExecuteScalar
                    If Pay = Payabe Then
                        comm1.CommandText = "UPDATE tblBills SET isPaid=1 WHERE idBill=" & BillIDNo
                        comm1.ExecuteNonQuery()
                    End If
                Next
                UpdateProgress("Η ενημέρωση παραστατικών ολοκληρώθηκε.")
                Thread.Sleep(300)
                UpdateProgress("Εκκαθάριση προχείρου...")
                Thread.Sleep(300)
                ' The whole draft table is deleted only after every row has been inserted and the
                ' bills updated, in the same transaction. An exception earlier rolls back the rows
                ' already inserted and leaves the drafts in place.
                comm1.CommandText = "DELETE FROM OutcomesTemp"
                comm1.ExecuteNonQuery()
                ' Tran is set to Nothing right after the commit, so the Finally block does not
                ' roll back a committed transaction.
                Tran.Commit()
                Tran = Nothing
                ' Logged on the shared connection, which cannot write while the transaction holds the file.
                LogUserAction(UserActions.CreateOutcomesFromTemp, "ΑΠΟ " & FromID & " ΕΩΣ " & ToID, False)
                ' The database drafts are gone, so the in-memory table and the selected grid row
                ' are cleared to match.
                OutcomesTemp.Clear()
                SelRow = Nothing
                UpdateProgress("Ολοκληρώθηκε.")
                Thread.Sleep(300)
            Catch ex As Exception
                ' The message is kept in Exc for the completion handler and is logged after the
                ' Finally block.
                Exc = ex.Message
            Finally
                IsPopulating = False
                ' Tran is still set only when the commit was not reached, after an exception or an
                ' abort. In that case every insert, bill update and delete of this run is undone.
                If Tran IsNot Nothing Then Tran.Rollback()
                dbConn.Close()
                ' The parameters are detached from comm after each run, whatever the outcome.
                comm.Parameters.Clear()
            End Try
            If Exc.Length > 0 Then LogError(New Diagnostics.StackTrace, Name, Exc, "")
            IsPopulating = False
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected grid row's draft from the in-memory OutcomesTemp only; no command is
    ''' issued. Rows.Remove drops the row rather than marking it Deleted, so no pending delete is
    ''' left for an adapter.
    ''' </summary>
    Private Sub DeleteTempRow()
        Dim DRs() As DataRow = Nothing
        Exc = ""
        Try
            ' If SelRow is Nothing, this lookup throws. The exception is caught, logged and shown
            ' in a message box, and the fields are not cleared.
            DRs = OutcomesTemp.Select("idOutcome=" & SelRow.Cells("idOutcome").Value)
            ' The row is removed only when exactly one row has that idOutcome. Zero or several
            ' matches leave the table unchanged, but the selection and fields are still cleared.
            If DRs.Length = 1 Then
                OutcomesTemp.Rows.Remove(DRs(0))
            End If
            SelRow = Nothing
            ClearFields()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Empties the in-memory draft table and drops the selection. The database's OutcomesTemp table
    ''' is emptied only by CreateOutcomeInvoices. Any error is logged and shown to the user.
    ''' </summary>
    Private Sub ClearTempOutcomes()
        Exc = ""
        Try
            OutcomesTemp.Clear()
            SelRow = Nothing
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

End Class
