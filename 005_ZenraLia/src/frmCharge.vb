''' <summary>
''' Creates or edits a single charge for a member or a friend, chosen by the IndexPurposes and
''' FormStates values given to the constructor. On load, Init fills the price combo with items
''' linked to that person, and in Edit state LoadCharge then fills the date, amount and price item
''' from the stored charge. ChargeAmount validates the input, asks for confirmation and runs the
''' usp_SaveCharge procedure once, or repeatedly for a repeat count above one. On success it
''' recalculates the member or friend record form and closes. Conn, cmdTXT, cmdSP, adGen, dsGen and
''' Exc are used here but not declared in this class, and each database step opens Conn and closes
''' it again in Finally.
''' </summary>
Public Class frmCharge

    Private mIndexPurpose As IndexPurposes
    Private mFormState As FormStates
    ''' <summary>
    ''' Holds either a member id or a friend id, depending on mIndexPurpose, and it is used both to
    ''' filter prices and in the saved charge.
    ''' </summary>
    Private mIdMember As Integer
    Private mIdCharge As Integer

    Public Enum IndexPurposes
        Members = 0
        Friends = 1
    End Enum

    Public Enum FormStates
        CreateNew = 0
        Edit = 1
    End Enum

    '**************************************
    Public Sub New(ByVal IndexPurpose As IndexPurposes, ByVal IdMember As Integer, ByVal IdCharge As Integer, ByVal FormState As FormStates)

        ' The fields are stored before InitializeComponent, and the Load handler reads them
        ' afterwards.
        mIndexPurpose = IndexPurpose
        mIdMember = IdMember
        mIdCharge = IdCharge
        mFormState = FormState

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    '************************************
    Private Sub frmCharge_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Close this form
        fCharge = Nothing
    End Sub

    '*************************************
    Private Sub frmCharge_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()
        ' Only Edit state calls LoadCharge, so a new charge keeps the defaults that Init set.
        If mIndexPurpose = IndexPurposes.Members Then
            If mFormState = FormStates.CreateNew Then
                Me.Text = "Νέα χρέωση μέλους"
            Else
                Me.Text = "Επεξεργασία χρέωσης μέλους"
                LoadCharge()
            End If
        Else
            If mFormState = FormStates.CreateNew Then
                Me.Text = "Νέα χρέωση φίλου"
            Else
                Me.Text = "Επεξεργασία χρέωσης φίλου"
                LoadCharge()
            End If
        End If

    End Sub

    '****************************************
    Private Sub Init()
        Dim row As DataRow = Nothing

        ' Exc is reset so that an error left from an earlier step does not trigger the report
        ' below.
        Exc = ""
        Try
            ClearDataset()

            'Init cboPriceItems
            cboPriceItems.Items.Clear()
            ' The placeholder item is always at index 0 with ID 0, and ChargeAmount refuses to
            ' save while index 0 is selected.
            cboPriceItems.Items.Add(New cComboItem("Επιλέξτε....", 0))
            If mIndexPurpose = IndexPurposes.Members Then
                ' Lists only price items flagged ReqMemberID and isUnpredict that are linked to
                ' this member through MemberPrices, sorted by title.
                cmdTXT.CommandText = "SELECT PL.idPrice,PL.Title FROM PriceList AS PL JOIN LookupIncomeTypes AS INC ON PL.idIncomeType=INC.ID " & _
                                        " JOIN MemberPrices AS MP ON PL.idPrice=MP.idPrice " & _
                                        " WHERE ReqMemberID=1 AND isUnpredict=1 AND MP.idMember=" & mIdMember & " ORDER BY Title"
            Else
                ' The friend version of the query joins FriendPrices instead and filters on
                ' ReqFriendID.
                cmdTXT.CommandText = "SELECT PL.idPrice,PL.Title FROM PriceList AS PL JOIN LookupIncomeTypes AS INC ON PL.idIncomeType=INC.ID " & _
                                        " JOIN FriendPrices AS MP ON PL.idPrice=MP.idPrice " & _
                                        " WHERE ReqFriendID=1 AND isUnpredict=1 AND MP.idMember=" & mIdMember & " ORDER BY Title"
            End If
            adGen.SelectCommand = cmdTXT

            Conn.Open()
            adGen.Fill(dsGen, "pricelist")

            'Fill price items combo
            For Each row In dsGen.Tables("pricelist").Rows
                cboPriceItems.Items.Add(New cComboItem(row("Title"), row("idPrice")))
            Next row
            ' Selects the placeholder, so the user must pick an item in a new charge unless
            ' LoadCharge replaces it.
            cboPriceItems.SelectedIndex = 0

            txtAmount.Text = 0D.ToString("C")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Conn is closed in Finally, so it is closed even when Fill throws.
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            'In case of error
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    '*****************************************
    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)
        ' This is a linear search by ID that stops at the first match. If no item matches, the
        ' current selection stays unchanged. For example, an idPrice of 7 that is not in the list
        ' leaves the placeholder selected.
        Dim item As cComboItem
        For Each item In CBO.Items
            If item.ID = ID Then
                CBO.SelectedItem = item
                CBO.Text = item.Text
                Exit Sub
            End If
        Next item
    End Sub

    '******************************************
    Private Sub LoadCharge()
        Dim row As DataRow = Nothing

        Exc = ""
        Try
            ' Repeating is turned off when editing, so RepeatCharges.Value is 0 and ChargeAmount
            ' takes the single-execute path for the existing charge.
            RepeatCharges.Value = 0
            RepeatCharges.Enabled = False
            ClearDataset()

            cmdTXT.CommandText = "SELECT idPrice,DateCharge,Amount FROM Charges WHERE idCharge=" & mIdCharge
            adGen.SelectCommand = cmdTXT

            Conn.Open()
            adGen.Fill(dsGen, "charge")

            'If find
            row = dsGen.Tables("charge").Rows(0)
            DateCharge.Value = CDate(row("DateCharge"))
            txtAmount.Text = CDec(row("Amount")).ToString("C")

            SelectComboItem(cboPriceItems, row("idPrice"))

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            'In case of error
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    '******************************************
    Private Sub ChargeAmount()
        Dim Amount As Decimal = 0

        'Check values
        If cboPriceItems.SelectedIndex = 0 Then 'User didn't select
            MsgBox("Δεν έχετε επιλέξει εισφορά.", MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If
        ' If TryParse fails, Amount becomes 0, so text that is not a number is rejected by the
        ' same check as zero or a negative amount. For example, "€ 12,50" is stripped to "12,50"
        ' and parsed with the current culture.
        Decimal.TryParse(Trim(txtAmount.Text.Replace("€", "")), Amount)
        If Amount <= 0 Then
            MsgBox("Το ποσό πρέπει να είναι μεγαλύτερο του μηδενός.", MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If

        'Get confirmation
        If mFormState = FormStates.CreateNew Then
            ' A repeat value of 3 shows the count in the confirmation text and later executes the
            ' procedure 3 times with identical parameters.
            If RepeatCharges.Value > 1 Then
                If MsgBox("Πρόκειται να πραγματοποιήσετε νέα χρέωση " & RepeatCharges.Value & " φορές." & Constants.vbCrLf & MSGSure, _
                           MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                    Exit Sub
                End If
            Else
                If MsgBox("Πρόκειται να πραγματοποιήσετε νέα χρέωση." & Constants.vbCrLf & MSGSure, _
                                       MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        Else
            'Edit
            If MsgBox("Πρόκειται να ενημερώσετε τα στοιχεία της επιλεγμένης χρέωσης." & Constants.vbCrLf & MSGSure, _
                      MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        'Parameters
        Dim prIdCharge As New VistaDB.Provider.VistaDBParameter("@idCharge", VistaDB.VistaDBType.Int, 4, 1)
        Dim prIdBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)

        Dim prIdMember As New VistaDB.Provider.VistaDBParameter("@idMember", VistaDB.VistaDBType.Int, 4, 1)
        Dim prIdPrice As New VistaDB.Provider.VistaDBParameter("@idPrice", VistaDB.VistaDBType.Int, 4, 1)
        Dim prIsMember As New VistaDB.Provider.VistaDBParameter("@isMember", VistaDB.VistaDBType.Bit, 1, 1)
        Dim prDateCharge As New VistaDB.Provider.VistaDBParameter("@DateCharge", VistaDB.VistaDBType.DateTime)
        Dim prAmount As New VistaDB.Provider.VistaDBParameter("@Amount", VistaDB.VistaDBType.Money)

        Exc = ""
        Try
            prIdCharge.Value = mIdCharge
            ' The charge is tied to the current budget held in Organization.Budget.
            prIdBudget.Value = Organization.Budget.IdBudget
            prIdMember.Value = mIdMember
            prIdPrice.Value = CType(cboPriceItems.SelectedItem, cComboItem).ID

            If mIndexPurpose = IndexPurposes.Members Then
                ' The @isMember flag, 1 for members and 0 for friends, is how the stored procedure
                ' tells the two kinds of person apart.
                prIsMember.Value = 1
                cmdTXT.CommandText = "SELECT FirstName,LastName,FatherName,MotherName,Phone,Email FROM tblMembers WHERE idMember=" & mIdMember
            Else
                prIsMember.Value = 0
                cmdTXT.CommandText = "SELECT FirstName,LastName,FatherName,MotherName,Phone,Email FROM tblFriends WHERE idMember=" & mIdMember
            End If
            ' The date is passed as a "dd/MM/yyyy" string rather than as a DateTime value.
            prDateCharge.Value = DateCharge.Value.ToString("dd/MM/yyyy")
            prAmount.Value = Amount

            cmdSP.CommandText = "usp_SaveCharge"
            cmdSP.Parameters.Add(prIdCharge)
            cmdSP.Parameters.Add(prIdBudget)
            cmdSP.Parameters.Add(prIdMember)
            cmdSP.Parameters.Add(prIdPrice)
            cmdSP.Parameters.Add(prIsMember)
            cmdSP.Parameters.Add(prDateCharge)
            cmdSP.Parameters.Add(prAmount)

            Conn.Open()

            If RepeatCharges.Value > 1 Then
                'loop creating new entries
                Dim i As Integer
                ' All iterations reuse the same parameter values, so each run saves an identical
                ' charge.
                For i = 1 To RepeatCharges.Value
                    cmdSP.ExecuteNonQuery()
                Next
            Else
                cmdSP.ExecuteNonQuery()
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' The parameters are cleared in Finally so that the next call to ChargeAmount does not
            ' add a second set with the same names.
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            'In case of error
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            If mIndexPurpose = IndexPurposes.Members Then
                ' Recalculates the calling record form for this id before this form closes.
                fMemberRecord.Calculate(mIdMember)
                Me.Close()
            Else
                fFriendRecord.Calculate(mIdMember)
                Me.Close()
            End If
        End If

    End Sub

    '******************************************
    Private Sub btnCharge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCharge.Click
        ChargeAmount()
    End Sub

    '******************************************
    Private Sub DateCharge_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateCharge.ValueChanged
        ' When the budget year is not the current year, the latest date is 31 December of the budget
        ' year. In the current year it is today. Setting Value here raises ValueChanged again, but
        ' the clamped value passes the checks, so it stops.
        If Date.Now.Year <> Organization.Budget.BudgetYear Then
            ' The date strings are built as day/month/year and are converted with CDate.
            If DateCharge.Value > CDate("31/12/" & Organization.Budget.BudgetYear) Then
                DateCharge.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            End If
        Else
            If DateCharge.Value > Date.Now Then
                DateCharge.Value = Date.Now
            End If
        End If

        ' The lower bound of 1 January of the budget year applies in both branches above.
        If DateCharge.Value < CDate("1/1/" & Organization.Budget.BudgetYear) Then
            DateCharge.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
        End If
    End Sub

    '******************************************
    Private Sub txtAmount_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.GotFocus
        ' Removes the euro sign when the box gets focus, so the user edits a bare number. The
        ' Leave handler then passes the text to ShowEuro.
        txtAmount.Text = Trim(txtAmount.Text.Replace("€", ""))
    End Sub

    '******************************************
    Private Sub txtAmount_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyUp
        'Ask if "Enter" pressed
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            ' Enter only moves focus to the charge button, so the user must still activate it to
            ' save.
            btnCharge.Focus()
        End If
    End Sub

    Private Sub txtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        ShowEuro(txtAmount)
    End Sub

End Class
