' Rules the form runner rests on, in Classes/Util.vb (frmRun and the other screens call Util;
' Share.vb's twins are called by nobody).

' Job: control Tags hold "key=value&key=value" strings; frmRun reads and writes them through Util.
Public Class TagPropertyTests
    ''' <summary>
    ''' Each case changes only the named key's value: pairs before and after it come back unchanged,
    ''' and an empty value still leaves "b=" with its "=" in place.
    ''' </summary>
    <Theory>
    <InlineData("a=1&b=2", "b", "9", "a=1&b=9")>
    <InlineData("a=1&b=2&c=3", "b", "9", "a=1&b=9&c=3")>
    <InlineData("a=1&b=2&c=3", "b", "", "a=1&b=&c=3")>
    Public Sub SetProperty_ReplacesValueOfLaterKey(tag As String, key As String, value As String, expected As String)
        ' The tag comes back through the argument itself, because the assertion reads the same
        ' variable. The call reports True when it writes.
        Assert.True(Util.SetProperty(tag, key, value))
        Assert.Equal(expected, tag)
    End Sub

    ''' <summary>
    ''' The first key has no "&amp;" before it, so it is tested apart from later keys. "a=1"
    ''' becoming "a=22" shows that a longer value fits without touching the rest.
    ''' </summary>
    <Theory>
    <InlineData("a=1&b=2", "a", "9", "a=9&b=2")>
    <InlineData("a=1", "a", "22", "a=22")>
    Public Sub SetProperty_ReplacesValueOfFirstKey(tag As String, key As String, value As String, expected As String)
        Assert.True(Util.SetProperty(tag, key, value))
        Assert.Equal(expected, tag)
    End Sub

    ''' <summary>
    ''' A key that is not present goes at the front, not the end: "a=1" becomes "c=3&amp;a=1". An
    ''' empty tag becomes just "c=3", with no stray "&amp;".
    ''' </summary>
    <Theory>
    <InlineData("a=1", "c=3&a=1")>
    <InlineData("", "c=3")>
    Public Sub SetProperty_PrependsMissingKey(tag As String, expected As String)
        Assert.True(Util.SetProperty(tag, "c", "3"))
        Assert.Equal(expected, tag)
    End Sub

    ''' <summary>
    ''' Lookup ignores case, so "TYPE" finds "Type". It stops at the next "&amp;", so in
    ''' "a=&amp;b=2" the key "a" gives "" instead of running into "b=2".
    ''' </summary>
    <Theory>
    <InlineData("a=1&b=2", "b", "2")>
    <InlineData("a=1&b=2", "a", "1")>
    <InlineData("a=1&Type=int&c=3", "TYPE", "int")>
    <InlineData("a=&b=2", "a", "")>
    Public Sub Property_ReadsValueOfKey(tag As String, key As String, expected As String)
        Assert.Equal(expected, Util.[Property](tag, key))
    End Sub

    <Fact>
    Public Sub Property_MissingKeyGivesEmpty()
        ' This is the same "" that an empty value gives, so Property alone cannot tell a missing
        ' key from a key with no value.
        Assert.Equal("", Util.[Property]("a=1&b=2", "c"))
    End Sub

    ' A key that merely ends in the wanted name ("xb" for "b") is a different key.
    <Fact>
    Public Sub KeyEndingInSameLetters_IsNotTaken()
        ' Lookup matches whole keys: "xb=5" contains the text "b=5", yet reading "b" gives "".
        Assert.Equal("", Util.[Property]("xb=5", "b"))
        Dim tag As String = "xb=5"
        ' Because "b" counts as missing, SetProperty puts it in front, as for any missing key, and
        ' leaves "xb=5" as it was.
        Util.SetProperty(tag, "b", "1")
        Assert.Equal("b=1&xb=5", tag)
    End Sub

    ' The forms pass Control.Tag itself (an Object); the new string must land back in the Tag.
    <Fact>
    Public Sub ControlTag_IsWrittenAndReadInPlace()
        Using tb As New TextBox()
            tb.Tag = "Name=txtCode&Type=int"
            ' VB passes a property ByRef by copying its value out and back in, so the next
            ' assertion checks that the rewritten string reaches tb.Tag itself.
            Assert.True(Util.SetProperty(tb.Tag, "Type", "varchar"))
            Assert.Equal("Name=txtCode&Type=varchar", CStr(tb.Tag))
            Assert.Equal("varchar", Util.[Property](tb.Tag, "Type"))
        End Using
    End Sub

    <Fact>
    Public Sub ControlTag_NothingIsRefused()
        Dim tag As Object = Nothing
        ' SetProperty reports False and leaves the variable Nothing instead of creating a tag.
        ' Property reads "" from the same Nothing.
        Assert.False(Util.SetProperty(tag, "Type", "int"))
        Assert.Null(tag)
        Assert.Equal("", Util.[Property](tag, "Type"))
    End Sub
