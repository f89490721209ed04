''' <summary>
''' Shows the budget codes of one budget in a list and hands the chosen code back to the form that
''' opened it. The constructor fixes the mode: ForChange lists the codes already in the budget with
''' their current forecast, and ForInsert lists the codes the budget does not yet use. On Load the
''' title is set, Init builds the columns for that mode, and GetBudgetDrawing fills the rows through
''' the shared connection, commands, adapter and dataset. A double-click or Enter sends the selected
''' item to fModifyBudget.SetBudgetCode and closes the form.
''' </summary>
Public Class frmBudgetCodesList

#Region "Variable and Objects"
    Private mBudget As cBudget


    ''' <summary>
    ''' Chooses the column set, the stored procedure and whether a forecast column is filled; Init
    ''' and GetBudgetDrawing must agree on it.
    ''' </summary>
    Private mCodeUse As CodeUses
    Enum CodeUses
        ForInsert = 1
        ForChange = 2
    End Enum

    ''' <summary>
    ''' Holds the drawing rows flagged isCumulator, used to put the parent title in front of a
    ''' code's own title.
    ''' </summary>
    Private tblCumulators As DataTable
    Private tblCodes As DataTable

    ''' <summary>
    ''' Must be set before a selection is made, because AppendItem reads its Name.
    ''' </summary>
    Public CallerForm As Form
#End Region

#Region "Construction term"
    Public Sub New(ByVal CodeUse As CodeUses, ByVal Budget As cBudget)
        ' This call is required by the designer.
        mCodeUse = CodeUse
        mBudget = Budget
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Form Methods"

    Private Sub frmBudgetCodesList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the shared reference to this form once it closes.
        fBudgetCodesList = Nothing
    End Sub
    Private Sub frmBudgetCodesList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If mCodeUse = CodeUses.ForChange Then
            Me.Text = "Επιλογή κωδικού για τον ορισμό νέας πρόβλεψης"
        Else
            Me.Text = "Επιλογή κωδικού για εισαγωγή ως νέου στον προϋπολογισμό"
        End If
        ' The columns must exist before GetBudgetDrawing adds sub-items to fill them.
        Me.Init()
        GetBudgetDrawing()
    End Sub
    Public Sub Init()

        lstBudgetCodes.MultiSelect = False
        lstBudgetCodes.HideSelection = False
        lstBudgetCodes.View = View.Details
        lstBudgetCodes.FullRowSelect = True

        ' ForChange has four columns and ForInsert three; each row's sub-items are added in this
        ' same order.
        If mCodeUse = CodeUses.ForChange Then
            lstBudgetCodes.Columns.Add("Κωδικός", 150, HorizontalAlignment.Left)
            lstBudgetCodes.Columns.Add("Είδος", 150, HorizontalAlignment.Left)
            lstBudgetCodes.Columns.Add("Τρέχουσα πρόβλεψη", 200, HorizontalAlignment.Left)
            lstBudgetCodes.Columns.Add("Περιγραφή", 250, HorizontalAlignment.Left)
        Else
            lstBudgetCodes.Columns.Add("Κωδικός", 150, HorizontalAlignment.Left)
            lstBudgetCodes.Columns.Add("Είδος", 150, HorizontalAlignment.Left)
            lstBudgetCodes.Columns.Add("Περιγραφή", 250, HorizontalAlignment.Left)
        End If

        lstBudgetCodes.Items.Clear()

    End Sub    
    Public Sub GetBudgetDrawing()
        Dim dr As DataRow = Nothing
        Dim crow() As DataRow = Nothing
        Dim lItem As cBudgetCode = Nothing
        Dim param As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)

        Exc = ""
        Try
            lstBudgetCodes.Items.Clear()
            ClearDataset()

            param.Value = mBudget.IdBudget
            ' The parameter goes on the shared command, so Finally clears it again to keep the
            ' next caller from receiving a duplicate.
            cmdSP.Parameters.Add(param)
            If mCodeUse = CodeUses.ForChange Then
                cmdSP.CommandText = "usp_GetBudgetCodes"
            Else
                cmdSP.CommandText = "usp_GetCodesNotUsed"
            End If
            adGen.SelectCommand = cmdSP

            Conn.Open()
            adGen.Fill(dsGen, "codes")
            tblCodes = dsGen.Tables("codes")

            cmdTXT.CommandText = "SELECT idDrawingBudget,Title,CumulateTo FROM tblBudgetDrawing WHERE isCumulator = 1"
            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "cum")
            tblCumulators = dsGen.Tables("cum")

            For Each dr In tblCodes.Rows
                lItem = New cBudgetCode()
                ' For example, if CumulateTo is 12 and cumulator row 12 has the Title "Staff", a
                ' code titled "Salaries" becomes "Staff / Salaries"; with no single match, the
                ' plain title is kept.
                crow = tblCumulators.Select("idDrawingBudget = " & dr("CumulateTo"))
                If crow.Length = 1 Then
                    lItem.Title = crow(0)("Title") & " / " & dr("Title")
                Else
                    lItem.Title = dr("Title")
                End If

                lItem.IsOutcome = dr("isOutcome")
                lItem.IdDrawingBudget = dr("idDrawingBudget")

                lItem.BudgetCode = dr("BudgetCode")
                lItem.Text = dr("BudgetCode")

                If lItem.IsOutcome Then
                    lItem.SubItems.Add("Δαπάνη")
                Else
                    lItem.SubItems.Add("Έσοδο")
                End If

                If mCodeUse = CodeUses.ForChange Then
                    ' The forecast is shown as currency in the current culture, while the raw
                    ' value is kept on the item.
                    lItem.SubItems.Add(CDec(dr("AmountForecast")).ToString("c"))
                    lItem.AmountForeCast = dr("AmountForecast")
                End If

                lItem.SubItems.Add(lItem.Title)
                Me.lstBudgetCodes.Items.Add(lItem)

            Next


        Catch ex As Exception
            ' The message is only recorded here; logging and the message box wait until Finally
            ' has closed the connection.
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

#End Region

#Region "Master form Level"
    Private Sub AppendItem()
        If lstBudgetCodes.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' Only a caller named frmModifyBudget is handled; for any other caller the form stays open
        ' and nothing is returned.
        If CallerForm.Name = "frmModifyBudget" Then
            fModifyBudget.SetBudgetCode(lstBudgetCodes.SelectedItems(0))
            Me.Close()
        End If
    End Sub
#End Region

#Region "Event Handlers"

    Private Sub lstBudgetCodes_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBudgetCodes.DoubleClick
        AppendItem()
    End Sub

    Private Sub lstBudgetCodes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstBudgetCodes.KeyUp
        ' Enter does the same as a double-click.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter Then
            AppendItem()

        End If
    End Sub
#End Region

End Class
