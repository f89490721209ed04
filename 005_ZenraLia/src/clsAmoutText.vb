''' <summary>
''' Turns a decimal money amount into Greek words for euros and cents, in one of two sets of word
''' forms chosen by an EuroTextFormats value. LongToEuroFullText stores the chosen format in a
''' field, rounds the amount to two places and splits its text at the comma into a euro digit string
''' and a cent digit string. convNumToText checks both strings, turns each into a reversed character
''' array so that index 0 is the units digit, and passes it with its digit count to getCost. getCost
''' picks a composition by digit count and joins the words that the place-value helpers return, and
''' those helpers read the stored format to choose each word form. The field is written before any
''' helper runs, so one call always uses one format throughout, for euro parts of up to ten digits.
''' </summary>
Public Class clsAmoutText
    ''' <summary>
    ''' Chosen word form for the current conversion. LongToEuroFullText writes it on each call, and
    ''' convNumToText and each helper below getCost read it instead of taking the format as an
    ''' argument, so its value stays set between calls and is replaced by the next one.
    ''' </summary>
    Private mTextFormat As EuroTextFormats

    'Αρχικοποίηση των ευρώ και των λεπτών
    Public Function LongToEuroFullText(ByVal AmountToConvert As Decimal, ByVal TextFormat As EuroTextFormats) As String
        ' Stays empty only if neither branch below runs. Both branches assign it, so convNumToText
        ' always receives the integer part as text.
        Dim euro As String = ""
        Dim cent As String
        Dim tempStr As String
        ' Stored before any conversion step because convNumToText and every word helper choose
        ' their forms from this field, not from a parameter.
        mTextFormat = TextFormat

        ' Rounds to two places with halves moved away from zero, then converts the Decimal to text
        ' through an implicit conversion that formats with the current culture. Example: 2.345
        ' becomes 2.35 and then "2,35" under a comma-decimal culture, where the default banker's
        ' rounding would give 2.34. An input such as 12.5 keeps its single decimal and becomes
        ' "12,5".
        tempStr = Math.Round(AmountToConvert, 2, MidpointRounding.AwayFromZero)
        ' The split depends on the rounded text using a comma as its decimal separator. Text with
        ' no comma is treated as a whole number of euros by the Else branch.
        If tempStr.IndexOf(",") >= 0 Then
            ' Everything before the comma is the euro part, for example "1234" from "1234,57". A
            ' minus sign on a negative amount stays in this part.
            euro = tempStr.Substring(0, tempStr.IndexOf(","))
            ' Everything after the comma is the cent part, for example "57" from "1234,57". A
            ' value such as 12.00 gives "00", which convNumToText later parses as zero, so no cent
            ' words are added.
            cent = tempStr.Substring(tempStr.IndexOf(",") + 1)
            ' A one-digit fraction is tenths, so "5" becomes 50 cents. Two-digit fractions are passed
            ' on unchanged.
            If cent.Length = 1 Then cent = cent & "0"
        Else
            ' No comma means no fractional digits, so the whole text is the euro part.
            euro = tempStr
            ' Set to "0" so convNumToText still gets a numeric cent string. It parses as zero,
            ' which keeps the cents phrase out of the result.
            cent = "0"
        End If

        ' The stored format, the euro digits and the cent digits together determine the returned
        ' phrase.
        Return convNumToText(euro, cent)
    End Function

    ''' <summary>
    ''' Builds the phrase from the two digit strings. It gives the euro words followed by " Ευρώ",
    ''' then " και " and the cent words with a cents suffix. When one part is zero only the other
    ''' appears, and when both are zero the result is empty. Each string is checked, reversed into a
    ''' character array and handed to getCost with its length, because getCost indexes digits from
    ''' the units end.
    ''' </summary>
    Private Function convNumToText(ByVal euro As String, ByVal cents As String) As String
        Dim lngText As String
        Dim text1 As String
        Dim lng As Long
        Dim strLngText As String
        Dim strLngCents As String
        Dim arrlongText() As Char
        Dim arrcentsText() As Char
        Dim lenText As Int16
        Dim lenCents As Int16

        Try
            ' Suffix for the cents words. FirstPerson uses λεπτά and the other format uses the
            ' genitive λεπτών, matching the forms the helpers pick for the numerals.
            If mTextFormat = EuroTextFormats.FirstPerson Then
                text1 = " λεπτά"
            Else
                text1 = " λεπτών"
            End If

            ' getCost has compositions for one to ten digits only, so longer euro parts are
            ' refused with a message saying the amount is too large. Ten characters reach
            ' 9,999,999,999 for a positive amount. The count is taken on the raw text, so a
            ' leading minus sign uses one of the ten places.
            If euro.Length > 10 Then Throw New Exception("Υπερβολικά μεγάλο χρηματικό ποσό!")
            ' Non-numeric text is refused here with a Greek message before Long.Parse and
            ' Integer.Parse can throw their own format errors. The cents check below does the same
            ' for the cent string.
            If Not IsNumeric(euro.ToString) Then Throw New Exception("Η τιμή των ευρώ πρέπει να είναι αριθμιτική!")
            If Not IsNumeric(cents.ToString) Then Throw New Exception("Η τιμή των λεπτών πρέπει να είναι αριθμιτική!")

            ' Parsing to Long and formatting back drops any leading zeros, so "0012" becomes "12".
            ' The digit count then matches the highest non-zero place, and getCost picks the right
            ' case. A zero euro part stays "0", one digit long.
            lng = Long.Parse(euro.ToString)
            strLngText = lng.ToString
            ' Cents are not passed through a number, so a leading zero survives. "05" stays two
            ' digits with a tens digit of 0, and getDecades then reads it as five.
            strLngCents = cents.ToString

            ' Character arrays let getCost address each digit by position after the reversal
            ' below.
            arrlongText = strLngText.ToCharArray
            arrcentsText = strLngCents.ToCharArray


            ' These counts select the Select Case arm in getCost. For the euros they are at most
            ' 10 after the length check, and for cents at most 2 after rounding.
            lenText = arrlongText.Length
            lenCents = arrcentsText.Length

            ' Reversal puts the units digit at index 0, tens at 1, hundreds at 2 and so on. Each
            ' getCost arm can then use fixed indexes for each place value whatever the total
            ' length. Example: "1234" becomes '4','3','2','1', so index 3 holds the thousands
            ' digit 1.
            Array.Reverse(arrlongText)
            Array.Reverse(arrcentsText)

            ' Euro words for the whole integer part. A zero euro part goes through getSingles(0),
            ' which returns empty text, so lngText is empty and no currency word is added below.
            lngText = getCost(lenText, arrlongText)

            ' A result of exactly "-" is cleared so no currency word follows it. Any other
            ' non-empty result gets the euro word appended.
            If lngText = "-" Then
                lngText = ""
            Else
                If lngText <> "" Then
                    lngText = lngText & " Ευρώ"
                End If
            End If
            ' An empty cent string and a cent value of zero, such as "0" or "00", both leave the
            ' phrase unchanged. Only a positive number of cents adds words.
            If cents.ToString <> "" Then
                If Integer.Parse(cents.ToString) > 0 Then
                    If lngText <> "" Then
                        ' Joins both parts with " και ". Example for 12.5: the euro digits "12"
                        ' reverse to '2','1' and getDecades(1, 2) gives δώδεκα. The cents "50"
                        ' reverse to '0','5' and getDecades(5, 0) gives πενήντα followed by a
                        ' space. The result is δώδεκα Ευρώ και πενήντα, then the suffix λεπτά in
                        ' FirstPerson.
                        lngText = lngText & " και " & getCost(lenCents, arrcentsText) & text1
                    Else
                        ' With no euro words only the cents phrase is returned. Example: 0.05
                        ' gives cents "05", reversed to '5','0'. getDecades(0, 5) falls to
                        ' getSingles(5) and returns πέντε, followed by the suffix.
                        lngText = getCost(lenCents, arrcentsText) & text1
                    End If
                End If
            End If

        Catch Ex As Exception
            ' Every failure reaches the caller as a plain Exception carrying only the original
            ' message. That covers the Greek validation messages and parse errors raised inside
            ' the helpers.
            Throw New Exception(Ex.Message)
        End Try
        ' An amount of zero returns an empty string, because both the euro text and the cents
        ' phrase stay empty.
        Return lngText
    End Function

    ''' <summary>
    ''' Builds the words for one reversed digit array. lng is the digit count and strChars holds the
    ''' digits with the units at index 0. Each arm calls the place helpers from the highest place
    ''' down and joins their results, mostly with single spaces. A helper returns empty text for a
    ''' zero digit, so zero places leave only spacing behind. Each Char digit becomes a String
    ''' through implicit conversion before Integer.Parse or Byte.Parse reads it.
    ''' </summary>
    Private Function getCost(ByVal lng As Int16, ByVal strChars() As Char) As String
        Dim text As String = ""

        Select Case lng
            ' A zero count gives empty text. A Long always formats to at least one character, so
            ' the euro call never lands here.
            Case 0
                text = ""
            Case 1
                ' One digit goes straight to getSingles, where 0 gives empty text. That is how a
                ' zero euro part produces no words.
                text = getSingles(Integer.Parse(strChars(0)))
            Case 2
                ' The tens digit at index 1 and the units digit at index 0 go to getDecades
                ' together, so it can choose an irregular teen word. Example: "12" reversed is
                ' '2','1', giving getDecades(1, 2), which returns δώδεκα.
                text = getDecades(Integer.Parse(strChars(1)), Integer.Parse(strChars(0)))
            Case 3
                ' getHundreds gets all three digits because a hundreds digit of 1 has two
                ' spellings depending on whether anything follows. The last two digits go to
                ' getDecades. Example: 305 gives getHundreds(3, 0, 5), which returns τριακόσια,
                ' and getDecades(0, 5), which returns πέντε.
                text = getHundreds(Integer.Parse(strChars(2)), Integer.Parse(strChars(1)), Integer.Parse(strChars(0))) & " " & getDecades(Integer.Parse(strChars(1)), Integer.Parse(strChars(0)))
            Case 4
                ' The thousands digit at index 3 goes to getThausands, which returns the whole
                ' thousands phrase. For a digit of 1 that is a single word with no numeral.
                ' Example: 2500 gives the phrase for two thousand, then πεντακόσια from
                ' getHundreds(5, 0, 0), then empty text from getDecades(0, 0).
                text = getThausands(Integer.Parse(strChars(3))) & " " & getHundreds(Integer.Parse(strChars(2)), Integer.Parse(strChars(1)), Integer.Parse(strChars(0))) & " " & getDecades(Integer.Parse(strChars(1)), Integer.Parse(strChars(0)))
            Case 5
                ' getDecThausands takes the ten-thousands and thousands digits together and
                ' returns the tens word, the units word and the thousands word in one string. Its
                ' second parameter is a Byte, hence Byte.Parse. Example: 45000 gives
                ' getDecThausands(4, 5), which returns σαράντα πέντε χιλιάδες.
                text = getDecThausands(Integer.Parse(strChars(4)), Byte.Parse(strChars(3))) & " " & _
                       getHundreds(Integer.Parse(strChars(2)), Integer.Parse(strChars(1)), Integer.Parse(strChars(0))) & " " & _
                       getDecades(Integer.Parse(strChars(1)), Integer.Parse(strChars(0)))
            Case 6
                ' Both thousands helpers receive the thousands-group digits and are joined with no
                ' separator. When the ten-thousands digit is non-zero, getHundredThausands returns
                ' only the hundreds word with a trailing space, and getDecThausands supplies the
                ' rest. When it is zero, getHundredThausands includes the units and the thousands
                ' word itself, and getDecThausands with a tens digit of 0 returns empty text.
                ' Example: 120000 gives εκατόν plus είκοσι plus χιλιάδες.
                text = getHundredThausands(Integer.Parse(strChars(5)), Integer.Parse(strChars(4)), Integer.Parse(strChars(3))) & _
                       getDecThausands(Integer.Parse(strChars(4)), Byte.Parse(strChars(3))) & " " & _
                       getHundreds(Integer.Parse(strChars(2)), Integer.Parse(strChars(1)), Integer.Parse(strChars(0))) & " " & _
                       getDecades(Integer.Parse(strChars(1)), Integer.Parse(strChars(0)))

            Case 7
                ' Adds the millions digit from getMillions in front of the six-digit thousands
                ' group. A zero hundred-thousands digit falls to the Case Else of
                ' getHundredThausands. Example: 1005000 gives ένα εκατομμύριο, then
                ' getHundredThausands(0, 0, 5) returns the phrase for five thousand and
                ' getDecThausands(0, 5) returns empty text.
                text = getMillions(Integer.Parse(strChars(6))) & " " & _
                    getHundredThausands(Integer.Parse(strChars(5)), Integer.Parse(strChars(4)), Integer.Parse(strChars(3))) & _
                        getDecThausands(Integer.Parse(strChars(4)), Byte.Parse(strChars(3))) & " " & _
                            getHundreds(Integer.Parse(strChars(2)), Integer.Parse(strChars(1)), Integer.Parse(strChars(0))) & " " & _
                                getDecades(Integer.Parse(strChars(1)), Integer.Parse(strChars(0)))

            Case 8
                ' getDecMilions takes the ten-millions and millions digits at indexes 7 and 6 and
                ' returns the tens, units and millions words together. The lower six places are
                ' built exactly as in the six-digit arm.
                text = getDecMilions(Integer.Parse(strChars(7)), Integer.Parse(strChars(6))) & " " & _
                       getHundredThausands(Integer.Parse(strChars(5)), Integer.Parse(strChars(4)), Integer.Parse(strChars(3))) & _
                       getDecThausands(Integer.Parse(strChars(4)), Byte.Parse(strChars(3))) & " " & _
                       getHundreds(Integer.Parse(strChars(2)), Integer.Parse(strChars(1)), Integer.Parse(strChars(0))) & " " & _
                       getDecades(Integer.Parse(strChars(1)), Integer.Parse(strChars(0)))

            Case 9
                ' The millions group is split the same way as the thousands group.
                ' getHundredMillions returns only its hundreds word when the ten-millions digit is
                ' non-zero, and getDecMilions then adds the tens, the units and the millions word
                ' directly after it. When that tens digit is zero, getHundredMillions includes the
                ' units and millions word and getDecMilions returns empty text.
                text = getHundredMillions(Integer.Parse(strChars(8)), Integer.Parse(strChars(7)), Integer.Parse(strChars(6))) & _
                       getDecMilions(Integer.Parse(strChars(7)), Integer.Parse(strChars(6))) & " " & _
                       getHundredThausands(Integer.Parse(strChars(5)), Integer.Parse(strChars(4)), Integer.Parse(strChars(3))) & _
                       getDecThausands(Integer.Parse(strChars(4)), Byte.Parse(strChars(3))) & " " & _
                       getHundreds(Integer.Parse(strChars(2)), Integer.Parse(strChars(1)), Integer.Parse(strChars(0))) & " " & _
                       getDecades(Integer.Parse(strChars(1)), Integer.Parse(strChars(0)))
            Case 10
                ' The billions digit at index 9 comes from getBillions. The remaining nine places
                ' use the same helper chain as the nine-digit arm, with a zero hundred-millions
                ' digit falling to the Case Else of getHundredMillions.
                text = getBillions(Integer.Parse(strChars(9))) & " " & _
                       getHundredMillions(Integer.Parse(strChars(8)), Integer.Parse(strChars(7)), Integer.Parse(strChars(6))) & _
                       getDecMilions(Integer.Parse(strChars(7)), Integer.Parse(strChars(6))) & " " & _
                       getHundredThausands(Integer.Parse(strChars(5)), Integer.Parse(strChars(4)), Integer.Parse(strChars(3))) & _
                       getDecThausands(Integer.Parse(strChars(4)), Byte.Parse(strChars(3))) & " " & _
                       getHundreds(Integer.Parse(strChars(2)), Integer.Parse(strChars(1)), Integer.Parse(strChars(0))) & " " & _
                       getDecades(Integer.Parse(strChars(1)), Integer.Parse(strChars(0)))
        End Select

        ' Counts above ten match no arm and return empty text. The length check in convNumToText
        ' keeps euro parts within range, and rounding keeps cents to at most two digits.
        Return text
    End Function

    ''' <summary>
    ''' Returns a millions digit together with the word for million. It serves seven-digit amounts
    ''' directly and is also called by getHundredMillions and getDecMilions. A digit of 1 uses the
    ''' singular εκατομμύριο, or εκατομμυρίου in the other format. Digits 2 to 9 use the plural with
    ''' a trailing space, and any other value, including 0, returns empty text.
    ''' </summary>
    Private Function getMillions(ByVal th As Integer) As String
        Select Case th
            Case 1
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "ένα εκατομμύριο"
                Else
                    Return "ενός εκατομμυρίου"
                End If
            Case 2
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    ' From here on each plural phrase ends in a space, ready for a following word
                    ' from getCost or the calling helper.
                    Return "δύο εκατομμύρια "
                Else
                    Return "δύο εκατομμυρίων "
                End If
            Case 3
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "τρία εκατομμύρια "
                Else
                    Return "τριών εκατομμυρίων "
                End If
            Case 4
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "τέσσερα εκατομμύρια "
                Else
                    Return "τεσσάρων εκατομμυρίων "
                End If
            Case 5
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "πέντε εκατομμύρια "
                Else
                    Return "πέντε εκατομμυρίων "
                End If
            Case 6
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "έξι εκατομμύρια "
                Else
                    Return "έξι εκατομμυρίων "
                End If
            Case 7
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "επτά εκατομμύρια "
                Else
                    Return "επτά εκατομμυρίων "
                End If
            Case 8
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "οκτώ εκατομμύρια "
                Else
                    Return "οκτώ εκατομμυρίων "
                End If
            Case 9
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "εννέα εκατομμύρια "
                Else
                    Return "εννέα εκατομμυρίων "
                End If

        End Select
        ' Reached for 0 and anything outside 1 to 9, so a zero digit contributes nothing.
        Return ""
    End Function

    ''' <summary>
    ''' Returns the units word for 1 to 9 and empty text for 0. The empty result for 0 lets callers
    ''' append it unconditionally. The two formats give different words only for 1, 3 and 4; for the
    ''' other digits both branches return the same word.
    ''' </summary>
    Private Function getSingles(ByVal th As Integer) As String
        Select Case th
            Case 1
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "ένα"
                Else
                    ' Genitive form of one, used by the non-FirstPerson format.
                    Return "ενός"
                End If
            Case 2
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "δύο"
                Else
                    Return "δύο"
                End If
            Case 3
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "τρία"
                Else
                    Return "τριών"
                End If
            Case 4
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "τέσσερα"
                Else
                    Return "τεσσάρων"
                End If
            Case 5
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "πέντε"
                Else
                    Return "πέντε"
                End If
            Case 6
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "έξι"
                Else
                    Return "έξι"
                End If
            Case 7
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "επτά"
                Else
                    Return "επτά"
                End If
            Case 8
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "οκτώ"
                Else
                    Return "οκτώ"
                End If
            Case 9
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "εννέα"
                Else
                    Return "εννέα"
                End If
        End Select
        ' A zero units digit, or any value outside 1 to 9, gives empty text. getDecades(2, 0), for
        ' example, then yields just είκοσι and a space.
        Return ""

    End Function

    ''' <summary>
    ''' th is the tens digit and dc the units digit. A tens digit of 1 selects an irregular teen
    ''' word that covers both digits. Tens digits 2 to 9 give a tens word plus the units word from
    ''' getSingles. A tens digit of 0 gives only the units word, which is how cents such as "05"
    ''' read as five.
    ''' </summary>
    Private Function getDecades(ByVal th As Integer, ByVal dc As Integer) As String
        ' Teen words are returned directly, so the Select below handles only the other tens
        ' digits.
        If th = 1 Then
            If dc = 0 Then
                ' Ten exactly, with no units word after it.
                Return "δέκα"
            Else
                Select Case dc
                    Case 1
                        Return "έντεκα"
                    Case 2
                        Return "δώδεκα"
                    Case 3
                        ' Only thirteen and fourteen change with the format; the other teen words
                        ' are the same in both.
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            Return "δεκατρία"
                        Else
                            Return "δεκατριών"
                        End If
                    Case 4
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            Return "δεκατέσσερα"
                        Else
                            Return "δεκατεσσάρων"
                        End If
                    Case 5
                        Return "δεκαπέντε"
                    Case 6
                        Return "δεκαέξι"
                    Case 7
                        Return "δεκαεπτά"
                    Case 8
                        Return "δεκαοκτώ"
                    Case 9
                        Return "δεκαεννέα"
                End Select
            End If
        End If
        ' Each tens word ends in a space before the units word. Example: 25 gives είκοσι πέντε,
        ' and 20 gives είκοσι followed by a trailing space because getSingles(0) is empty.
        Select Case th
            Case 2
                Return "είκοσι " & getSingles(dc)
            Case 3
                Return "τριάντα " & getSingles(dc)
            Case 4
                Return "σαράντα " & getSingles(dc)
            Case 5
                Return "πενήντα " & getSingles(dc)
            Case 6
                Return "εξήντα " & getSingles(dc)
            Case 7
                Return "εβδομήντα " & getSingles(dc)
            Case 8
                Return "ογδόντα " & getSingles(dc)
            Case 9
                Return "ενενήντα " & getSingles(dc)
            Case Else
                ' A tens digit of 0 leaves just the units word, and a units digit of 0 as well
                ' gives empty text.
                Return "" & getSingles(dc)
        End Select
    End Function

    ''' <summary>
    ''' th is the hundreds digit, and dc and sn are the tens and units digits. The lower digits
    ''' matter only for a hundreds digit of 1. Exactly one hundred is εκατό, and a hundred followed
    ''' by more is εκατόν, with the rest added by getDecades in getCost. Example: 150 gives εκατόν
    ''' and then πενήντα. A hundreds digit of 0 returns empty text.
    ''' </summary>
    Private Function getHundreds(ByVal th As Integer, ByVal dc As Integer, ByVal sn As Integer) As String
        If th = 1 Then
            ' Both lower digits must be zero for the plain form, so 100 gives εκατό while 101 and
            ' 110 give εκατόν.
            If dc = 0 And sn = 0 Then
                Return "εκατό"
            Else
                Return "εκατόν"
            End If
        End If
        ' For 2 to 9 the lower digits do not change the word. The format picks the -όσια form or
        ' the genitive -οσίων form.
        Select Case th
            Case 2
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "διακόσια"
                Else
                    Return "διακοσίων"
                End If
            Case 3
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "τριακόσια"
                Else
                    Return "τριακοσίων"
                End If
            Case 4
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "τετρακόσια"
                Else
                    Return "τετρακοσίων"
                End If
            Case 5
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "πεντακόσια"
                Else
                    Return "πεντακοσίων"
                End If
            Case 6
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "εξακόσια"
                Else
                    Return "εξακοσίων"
                End If
            Case 7
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "επτακόσια"
                Else
                    Return "επτακοσίων"
                End If
            Case 8
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "οκτακόσια"
                Else
                    Return "οκτακοσίων"
                End If
            Case 9
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "εννιακόσια"
                Else
                    Return "εννιακοσίων"
                End If
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Returns the whole phrase for a single thousands digit. It serves four-digit amounts and is
    ''' called by getHundredThausands. A digit of 1 gives only the word for a thousand, χίλια or
    ''' χιλίων, with no numeral before it. Digits 2 to 9 give a numeral in the forms that agree with
    ''' χιλιάδες, such as τρεις and τέσσερις, followed by that word. A digit of 0 returns empty
    ''' text.
    ''' </summary>
    Private Function getThausands(ByVal th As Integer) As String
        If th = 1 Then
            If mTextFormat = EuroTextFormats.FirstPerson Then
                Return "χίλια"
            Else
                Return "χιλίων"
            End If
        End If
        Select Case th
            Case 2
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    ' This string and most of the others below start with a space, which shows up
                    ' as a double space after a preceding hundreds word.
                    Return " δύο χιλιάδες"
                Else
                    Return " δύο χιλιάδων"
                End If
            Case 3
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return " τρεις χιλιάδες"
                Else
                    Return " τριών χιλιάδων"
                End If
            Case 4
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return " τέσσερις χιλιάδες"
                Else
                    Return " τεσσάρων χιλιάδων"
                End If
            Case 5
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return " πέντε χιλιάδες"
                Else
                    Return " πέντε χιλιάδων"
                End If
            Case 6
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "έξι χιλιάδες"
                Else
                    Return "έξι χιλιάδων"
                End If
            Case 7
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return " επτά χιλιάδες"
                Else
                    Return " επτά χιλιάδων"
                End If
            Case 8
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return " οκτώ χιλιάδες"
                Else
                    Return " οκτώ χιλιάδων"
                End If
            Case 9
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return " εννέα χιλιάδες"
                Else
                    Return " εννέα χιλιάδων"
                End If
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' th, dc and sn are the hundred-millions, ten-millions and millions digits. There are three
    ''' outcomes. A zero tens digit gives the hundreds word with the units and the millions word
    ''' included. A non-zero tens digit gives only the hundreds word, and getCost then appends
    ''' getDecMilions for the rest. A zero hundreds digit falls to Case Else, which returns the
    ''' units and millions words only when the tens digit is also zero.
    ''' </summary>
    Private Function getHundredMillions(ByVal th As Integer, ByVal dc As Integer, ByVal sn As Integer) As String
        Dim str1 As String = ""
        Dim str As String = ""
        ' Millions suffix, with a leading space, for exact hundreds and for hundreds plus one.
        If mTextFormat = EuroTextFormats.FirstPerson Then
            str1 = " εκατομμύρια"
        Else
            str1 = " εκατομμυρίων"
        End If
        ' A hundreds digit of 1 is handled before the Select because, as in getHundreds, it is
        ' εκατό alone and εκατόν before more digits.
        If th = 1 Then
            If dc = 0 And sn = 0 Then
                str = "εκατό " & str1
            Else
                ' A units digit of 1 is written out with the plural suffix rather than through
                ' getMillions(1). That call would return the singular εκατομμύριο, which does not
                ' fit after a hundred. Example: 101,000,000 gives εκατόν ένα followed by
                ' εκατομμύρια.
                If dc = 0 And sn > 0 Then
                    Select Case sn
                        Case 1
                            If mTextFormat = EuroTextFormats.FirstPerson Then
                                str = "εκατόν ένα " & str1
                            Else
                                str = "εκατόν ενός " & str1
                            End If
                        Case 2, 3, 4, 5, 6, 7, 8, 9
                            ' For units 2 to 9, getMillions supplies the numeral and the plural
                            ' millions word. Example: 105,000,000 gives εκατόν πέντε εκατομμύρια.
                            str = "εκατόν " & getMillions(sn)
                    End Select
                ElseIf dc > 0 Then
                    ' With a non-zero tens digit only εκατόν is returned. In getCost,
                    ' getDecMilions is concatenated right after it. Example: 125,000,000 gives
                    ' εκατόν, then getDecMilions(2, 5) returns είκοσι πέντε εκατομμύρια.
                    Return "εκατόν "
                End If
            End If
        End If
        ' Case 1 is left empty on purpose. The text for a leading 1 is already built above, and
        ' without this arm Case Else would replace it.
        Select Case th
            Case 1
            ' Hundreds digits 2 to 9 repeat the same three outcomes as the leading 1 above. The
            ' format picks the -όσια or -οσίων form of the hundreds word. Example: 200,000,000
            ' gives διακόσια followed by the millions suffix.
            Case 2
                If dc = 0 And sn = 0 Then
                    str = "διακόσια " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "διακόσια ένα " & str1
                                Else
                                    str = "διακοσίων ενός " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "διακόσια " & getMillions(sn)
                                Else
                                    str = "διακοσίων " & getMillions(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "διακόσια "
                        Else
                            str = "διακοσίων "
                        End If
                    End If
                End If
            Case 3
                If dc = 0 And sn = 0 Then
                    str = "τριακόσια " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "τριακόσια ένα " & str1
                                Else
                                    str = "τριακοσίων ενός " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "τριακόσια " & getMillions(sn)
                                Else
                                    str = "τριακοσίων " & getMillions(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "τριακόσια "
                        Else
                            str = "τριακοσίων "
                        End If
                    End If
                End If
            Case 4
                If dc = 0 And sn = 0 Then
                    str = "τετρακόσια " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "τετρακόσια ένα " & str1
                                Else
                                    str = "τετρακοσίων ενός " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "τετρακόσια " & getMillions(sn)
                                Else
                                    str = "τετρακοσίων " & getMillions(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "τετρακόσια "
                        Else
                            str = "τετρακοσίων "
                        End If
                    End If
                End If
            Case 5
                If dc = 0 And sn = 0 Then
                    str = "πεντακόσια " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "πεντακόσια ένα " & str1
                                Else
                                    str = "πεντακοσίων ενός " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "πεντακόσια " & getMillions(sn)
                                Else
                                    str = "πεντακοσίων " & getMillions(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "πεντακόσια "
                        Else
                            str = "πεντακοσίων "
                        End If
                    End If
                End If
            Case 6
                If dc = 0 And sn = 0 Then
                    str = "εξακόσια " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "εξακόσια ένα " & str1
                                Else
                                    str = "εξακοσίων ενός " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "εξακόσια " & getMillions(sn)
                                Else
                                    str = "εξακοσίων " & getMillions(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "εξακόσια "
                        Else
                            str = "εξακοσίων "
                        End If
                    End If
                End If
            Case 7
                If dc = 0 And sn = 0 Then
                    str = "επτακόσια " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "επτακόσια ένα " & str1
                                Else
                                    str = "επτακοσίων ενός " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "επτακόσια " & getMillions(sn)
                                Else
                                    str = "επτακοσίων " & getMillions(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "επτακόσια "
                        Else
                            str = "επτακοσίων "
                        End If
                    End If
                End If
            Case 8
                If dc = 0 And sn = 0 Then
                    str = "οκτακόσια " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "οκτακόσια ένα " & str1
                                Else
                                    str = "οκτακοσίων ενός " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "οκτακόσια " & getMillions(sn)
                                Else
                                    str = "οκτακοσίων " & getMillions(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "οκτακόσια "
                        Else
                            str = "οκτακοσίων "
                        End If
                    End If
                End If
            Case 9
                If dc = 0 And sn = 0 Then
                    str = "εννιακόσια " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "εννιακόσια ένα " & str1
                                Else
                                    str = "εννιακοσίων ενός " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "εννιακόσια " & getMillions(sn)
                                Else
                                    str = "εννιακοσίων " & getMillions(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "εννιακόσια "
                        Else
                            str = "εννιακοσίων "
                        End If
                    End If
                End If
            Case Else
                ' With no hundreds, a zero tens digit leaves the units to this function through
                ' getMillions. A non-zero tens digit returns empty text because getDecMilions
                ' writes that part. Example: 1,005,000,000 gives the phrase for five million here,
                ' and getDecMilions(0, 5) adds nothing.
                If dc = 0 Then str = getMillions(sn) Else str = ""
        End Select
        Return str
    End Function

    ''' <summary>
    ''' th, dc and sn are the hundred-thousands, ten-thousands and thousands digits, split the same
    ''' way as in getHundredMillions. A zero tens digit gives the full text here, a non-zero tens
    ''' digit gives only the hundreds word for getDecThausands to complete, and a zero hundreds
    ''' digit falls to Case Else. The hundreds words here are the -όσιες forms that agree with
    ''' χιλιάδες.
    ''' </summary>
    Private Function getHundredThausands(ByVal th As Integer, ByVal dc As Integer, ByVal sn As Integer) As String
        Dim str1 As String = ""
        Dim str As String = ""
        If mTextFormat = EuroTextFormats.FirstPerson Then
            str1 = " χιλιάδες"
        Else
            str1 = " χιλιάδων"
        End If
        ' A hundreds digit of 1 is handled first, with εκατό for exactly one hundred thousand and
        ' εκατόν when more digits follow.
        If th = 1 Then
            If dc = 0 And sn = 0 Then
                str = "εκατό " & str1
            Else
                If dc = 0 And sn > 0 Then
                    Select Case sn
                        Case 1
                            If mTextFormat = EuroTextFormats.FirstPerson Then
                                ' A units digit of 1 uses μία or μίας with the plural suffix,
                                ' because getThausands(1) would return only the word for a single
                                ' thousand. Example: 101,000 gives εκατόν μία followed by
                                ' χιλιάδες.
                                str = "εκατόν μία " & str1
                            Else
                                str = "εκατόν μίας " & str1
                            End If
                        Case 2, 3, 4, 5, 6, 7, 8, 9
                            ' Units 2 to 9 reuse the thousands phrase from getThausands. Example:
                            ' 103,000 gives εκατόν followed by τρεις χιλιάδες.
                            str = "εκατόν " & getThausands(sn)
                    End Select
                ElseIf dc > 0 Then
                    ' Assigned rather than returned, but the empty Case 1 below keeps it, so the
                    ' result is the same as an immediate return.
                    str = "εκατόν "
                End If
            End If
        End If
        ' Case 1 is left empty on purpose. The text for a leading 1 is already built above, and
        ' without this arm Case Else would replace it.
        Select Case th
            Case 1
            Case 2
                If dc = 0 And sn = 0 Then
                    ' Exactly a multiple of a hundred thousand. Example: 300,000 in FirstPerson
                    ' gives τριακόσιες followed by the suffix χιλιάδες.
                    str = "διακόσιες " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "διακόσιες μία " & str1
                                Else
                                    str = "διακοσίων μίας " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    ' Units 2 to 9 take their numeral and χιλιάδες from
                                    ' getThausands, which adds its own leading space.
                                    str = "διακόσιες " & getThausands(sn)
                                Else
                                    str = "διακοσίων " & getThausands(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        ' A non-zero tens digit leaves the tens, units and χιλιάδες to
                        ' getDecThausands, joined directly after this trailing space.
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "διακόσιες "
                        Else
                            str = "διακοσίων "
                        End If
                    End If
                End If
            Case 3
                If dc = 0 And sn = 0 Then
                    str = "τριακόσιες " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "τριακόσιες μία " & str1
                                Else
                                    str = "τριακοσίων μίας " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "τριακόσιες " & getThausands(sn)
                                Else
                                    str = "τριακοσίων " & getThausands(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "τριακόσιες "
                        Else
                            str = "τριακοσίων "
                        End If
                    End If
                End If
            Case 4
                If dc = 0 And sn = 0 Then
                    str = "τετρακόσιες " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "τετρακόσιες μία " & str1
                                Else
                                    str = "τετρακοσίων μίας " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "τετρακόσιες " & getThausands(sn)
                                Else
                                    str = "τετρακοσίων " & getThausands(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "τετρακόσιες "
                        Else
                            str = "τετρακοσίων "
                        End If
                    End If
                End If
            Case 5
                If dc = 0 And sn = 0 Then
                    str = "πεντακόσιες " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "πεντακόσιες μία " & str1
                                Else
                                    str = "πεντακοσίων μίας " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "πεντακόσιες " & getThausands(sn)
                                Else
                                    str = "πεντακοσίων " & getThausands(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "πεντακόσιες "
                        Else
                            str = "πεντακοσίων "
                        End If
                    End If
                End If
            Case 6
                If dc = 0 And sn = 0 Then
                    str = "εξακόσιες " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "εξακόσιες μία " & str1
                                Else
                                    str = "εξακοσίων μίας " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "εξακόσιες " & getThausands(sn)
                                Else
                                    str = "εξακοσίων " & getThausands(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "εξακόσιες "
                        Else
                            str = "εξακοσίων "
                        End If
                    End If
                End If
            Case 7
                If dc = 0 And sn = 0 Then
                    str = "επτακόσιες " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "επτακόσιες μία " & str1
                                Else
                                    str = "επτακοσίων μίας " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "επτακόσιες " & getThausands(sn)
                                Else
                                    str = "επτακοσίων " & getThausands(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "επτακόσιες "
                        Else
                            str = "επτακοσίων "
                        End If
                    End If
                End If
            Case 8
                If dc = 0 And sn = 0 Then
                    str = "οκτακόσιες " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "οκτακόσιες μία " & str1
                                Else
                                    str = "οκτακοσίων μίας " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "οκτακόσιες " & getThausands(sn)
                                Else
                                    str = "οκτακοσίων " & getThausands(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "οκτακόσιες "
                        Else
                            str = "οκτακοσίων "
                        End If
                    End If
                End If
            Case 9
                If dc = 0 And sn = 0 Then
                    str = "εννιακόσιες " & str1
                Else
                    If dc = 0 And sn > 0 Then
                        Select Case sn
                            Case 1
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "εννιακόσιες μία " & str1
                                Else
                                    str = "εννιακοσίων μίας " & str1
                                End If
                            Case 2, 3, 4, 5, 6, 7, 8, 9
                                If mTextFormat = EuroTextFormats.FirstPerson Then
                                    str = "εννιακόσιες " & getThausands(sn)
                                Else
                                    str = "εννιακοσίων " & getThausands(sn)
                                End If
                        End Select
                    ElseIf dc > 0 Then
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "εννιακόσιες "
                        Else
                            str = "εννιακοσίων "
                        End If
                    End If
                End If
            Case Else
                ' With no hundreds, the thousands units are written here only when the tens digit
                ' is zero; otherwise getDecThausands covers them. Example: in 1,005,000 this gives
                ' the phrase for five thousand.
                If dc = 0 Then str = getThausands(sn) Else str = ""
        End Select
        Return str
    End Function

    ''' <summary>
    ''' th is the ten-millions digit and dc the millions digit. A tens digit of 1 builds a teen word
    ''' joined with the millions word. Tens 2 to 9 give the tens word followed by getMillions(dc),
    ''' which supplies the units numeral and the millions word. A tens digit of 0 returns empty
    ''' text, leaving the units to getHundredMillions or getMillions.
    ''' </summary>
    Private Function getDecMilions(ByVal th As Integer, ByVal dc As Byte) As String
        Dim str1 As String = ""
        Dim str As String = ""
        If mTextFormat = EuroTextFormats.FirstPerson Then
            str1 = " εκατομμύρια"
        Else
            str1 = " εκατομμυρίων"
        End If
        ' Teen millions are built as complete strings. Example: 15,000,000 gives δεκαπέντε
        ' εκατομμύρια, and only thirteen and fourteen change form with the format.
        If th = 1 Then
            If dc = 0 Then
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    str = "δέκα εκατομμύρια"
                Else
                    str = "δέκα εκατομμυρίων"
                End If
            Else
                Select Case dc
                    Case 1
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "έντεκα εκατομμύρια"
                        Else
                            str = "έντεκα εκατομμυρίων"
                        End If
                    Case 2
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "δώδεκα εκατομμύρια"
                        Else
                            str = "δώδεκα εκατομμυρίων"
                        End If
                    Case 3
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "δεκατρία εκατομμύρια"
                        Else
                            str = "δεκατριών εκατομμυρίων"
                        End If
                    Case 4
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "δεκατέσσερα εκατομμύρια"
                        Else
                            str = "δεκατεσσάρων εκατομμυρίων"
                        End If
                    Case 5
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "δεκαπέντε εκατομμύρια"
                        Else
                            str = "δεκαπέντε εκατομμυρίων"
                        End If
                    Case 6
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "δεκαέξι εκατομμύρια"
                        Else
                            str = "δεκαέξι εκατομμυρίων"
                        End If
                    Case 7
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "δεκαεπτά εκατομμύρια"
                        Else
                            str = "δεκαεπτά εκατομμυρίων"
                        End If
                    Case 8
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "δεκαοκτώ εκατομμύρια"
                        Else
                            str = "δεκαοκτώ εκατομμυρίων"
                        End If
                    Case 9
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            str = "δεκαεννέα εκατομμύρια"
                        Else
                            str = "δεκαεννέα εκατομμυρίων"
                        End If
                End Select
            End If
        End If
        Select Case th
            ' Like the empty Case 1 in the hundreds helpers, this keeps the teen text built above
            ' from being cleared by Case Else.
            Case 1
            Case 2
                ' Example: 25,000,000 gives είκοσι followed by getMillions(5), which is πέντε
                ' εκατομμύρια.
                str = "είκοσι " & getMillions(dc)
            Case 3
                str = "τριάντα " & getMillions(dc)
            Case 4
                str = "σαράντα " & getMillions(dc)
            Case 5
                str = "πενήντα " & getMillions(dc)
            Case 6
                str = "εξήντα " & getMillions(dc)
            Case 7
                str = "εβδομήντα " & getMillions(dc)
            Case 8
                str = "ογδόντα " & getMillions(dc)
            Case 9
                str = "ενενήντα " & getMillions(dc)
            Case Else
                ' A tens digit of 0 returns empty text here, because the units and the millions
                ' word then come from getHundredMillions or from getMillions in getCost.
                str = ""
        End Select
        Return str
    End Function

    ''' <summary>
    ''' th is the ten-thousands digit and dc the thousands digit. Teen values return a complete
    ''' phrase at once. Tens 2 to 9 join the tens word, the units word from getSingleThausands and
    ''' the χιλιάδες suffix, so a zero units digit still gives the thousands word. Example: 34,000
    ''' gives τριάντα τέσσερις χιλιάδες, and 30,000 gives τριάντα followed by χιλιάδες. A tens digit
    ''' of 0 returns empty text.
    ''' </summary>
    Private Function getDecThausands(ByVal th As Integer, ByVal dc As Byte) As String
        Dim str1 As String = ""
        ' Suffix with a leading space, appended after the units word in the tens arms below.
        If mTextFormat = EuroTextFormats.FirstPerson Then
            str1 = " χιλιάδες"
        Else
            str1 = " χιλιάδων"
        End If
        ' Teen thousands return straight away, so the Select below sees only the other tens
        ' digits.
        If th = 1 Then
            If dc = 0 Then
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "δέκα χιλιάδες"
                Else
                    Return "δέκα χιλιάδων"
                End If
            Else
                Select Case dc
                    Case 1
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            Return "έντεκα χιλιάδες"
                        Else
                            Return "έντεκα χιλιάδων"
                        End If
                    Case 2
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            Return "δώδεκα χιλιάδες"
                        Else
                            Return "δώδεκα χιλιάδων"
                        End If
                    Case 3
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            ' Thirteen and fourteen take the τρεις and τέσσερις forms here, unlike
                            ' the δεκατρία and δεκατέσσερα returned by getDecades.
                            Return "δεκατρεις χιλιάδες"
                        Else
                            Return "δεκατριών χιλιάδων"
                        End If
                    Case 4
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            Return "δεκατέσσερις χιλιάδες"
                        Else
                            Return "δεκατεσσάρων χιλιάδων"
                        End If
                    Case 5
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            Return "δεκαπέντε χιλιάδες"
                        Else
                            Return "δεκαπέντε χιλιάδων"
                        End If
                    Case 6
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            Return "δεκαέξι χιλιάδες"
                        Else
                            Return "δεκαέξι χιλιάδων"
                        End If
                    Case 7
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            Return "δεκαεπτά χιλιάδες"
                        Else
                            Return "δεκαεπτά χιλιάδων"
                        End If
                    Case 8
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            Return "δεκαοκτώ χιλιάδες"
                        Else
                            Return "δεκαοκτώ χιλιάδων"
                        End If
                    Case 9
                        If mTextFormat = EuroTextFormats.FirstPerson Then
                            Return "δεκαεννέα χιλιάδες"
                        Else
                            Return "δεκαεννέα χιλιάδων"
                        End If
                End Select
            End If
        End If
        Select Case th
            Case 2
                Return "είκοσι " & getSingleThausands(dc) & str1
            Case 3
                Return "τριάντα " & getSingleThausands(dc) & str1
            Case 4
                Return "σαράντα " & getSingleThausands(dc) & str1
            Case 5
                Return "πενήντα " & getSingleThausands(dc) & str1
            Case 6
                Return "εξήντα " & getSingleThausands(dc) & str1
            Case 7
                Return "εβδομήντα " & getSingleThausands(dc) & str1
            Case 8
                Return "ογδόντα " & getSingleThausands(dc) & str1
            Case 9
                Return "ενενήντα " & getSingleThausands(dc) & str1

        End Select
        ' A tens digit of 0, or any value outside the arms, gives empty text, and
        ' getHundredThausands writes the thousands units in that case.
        Return ""
    End Function

    ''' <summary>
    ''' Units words for the thousands group, used only by getDecThausands. FirstPerson uses μία,
    ''' τρεις and τέσσερις for 1, 3 and 4 instead of the ένα, τρία and τέσσερα that getSingles
    ''' returns. The other format uses ενός, τριών and τεσσάρων. Digits 2 and 5 to 9 are the same in
    ''' both branches, and 0 gives empty text.
    ''' </summary>
    Private Function getSingleThausands(ByVal th As Integer) As String
        Select Case th
            Case 1
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "μία"
                Else
                    Return "ενός"
                End If
            Case 2
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "δύο"
                Else
                    Return "δύο"
                End If
            Case 3
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "τρεις"
                Else
                    Return "τριών"
                End If
            Case 4
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "τέσσερις"
                Else
                    Return "τεσσάρων"
                End If
            Case 5
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "πέντε"
                Else
                    Return "πέντε"
                End If
            Case 6
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "έξι"
                Else
                    Return "έξι"
                End If
            Case 7
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "επτά"
                Else
                    Return "επτά"
                End If
            Case 8
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "οκτώ"
                Else
                    Return "οκτώ"
                End If
            Case 9
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "εννέα"
                Else
                    Return "εννέα"
                End If
        End Select
        ' A zero units digit gives empty text, so tens such as thirty are followed directly by the
        ' suffix.
        Return ""

    End Function

    ''' <summary>
    ''' Returns the leading digit of a ten-digit euro amount with the word for billion. It is
    ''' reached only through the ten-digit arm of getCost. A digit of 1 uses the singular
    ''' δισεκατομμύριο, or δισεκατομμυρίου in the other format, and 2 to 9 use the plural.
    ''' </summary>
    Private Function getBillions(ByVal th As Integer) As String
        Select Case th
            Case 1
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "ένα δισεκατομμύριο"
                Else
                    Return "ενός δισεκατομμυρίου"
                End If
            Case 2
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "δύο δισεκατομμύρια"
                Else
                    Return "δύο δισεκατομμυρίων"
                End If
            Case 3
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "τρία δισεκατομμύρια"
                Else
                    Return "τριών δισεκατομμυρίων"
                End If
            Case 4
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "τέσσερα δισεκατομμύρια"
                Else
                    Return "τεσσάρων δισεκατομμυρίων"
                End If
            Case 5
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "πέντε δισεκατομμύρια"
                Else
                    Return "πέντε δισεκατομμυρίων"
                End If
            Case 6
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "έξι δισεκατομμύρια"
                Else
                    Return "έξι δισεκατομμυρίων"
                End If
            Case 7
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "επτά δισεκατομμύρια"
                Else
                    Return "επτά δισεκατομμυρίων"
                End If
            Case 8
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "οκτώ δισεκατομμύρια"
                Else
                    Return "οκτώ δισεκατομμυρίων"
                End If
            Case 9
                If mTextFormat = EuroTextFormats.FirstPerson Then
                    Return "εννέα δισεκατομμύρια"
                Else
                    Return "εννέα δισεκατομμυρίων"
                End If
        End Select
        ' Reached only for digits outside 1 to 9.
        Return ""
    End Function
End Class