End Class

' Job: numbers typed into controls or read from the database are turned into integers.
Public Class NumberTests
    ''' <summary>
    ''' DBVal accepts a leading minus, comma grouping and a fraction made of zeros: "-1,250" gives
    ''' -1250 and "12.0" gives 12. A real fraction such as "12.5" is refused further down.
    ''' </summary>
    <Theory>
    <InlineData("42", 42)>
    <InlineData("-7", -7)>
    <InlineData("-1,250", -1250)>
    <InlineData("12.0", 12)>
    Public Sub DBVal_ReadsWholeNumbers(text As String, expected As Integer)
        Assert.Equal(expected, Util.DBVal(text))
    End Sub

    ' Bit columns arrive as "True".
    <Fact>
    Public Sub DBVal_TrueIsOne()
        ' Only this spelling counts: the non-numeric cases below expect lowercase "true" to give
        ' 0.
        Assert.Equal(1, Util.DBVal("True"))
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("   ")>
    Public Sub DBVal_BlankIsMinusOne(text As String)
        ' Blank text gives -1, which differs from the 0 returned for unreadable text, so the two
        ' results can be told apart.
        Assert.Equal(-1, Util.DBVal(text))
    End Sub

    <Fact>
    Public Sub DBVal_NothingIsMinusOne()
        ' Nothing is treated like blank text.
        Assert.Equal(-1, Util.DBVal(Nothing))
    End Sub

    <Theory>
    <InlineData("abc")>
    <InlineData("true")>
    <InlineData("12a")>
    Public Sub DBVal_NonNumericTextIsZero(text As String)
        Assert.Equal(0, Util.DBVal(text))
    End Sub

    <Theory>
    <InlineData("12.5")>
    <InlineData("99999999999")>
    Public Sub DBVal_NumberThatIsNoIntegerIsZero(text As String)
        ' Text that is no whole Integer gives 0 and is neither rounded nor cut: "12.5" has a
        ' fraction, and "99999999999" is above Integer.MaxValue, 2147483647.
        Assert.Equal(0, Util.DBVal(text))
    End Sub

    <Theory>
    <InlineData("12", 12)>
    <InlineData("-3", -3)>
    <InlineData(" 7 ", 7)>
    Public Sub Val_ReadsInteger(text As String, expected As Integer)
        ' Val, unlike DBVal, trims spaces, so " 7 " gives 7. It also gives 0, not -1, for blank or
        ' Nothing text.
        Assert.Equal(expected, Util.Val(text))
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("  ")>
    <InlineData(Nothing)>
    Public Sub Val_BlankIsZero(text As String)
        Assert.Equal(0, Util.Val(text))
    End Sub

    <Theory>
    <InlineData("12.5")>
    <InlineData("1,000")>
    <InlineData("abc")>
    Public Sub Val_BadTextIsZero(text As String)
        ' Val refuses comma grouping, which DBVal reads, so "1,000" gives 0 here. A fraction such
        ' as "12.5" also gives 0.
        Assert.Equal(0, Util.Val(text))
    End Sub

    <Theory>
    <InlineData("10", 16L)>
    <InlineData("1F", 31L)>
    <InlineData("ff", 255L)>
    <InlineData("7FFFFFFFFFFFFFFF", Long.MaxValue)>
    Public Sub ToDecimal_ReadsHex(hex As String, expected As Long)
        ' ToDecimal reads base-16 text in either letter case: "1F" is 1*16+15 = 31. Sixteen digits
        ' of largest value fill a Long exactly.
        Assert.Equal(expected, Util.ToDecimal(hex))
    End Sub

    <Theory>
    <InlineData("123")>
    <InlineData("-12.5")>
    <InlineData("0.5")>
    Public Sub IsNumeric_AcceptsDigitsDotsAndLeadingMinus(text As String)
        ' IsNumeric judges characters only: digits, dots and a single leading minus.
        Assert.True(Util.IsNumeric(text))
    End Sub

    <Theory>
    <InlineData("12a")>
    <InlineData("1 2")>
    <InlineData("+1")>
    <InlineData("--1")>
    Public Sub IsNumeric_RejectsOtherCharacters(text As String)
        ' Any other character fails, including a leading plus, a second minus and an inner space.
        Assert.False(Util.IsNumeric(text))
    End Sub
