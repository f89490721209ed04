''' <summary>
''' A working financial year made through the program's own forms: the chart's codes copied in
''' frmBudgetDrawing, the year created in frmBudget, the codes pasted and balanced forecasts saved in
''' frmBudgetCodes, the year activated from its menu item, and a connection choosing it.
''' </summary>
Public Module YearSetup
    ''' <summary>
    ''' A new data file from Template with the financial year Year (this calendar year by default),
    ''' connected with that year chosen. Forecasts: every income code gets (number of outcome codes)
    ''' × 1000 and every outcome code (number of income codes) × 1000, so the budget is balanced.
    ''' Activate = False leaves it a draft year. Returns the ΑΦΜ.
    ''' </summary>
    Public Function NewDataFileWithYear(Optional ByVal Template As String = "aerokerk", Optional ByVal Year As Integer = 0, Optional ByVal Activate As Boolean = True, Optional ByVal Forecasts As Boolean = True) As String
        If Year = 0 Then Year = Date.Now.Year
        Dim AFM As String = NewDataFile(Template)
        Connect(AFM)
        AddYear(Year, Forecasts)
        Disconnect()
        ConnectYear(AFM, Year)
        If Activate Then
            ActivateYear()
            Disconnect()
            ConnectYear(AFM, Year)
        End If
        Return AFM
    End Function

    ''' <summary>
    ''' In the connected file: copies all chart codes (Κεφαλαίων προϋπολογισμού → Αντιγραφή), creates
    ''' the year (Οικονομικών χρήσεων → Αποθήκευση), opens its codes (double click), pastes and saves
    ''' the forecasts. Leaves the windows closed.
    ''' </summary>
    Public Sub AddYear(ByVal Year As Integer, Optional ByVal Forecasts As Boolean = True)
        Menu("mnuBudgetDrawing")
        WaitFor(Function() fBudgetDrawing IsNot Nothing AndAlso fBudgetDrawing.Visible, 10, "frmBudgetDrawing")
        CType(Field(fBudgetDrawing, "mnuCopy"), ToolStripMenuItem).PerformClick()
        fBudgetDrawing.Close()

        Menu("mnuBudgets")
        WaitFor(Function() fBudget IsNot Nothing AndAlso fBudget.Visible, 10, "frmBudget")
        Ctl(Of NumericUpDown)(fBudget, "nudYear").Value = Year
        fBudget.Save()
        Expect("Η δημιουργία του προϋπολογισμού ολοκληρώθηκε επιτυχώς.")
        Ctl(Of ListView)(fBudget, "lstBudgets").Items.Cast(Of cBudget).First(Function(B) B.BudgetYear = Year).Selected = True
        Invoke(fBudget, "ShowBudgetCodes")
        WaitFor(Function() fBudgetCodes IsNot Nothing AndAlso fBudgetCodes.Visible, 10, "frmBudgetCodes")
        CType(Field(fBudgetCodes, "mnuPaste"), ToolStripMenuItem).PerformClick()
        Expect("Η επικόλληση ολοκληρώθηκε επιτυχώς")
        If Forecasts Then
            Dim Codes As DataTable = CType(Field(fBudgetCodes, "tblCodes"), DataTable)
            Dim Incomes() As DataRow = Codes.Select("isOutcome=0"), Outcomes() As DataRow = Codes.Select("isOutcome=1")
            For Each Row As DataRow In Incomes
                Row("AmountForecast") = Outcomes.Length * 1000
            Next
            For Each Row As DataRow In Outcomes
                Row("AmountForecast") = Incomes.Length * 1000
            Next
            fBudgetCodes.ShowResults()
            fBudgetCodes.Save()
            Expect("Η ενημέρωση ολοκληρώθηκε επιτυχώς")
        End If
        fBudgetCodes.Close()
        fBudget.Close()
        Pump()
    End Sub

    ''' <summary>Opens the data file choosing Year in frmLogin (as the user does) and enters.</summary>
    Public Sub ConnectYear(ByVal AFM As String, ByVal Year As Integer)
        Connect(AFM, False)
        WaitFor(Function() fLogin IsNot Nothing, 10, "frmLogin")
        Dim Years As ComboBox = Ctl(Of ComboBox)(fLogin, "cboBudgetYear")
        Years.SelectedItem = Years.Items.Cast(Of cComboItem).First(Function(I) CInt(I.Tag) = Year)
        Ctl(Of Button)(fLogin, "btnEnter").PerformClick()
        WaitFor(Function() fLogin Is Nothing, 10, "frmLogin closing")
        Assert.AreEqual(Year, Organization.Budget.BudgetYear)
    End Sub

    ''' <summary>Activates the session's year as the user does: Εργαλεία → Ενεργοποίηση οικονομικής χρήσης.</summary>
    Public Sub ActivateYear()
        Menu("mnuActivateBudget")
        Expect("Η ενεργοποίηση ολοκληρώθηκε επιτυχώς.")
    End Sub

    ''' <summary>Fails the test unless the last message shown is Text (and nothing was thrown).</summary>
    Public Sub Expect(ByVal Text As String)
        Pump(50)
        If Errors.Count > 0 OrElse Messages.Count = 0 OrElse Messages.Last() <> Text Then
            Assert.Fail("Expected message: " & Text & ". Messages: " & String.Join(" | ", Messages) & " Errors: " & String.Join(" | ", Errors))
        End If
    End Sub
End Module
