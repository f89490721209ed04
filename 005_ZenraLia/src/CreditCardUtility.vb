''' <summary>
''' Card number check for member fields validated as CREDITCARD.
''' </summary>
Public Class CreditCardUtility

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Luhn check on the digits of Number (spaces and dashes ignored), 12 to 19 digits.
    ''' </summary>
    Public Shared Function IsValidNumber(ByVal Number As String) As Boolean
        Dim Digits As String = If(Number, "").Replace(" ", "").Replace("-", "")
        If Digits.Length < 12 OrElse Digits.Length > 19 Then Return False
        Dim Sum As Integer = 0
        For i As Integer = 0 To Digits.Length - 1
            If Not Char.IsDigit(Digits(Digits.Length - 1 - i)) Then Return False
            Dim d As Integer = AscW(Digits(Digits.Length - 1 - i)) - 48
            ' Every second digit from the right is doubled; 10..18 count as their digit sum.
            If i Mod 2 = 1 Then d = If(d * 2 > 9, d * 2 - 9, d * 2)
            Sum += d
        Next
        Return Sum Mod 10 = 0
    End Function

End Class