End Class

' Job: dates are shown and typed as Persian (Solar Hijri) "yyyy/MM/dd" and stored as Gregorian.
Public Class DateTests
    <Theory>
    <InlineData(2021, 3, 21, "1400/01/01")>
    <InlineData(2023, 10, 5, "1402/07/13")>
    <InlineData(2000, 1, 1, "1378/10/11")>
    Public Sub ChrisToPars_GivesPersianDate(y As Integer, m As Integer, d As Integer, expected As String)
        ' Month and day are padded to two digits, as "1400/01/01" shows.
        Assert.Equal(expected, Util.ChrisToPars(New Date(y, m, d)))
    End Sub

    <Theory>
    <InlineData("1400/01/01", "2021/03/21")>
    <InlineData("1402/07/13", "2023/10/05")>
    <InlineData("1378/10/11", "2000/01/01")>
    Public Sub ParsToChris_GivesGregorianText(pars As String, expected As String)
        ' ParsToChris turns the same rows back, returning Gregorian text in the "yyyy/MM/dd"
        ' layout rather than a Date.
        Assert.Equal(expected, Util.ParsToChris(pars))
    End Sub

    <Fact>
    Public Sub ParsToChris_EmptyGivesEmpty()
        ' Empty input gives empty output instead of throwing.
        Assert.Equal("", Util.ParsToChris(""))
    End Sub

    <Fact>
    Public Sub ParsToChrisDate_GivesMidnightAndRoundTrips()
        ' ParsToChrisDate returns a Date with no time part, so it equals the plain New Date
        ' exactly. Passing it back through ChrisToPars restores the input.
        Dim d As Date = Util.ParsToChrisDate("1402/07/13")
        Assert.Equal(New Date(2023, 10, 5), d)
        Assert.Equal("1402/07/13", Util.ChrisToPars(d))
    End Sub

    ' Job: codes and dates are shown right to left with their "/" parts reversed.
    <Theory>
    <InlineData("1402/07/13", "13/07/1402")>
    <InlineData("12/34/56", "56/34/12")>
    <InlineData("a/b", "b/a")>
    Public Sub ReverseSlashText_ReversesParts(text As String, expected As String)
        ' The text is split on "/" and the parts are put in reverse order. Each part keeps its own
        ' characters, so "07" stays "07".
        Assert.Equal(expected, Util.ReverseSlashText(text))
    End Sub

    <Theory>
    <InlineData("abc")>
    <InlineData("")>
    Public Sub ReverseSlashText_TextWithoutSlashIsKept(text As String)
        Assert.Equal(text, Util.ReverseSlashText(text))
    End Sub

    <Fact>
    Public Sub ReverseSlashText_TextOver20CharsIsKept()
        ' This text is 21 characters long and has a "/", yet it comes back unchanged: text over 20
        ' characters is not reversed.
        Assert.Equal("1234567890/1234567890", Util.ReverseSlashText("1234567890/1234567890"))
    End Sub
End Class

' Job: amounts are shown with "/" as thousands separator and parentheses for negatives.
Public Class SeparatorTests
    <Theory>
    <InlineData("1234567", "1/234/567")>
    <InlineData("1234", "1/234")>
    <InlineData("123", "123")>
    <InlineData(" 1/234/567 ", "1/234/567")>
    Public Sub MakeSeparator_GroupsThousands(text As String, expected As String)
        ' MakeSeparator groups digits in threes from the right with "/". It trims spaces and
        ' accepts text that is already grouped, so formatting " 1/234/567 " again gives
        ' "1/234/567".
        Assert.Equal(expected, Util.MakeSeparator(text))
    End Sub

    <Theory>
    <InlineData("1234.50", "1/234.5")>
    <InlineData("1234.05", "1/234.05")>
    <InlineData("1234.000", "1/234")>
    <InlineData("1/234.5", "1/234.5")>
    Public Sub MakeSeparator_DropsTrailingFractionZeros(text As String, expected As String)
        ' Trailing fraction zeros are dropped, and the dot goes too when nothing is left:
        ' "1234.000" gives "1/234". The inner zero of ".05" stays.
        Assert.Equal(expected, Util.MakeSeparator(text))
    End Sub

    <Theory>
    <InlineData("-1234", "(1/234)")>
    <InlineData("-1234.5", "(1/234.5)")>
    <InlineData("-12", "(12)")>
    <InlineData("-123456", "(123/456)")>
    Public Sub MakeSeparator_NegativeGoesInParentheses(text As String, expected As String)
        ' The minus becomes parentheses around the grouped number, fraction included: "-1234.5"
        ' gives "(1/234.5)".
        Assert.Equal(expected, Util.MakeSeparator(text))
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("   ")>
    Public Sub MakeSeparator_BlankGivesEmpty(text As String)
        ' Blank text gives "", not "0".
        Assert.Equal("", Util.MakeSeparator(text))
    End Sub

    <Theory>
    <InlineData("1/234/567", "1234567")>
    <InlineData(" 1/234.5 ", "1234.5")>
    <InlineData("12", "12")>
    Public Sub DropSeparator_RemovesSeparators(text As String, expected As String)
        ' DropSeparator trims the text, removes every "/" and keeps the fraction dot.
        Assert.Equal(expected, Util.DropSeparator(text))
    End Sub

    <Theory>
    <InlineData("(1/234)", "-1234")>
    <InlineData("(12)", "-12")>
    Public Sub DropSeparator_ParenthesesMakeNegative(text As String, expected As String)
        ' Parentheses turn back into a leading minus, so "(1/234)" round-trips with
        ' MakeSeparator("-1234").
        Assert.Equal(expected, Util.DropSeparator(text))
    End Sub

    <Theory>
    <InlineData("1234567", "1/234/567")>
    <InlineData("123456", "123/456")>
    <InlineData("12/345", "12/345")>
    Public Sub AddSeperator_GroupsThousands(text As String, expected As String)
        ' AddSeperator groups digits like MakeSeparator, but it keeps the fraction as typed.
        Assert.Equal(expected, Util.AddSeperator(text))
    End Sub

    <Fact>
    Public Sub AddSeperator_KeepsFractionAsTyped()
        Assert.Equal("12/345.50", Util.AddSeperator("12345.50"))
        ' "12345.50" keeps its trailing zero, unlike in MakeSeparator, and a bare ".5" gains a
        ' leading "0".
        Assert.Equal("0.5", Util.AddSeperator(".5"))
    End Sub

    <Theory>
    <InlineData("-12345", "(12/345)")>
    <InlineData("-12345.5", "(12/345.5)")>
    <InlineData("-123", "(123)")>
    Public Sub AddSeperator_NegativeGoesInParentheses(text As String, expected As String)
        Assert.Equal(expected, Util.AddSeperator(text))
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("  ")>
    Public Sub AddSeperator_BlankGivesEmpty(text As String)
        Assert.Equal("", Util.AddSeperator(text))
    End Sub

    <Fact>
    Public Sub RemoveSeperator_RemovesSeparators()
        Assert.Equal("12345.50", Util.RemoveSeperator("12/345.50"))
    End Sub

    <Theory>
    <InlineData("(12/345)", "-12345")>
    <InlineData("(1,234)", "-1234")>
    Public Sub RemoveSeperator_ParenthesesMakeNegative(text As String, expected As String)
        ' RemoveSeperator also removes "," as a separator: "(1,234)" gives "-1234".
        Assert.Equal(expected, Util.RemoveSeperator(text))
    End Sub
End Class

' Job: fields are recognised as dates or times by their SQL type and name; times are kept in minutes.
Public Class DateTimeFieldTests
    <Theory>
    <InlineData("datetime", True)>
    <InlineData("SmallDateTime", True)>
    <InlineData("varchar", False)>
    <InlineData("int", False)>
    Public Sub IsDate_MatchesDateTimeTypes(sqlType As String, expected As Boolean)
        ' The SQL type name is compared without regard to case, so both "datetime" and
        ' "SmallDateTime" match.
        Assert.Equal(expected, Util.IsDate(sqlType))
    End Sub

    <Theory>
    <InlineData("Int32", "زمان", True)>
    <InlineData("Decimal", "زمان", True)>
    <InlineData("String", "زمان", False)>
    Public Sub IsTime_WholeNameNeedsNumericType(typeName As String, fieldName As String, expected As Boolean)
        ' When the field name is that word alone, the field counts as a time only if its .NET type
        ' is numeric: Int32 or Decimal, but not String.
        Assert.Equal(expected, Util.IsTime(typeName, fieldName))
    End Sub

    <Theory>
    <InlineData("ساعت زمان ورود", True)>
    <InlineData("زمان ورود", True)>
    <InlineData("شروع زمان", True)>
    <InlineData("زمانبندی", False)>
    Public Sub IsTime_WordInNameAnyType(fieldName As String, expected As Boolean)
        ' The word standing alone anywhere in a longer name is enough, whatever the type. Joined
        ' into a longer word, it does not count.
        Assert.Equal(expected, Util.IsTime("String", fieldName))
    End Sub

    <Theory>
    <InlineData("Int32", "StartCTime", True)>
    <InlineData("Int64", "startctime", True)>
    <InlineData("String", "StartCTime", False)>
    <InlineData("Int32", "WorkCDure", True)>
    Public Sub IsTime_CTimeAndCDureSuffixNeedNumericType(typeName As String, fieldName As String, expected As Boolean)
        ' A name ending in "CTime" or "CDure", in any letter case, counts as a time only with a
        ' numeric type. Int64 qualifies too.
        Assert.Equal(expected, Util.IsTime(typeName, fieldName))
    End Sub

    <Theory>
    <InlineData("2:30", 150)>
    <InlineData("02:05", 125)>
    <InlineData("2:", 120)>
    Public Sub TimeValue_HoursAndMinutesToMinutes(text As String, expected As Integer)
        ' TimeValue reads "h:mm" as hours*60 + minutes: "2:30" is 2*60+30 = 150. A missing minute
        ' part counts as 0, so "2:" gives 120.
        Assert.Equal(expected, Util.TimeValue(text))
    End Sub

    <Theory>
    <InlineData("45", 45)>
    <InlineData("", 0)>
    <InlineData("abc", 0)>
    Public Sub TimeValue_TextWithoutColonIsMinutes(text As String, expected As Integer)
        ' Without a colon, the text is read as minutes alone. Empty or unreadable text gives 0.
        Assert.Equal(expected, Util.TimeValue(text))
    End Sub

    <Theory>
    <InlineData(150, "02:30")>
    <InlineData(0, "00:00")>
    <InlineData(605, "10:05")>
    <InlineData(6000, "100:00")>
    Public Sub TimeFormat_MinutesToHoursAndMinutes(minutes As Integer, expected As String)
        ' TimeFormat pads hours and minutes to two digits but lets hours pass 99: 6000 minutes is
        ' 100*60, shown as "100:00".
        Assert.Equal(expected, Util.TimeFormat(minutes))
        ' Each formatted text reads back to the same minutes, so TimeFormat and TimeValue
        ' round-trip.
        Assert.Equal(minutes, Util.TimeValue(expected))
    End Sub
End Class

' Job: dynamic controls are named "<prefix>_<index>"; the index links a control to its row.
Public Class ControlNameTests
    <Theory>
    <InlineData("txt_12", 12)>
    <InlineData("cmd_0", 0)>
    <InlineData("lbl_x", 0)>
    Public Sub GetIndexFromName_ReadsIndexAfterUnderscore(name As String, expected As Integer)
        ' The index is the number after the underscore. Text there that is not a number gives 0,
        ' as "lbl_x" shows.
        Assert.Equal(expected, Util.getIndexFromName(name))
    End Sub

    <Theory>
    <InlineData("txtCode")>
    <InlineData("txt_")>
    Public Sub GetIndexFromName_NoIndexGivesMinusOne(name As String)
        ' A name with no underscore, or with nothing after it, gives -1. This differs from the 0
        ' given for a non-numeric index.
        Assert.Equal(-1, Util.getIndexFromName(name))
    End Sub
End Class
