' Shared helpers for a Windows Forms program. They cover 1-based string functions, "&"-joined
' name=value property strings, "/"-grouped number text, Persian and Gregorian date conversion,
' selecting combo items by their ComboBoxItem value, late-bound COM and control access, and
' launchers that copy UserSession values onto a frmRun before delegating to it. Inside the class,
' unqualified calls to Left, Right, Mid, Len, InStr, Replace, IIf, Val, Trim, UCase and LCase
' resolve to this class's shared members, not to the Visual Basic runtime ones. Editing those
' members therefore changes MyReplace, MakeSeparator, AddSeperator, TimeValue, HasSeperator and
' the other helpers built on them. The only mutable shared state is frmSearchArray.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports Belrovio.LISReports.ComputeExpression.Module1

Namespace Classes
Public Class Util
    Public Const ENABLED_CAPTION As String = "فعال"
    Public Const DISABLED_CAPTION As String = "غيرفعال"
    Public Const NUM_SIGN As String = "#"
    Public Const DOLAR_SIGN As String = "$"
    Public Const AND_SIGN As String = "&"
    Public Const COLON_SIGN As String = ":"
    Public Const ParamChar As String = "@"
    ''' <summary>
    ''' Each of these five codes is NUM_SIGN followed by a negative number, from -1 to -5.
    ''' </summary>
    Public Const CURRENT_USER As String = "#-1"
    Public Const CURRENT_EMPLOYEE As String = "#-2"
    Public Const CURRENT_POSITION As String = "#-3"
    Public Const CURRENT_DATE As String = "#-4"
    Public Const CURRENT_TIME As String = "#-5"

    Public Const DELIMETER_SPACE_WIDTH As Integer = 50
    Public Const DELIMETER_SPACE_HEIGHT As Integer = 50
    Public Const CAPTION_FRACTION As Single = 0.3F


#Region "Utilities"
    ''' <summary>
    ''' Item type that every combo helper below expects in a combo's Items. The helpers cast each
    ''' item to it and compare Value. The class does not override ToString, so a combo shows Caption
    ''' only when its DisplayMember is set to "Caption".
    ''' </summary>
    Public Class ComboBoxItem
        Private _Caption As String = "No Caption Set"
        Private _Value As Integer = 0

        Public Property Caption() As String
            Get
                Return _Caption
            End Get
            Set(ByVal Value As String)
                _Caption = Value
            End Set
        End Property
        Public Property Value() As Integer
            Get
                Return _Value
            End Get
            Set(ByVal Value As Integer)
                _Value = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Builds an SQL Server style connection string. The user and password come from the
    ''' appSettings keys DatabaseUser and DatabasePassword. If a key is missing, Nothing
    ''' concatenates as an empty string.
    ''' </summary>
    Public Shared Function GetConnectionString(ByVal serverName As String, ByVal databaseName As String) As String
        Return "DATA SOURCE=" & serverName & ";UID=" & System.Configuration.ConfigurationManager.AppSettings("DatabaseUser") & _
            ";PWD=" & System.Configuration.ConfigurationManager.AppSettings("DatabasePassword") & ";initial catalog=" & databaseName
    End Function

    ''' <summary>
    ''' Returns the selected item's Value widened to Long, or -1 when nothing is selected. A
    ''' selected item that is not a ComboBoxItem makes the cast throw to the caller.
    ''' </summary>
    Public Shared Function getComboByItemData(ByVal aCombo As ComboBox) As Long
        If aCombo.SelectedIndex >= 0 Then
            Return CType(aCombo.Items.Item(aCombo.SelectedIndex), ComboBoxItem).Value
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Linear search over the items for the first one whose Value equals sItemData. On a miss the
    ''' selection is cleared to -1. Any failure, such as an item that is not a ComboBoxItem, is
    ''' caught and reported as False. Unlike SelectComboByItemData, a miss here also changes the
    ''' combo.
    ''' </summary>
    Public Shared Function SetComboByItemData(ByRef aCombo As ComboBox, ByVal sItemData As Integer) As Boolean
        Try
            Dim I As Integer
            For I = 0 To aCombo.Items.Count - 1
                If Long.Parse(CType(aCombo.Items.Item(I), ComboBoxItem).Value.ToString) = sItemData Then
                    aCombo.SelectedIndex = I
                    Return True
                End If
            Next
            aCombo.SelectedIndex = -1
            Return False
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same search and miss behaviour as the overload above, for the toolkit's extended combo box.
    ''' </summary>
    Public Shared Function SetComboByItemData(ByRef aCombo As DevComponents.DotNetBar.Controls.ComboBoxEx, ByVal sItemData As Integer) As Boolean
        Try
            Dim I As Integer
            For I = 0 To aCombo.Items.Count - 1
                If Long.Parse(CType(aCombo.Items.Item(I), ComboBoxItem).Value.ToString) = sItemData Then
                    aCombo.SelectedIndex = I
                    Return True
                End If
            Next
            aCombo.SelectedIndex = -1
            Return False
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A b of zero throws DivideByZeroException, because Mod on Long does not return a value for
    ''' it.
    ''' </summary>
    Public Shared Function IsDividable(ByVal a As Long, ByVal b As Long) As Boolean
        Return ((a Mod b) = 0)
    End Function

    ''' <summary>
    ''' Matches SQL Server type names without regard to case. Only the nine listed numeric names
    ''' give True; dates, strings and unknown names give False. The same list is used by
    ''' isSQLNumeric.
    ''' </summary>
    Public Shared Function IsNumericDBType(ByVal DBType As String) As Boolean
        Dim tmp As Boolean = False
        Select Case DBType.ToLower
            Case "int", "bigint", "decimal", "bit", "tinyint", "money", "float", "numeric", "smallint"
                tmp = True
            Case "date", "datetime", "smalldatetime"
                tmp = False
            Case "varchar", "char", "string", "text", "nvarchar", "nchar", "ntext", ""
                tmp = False
            Case Else
                tmp = False
        End Select
        Return tmp
    End Function

    ''' <summary>
    ''' The brackets let a keyword name be used as a method name. The result is True only when DBVal
    ''' returns 1, as it does for "True" or "1". Lowercase "true" gives 0 and therefore False.
    ''' </summary>
    Public Shared Function [Cbool](ByVal Str As String) As Boolean
        If DBVal(Str) = 1 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Date.Parse and Double.Parse in these two helpers follow the current culture and throw on
    ''' text they cannot read.
    ''' </summary>
    Public Shared Function [CDate](ByVal Str As String) As Date
        Return Date.Parse(Str)
    End Function
    Public Shared Function CCur(ByVal Str As String) As Double
        Return Double.Parse(Str)
    End Function


    ''' <summary>
    ''' Property strings have the form "a=1&amp;b=2". A name is found either after an "&amp;" or at
    ''' the very start of the string; an occurrence of name= anywhere else counts as absent. A name
    ''' that is absent is prepended. Example, setting b to 9 on "a=1&amp;b=2": "&amp;b=" sits at
    ''' index 3, so p=4; there is no later "&amp;", so p2=8; "=" then gives p=6, and the result is
    ''' "a=1&amp;b=" &amp; "9" &amp; "" = "a=1&amp;b=9".
    ''' </summary>
    Public Shared Function SetProperty(ByRef PropertyString As String, ByVal PropertyName As String, ByVal PropertyValue As String) As Boolean
        Dim p, p2 As Integer
        ' p is the 1-based position of the "&" that starts the entry, or 0 when none is found.
        p = PropertyString.IndexOf(AND_SIGN & PropertyName & "=") + 1
        If p <= 0 Then
            p = PropertyString.IndexOf(PropertyName & "=") + 1
            ' An unprefixed match counts only at position 1, where the name opens the string.
            If p > 1 Then p = -1
        End If
        If p > 0 Then
            ' p2 is the 1-based position of the "&" ending this entry, or Length+1 when the entry
            ' runs to the end.
            p2 = PropertyString.IndexOf(AND_SIGN, p) + 1
            If p2 <= 0 Then p2 = PropertyString.Length() + 1
            ' p moves to the 1-based position of "=", which is also the 0-based index of the first
            ' value character.
            p = PropertyString.IndexOf("=", p - 1) + 1
            ' Keeps everything through "=", swaps in the new value, and keeps the rest from the
            ' closing "&" on.
            PropertyString = PropertyString.Substring(0, p) & PropertyValue & PropertyString.Substring(p2 - 1)
            Return True
        Else
            ' Uses this class's String IIf. An empty string becomes just "name=value", without a
            ' trailing "&".
            PropertyString = PropertyName & "=" & PropertyValue & IIf(PropertyString = "", "", AND_SIGN) & PropertyString
            Return True
        End If
    End Function

    ''' <summary>
    ''' Works on a copy as a String and writes it back through ByRef, so the caller's Object ends up
    ''' holding a String. Nothing is left unchanged and gives False.
    ''' </summary>
    Public Shared Function SetProperty(ByRef PropertyString As Object, ByVal PropertyName As String, ByVal PropertyValue As String) As Boolean
        If PropertyString Is Nothing Then Return False
        Dim tmp As String = PropertyString.ToString
        Dim tmp2 As Boolean = SetProperty(tmp, PropertyName, PropertyValue)
        PropertyString = tmp
        Return tmp2
    End Function

    ''' <summary>
    ''' Reads a value using the same "&amp;"-joined layout as SetProperty. The "&amp;name=" search
    ''' ignores case, but the fallback at the string's start is case sensitive. A missing name gives
    ''' "". Example, b in "a=1&amp;b=22": p=4, p2=9, "=" gives p=6, and Substring(6, 2) returns
    ''' "22".
    ''' </summary>
    Public Shared Function [Property](ByVal PropertyString As String, ByVal PropertyName As String) As String
        Dim p, p2 As Integer
        p = PropertyString.ToLower.IndexOf(AND_SIGN & PropertyName.ToLower & "=") + 1
        If p <= 0 Then
            p = PropertyString.IndexOf(PropertyName & "=") + 1
            If p > 1 Then p = -1
        End If
        If p > 0 Then
            p2 = PropertyString.IndexOf(AND_SIGN, p) + 1
            If p2 <= 0 Then p2 = PropertyString.Length() + 1
            p = PropertyString.IndexOf("=", p - 1) + 1
            ' The value length is the distance from the first value character to the closing "&",
            ' less the "&" itself.
            Return PropertyString.Substring(p, p2 - p - 1)
        Else
            Return ""
        End If
    End Function

    Public Shared Function [Property](ByVal PropertyString As Object, ByVal PropertyName As String) As String
        If PropertyString Is Nothing Then Return ""
        Return [Property](PropertyString.ToString, PropertyName)
    End Function

    ''' <summary>
    ''' One leading minus sign is dropped, and then every remaining character must be a digit or a
    ''' period. A string with no characters left passes.
    ''' </summary>
    Public Shared Function IsNumeric(ByVal str As String) As Boolean
        Dim I As Integer
        If str <> "" Then
            If str(0) = "-"c Then str = str.Substring(1)
        End If
        For I = 0 To str.Length - 1
            If Not ((str(I) = "."c) OrElse ((str(I) >= "0"c) AndAlso (str(I) <= "9"c))) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Result codes are -1 for blank text or any failure before parsing, 1 for "True", and 0 for
    ''' text that is not numeric or will not parse. Otherwise the parsed integer is returned with
    ''' its sign. Example: "-1,234" sets the sign to -1, removing the comma leaves "1234", and the
    ''' result is -1234. Nothing makes Trim throw, which the outer Catch turns into -1.
    ''' </summary>
    Public Shared Function DBVal(ByVal Str As String) As Integer
        Try
            If Str.Trim = "" Then Return -1
            If Str = "True" Then Return 1
            Dim intSign As Integer
            intSign = 1
            ' The sign is removed before IsNumeric runs and is applied again after the parse.
            If Str.Substring(0, 1) = "-" Then
                intSign = -1
                Str = Str.Substring(1)
            End If
            Str = Str.Replace(",", "")
            If Not IsNumeric(Str) Then Return 0
            Try
                Return intSign * Integer.Parse(Str, System.Globalization.NumberStyles.Float)
            Catch
                Return 0
            End Try
        Catch
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Reads hexadecimal text into a Long from left to right, multiplying by 16 at each step.
    ''' Example: "1F" gives 1, then 1*16+15 = 31. Letters are not case sensitive.
    ''' </summary>
    Public Shared Function ToDecimal(ByVal HexString As String) As Long
        Dim id As Long = 0
        Dim dcode As Long
        Dim I As Integer
        Dim tmpC As String
        For I = 1 To HexString.Length
            tmpC = HexString.Substring(I - 1, 1)
            ' Char.GetNumericValue returns -1 for letters, so only characters whose numeric value
            ' is from 0 to 9 take the digit branch.
            If (Char.GetNumericValue("0", 0) <= Char.GetNumericValue(tmpC, 0)) AndAlso (Char.GetNumericValue(tmpC, 0) <= Char.GetNumericValue("9", 0)) Then
                dcode = Long.Parse(tmpC)
            Else
                ' A letter's value is its distance from "A" plus 10, so "A" is 10 and "F" is 15.
                dcode = CLng(Asc(Char.ToUpper(tmpC(0))) - Asc("A"c) + 10)
            End If
            id = (id * 16) + dcode
        Next
        Return id
    End Function


    Public Shared Function IsNumericVBDBType(ByVal curType As String) As Boolean
        Return (IsFloatVBDBType(curType) OrElse (IsIntegerVBDBType(curType)))
    End Function

    ''' <summary>
    ''' Compares against TypeCode member names such as "Double", so it matches text made from a type
    ''' code's ToString, with exact case. IsMoney applies the same test.
    ''' </summary>
    Public Shared Function IsFloatVBDBType(ByVal curType As String) As Boolean
        Return ((curType = TypeCode.Decimal.ToString) OrElse _
                      (curType = TypeCode.Double.ToString) OrElse _
                      (curType = TypeCode.Single.ToString))
    End Function

    ''' <summary>
    ''' Covers the signed and unsigned 16, 32 and 64 bit TypeCode names only. Byte and SByte give
    ''' False.
    ''' </summary>
    Public Shared Function IsIntegerVBDBType(ByVal curType As String) As Boolean
        Return ((curType = TypeCode.Int16.ToString) OrElse _
                      (curType = TypeCode.Int32.ToString) OrElse _
                      (curType = TypeCode.Int64.ToString) OrElse _
                      (curType = TypeCode.UInt16.ToString) OrElse _
                      (curType = TypeCode.UInt32.ToString) OrElse _
                      (curType = TypeCode.UInt64.ToString))
    End Function

    ''' <summary>
    ''' Converts a Gregorian date to Persian calendar text "yyyy/MM/dd". Month and day are padded to
    ''' two digits by the "0#" format; the year is not padded.
    ''' </summary>
    Public Shared Function ChrisToPars(ByVal chrisDate As Date) As String
        Dim pc As New System.Globalization.PersianCalendar
        Return pc.GetYear(chrisDate) & "/" & pc.GetMonth(chrisDate).ToString("0#") & "/" & pc.GetDayOfMonth(chrisDate).ToString("0#")
    End Function

    ''' <summary>
    ''' Reads fixed positions: year at characters 0 to 3, month at 5 and 6, day at 8 and 9. This
    ''' makes the padded "yyyy/MM/dd" from ChrisToPars the expected input. Empty input returns "",
    ''' and shorter or non-numeric text throws.
    ''' </summary>
    Public Shared Function ParsToChris(ByVal parsDate As String) As String
        If parsDate = "" Then Return ""
        Dim pYear, pMonth, pDay As Integer
        pYear = Integer.Parse(parsDate.Substring(0, 4))
        pMonth = Integer.Parse(parsDate.Substring(5, 2))
        pDay = Integer.Parse(parsDate.Substring(8, 2))
        Dim pc As New System.Globalization.PersianCalendar
        Dim chrisDate As Date = pc.ToDateTime(pYear, pMonth, pDay, 0, 0, 0, 0)
        Return chrisDate.Year & "/" & chrisDate.Month.ToString("0#") & "/" & chrisDate.Day.ToString("0#")
    End Function
    Public Shared Function ParsToChrisDate(ByVal parsDate As String) As Date
        Dim pYear, pMonth, pDay As Integer
        pYear = Integer.Parse(parsDate.Substring(0, 4))
        pMonth = Integer.Parse(parsDate.Substring(5, 2))
        pDay = Integer.Parse(parsDate.Substring(8, 2))
        Dim pc As New System.Globalization.PersianCalendar
        Return pc.ToDateTime(pYear, pMonth, pDay, 0, 0, 0, 0)
    End Function

    ''' <summary>
    ''' Reverses the order of "/"-separated parts, so "a/b/c" becomes "c/b/a". Text with no "/"
    ''' comes back as it is.
    ''' </summary>
    Public Shared Function ReverseSlashText(ByVal inCode As String) As String
        Dim S As String = ""
        Dim result As String = ""
        ' Inputs longer than 20 characters are returned untouched.
        If inCode.Length > 20 Then Return inCode
        Dim I As Integer = inCode.IndexOf("/")
        Do While I >= 0
            S = inCode.Substring(0, I)
            inCode = inCode.Substring(I + 1)
            If result <> "" Then
                result = S & "/" & result
            Else
                result = S
            End If
            I = inCode.IndexOf("/")
        Loop

        If result <> "" Then
            result = inCode & "/" & result
        Else
            result = inCode
        End If
        Return result
    End Function


#Region "For Replace and InStr and Mid, Left, Right With Respect to accuracy for Persian Text"
    ''' <summary>
    ''' Loc is 1-based in the sense of this class's Mid. Loc -1 and Loc equal to the length both
    ''' count as separators without reading a character. Any position outside -1 to the length gives
    ''' False.
    ''' </summary>
    Public Shared Function IsSeparator(ByVal Str As String, ByVal Loc As Integer) As Boolean
        If (Loc < -1) OrElse (Loc > Len(Str)) Then Return False
        If (Loc = -1) OrElse (Loc = Len(Str)) Then Return True
        Dim tmpStr As String = Mid(Str, Loc, 1)
        Return ((tmpStr = " ") OrElse (tmpStr = "(") OrElse (tmpStr = ")") OrElse (tmpStr = "*") OrElse (tmpStr = "/") _
               OrElse (tmpStr = "+") OrElse (tmpStr = "-") OrElse (tmpStr = "%"))
    End Function


    ''' <summary>
    ''' Replaces FindStr only where it stands as a whole token, meaning each neighbour is a
    ''' separator in IsSeparator's sense. When MyInStr disagrees with plain InStr, the hit was
    ''' inside a longer token, and the search moves on from just past it. Example: "ab+a" with "a"
    ''' to "x" skips position 1, replaces at 4, and returns "ab+x".
    ''' </summary>
    Public Shared Function MyReplace(ByVal Expr As String, ByVal FindStr As String, ByVal RepStr As String, ByVal Start As Integer, ByVal Count As Integer) As String
        Dim tmpExpr As String = Expr
        Do
            Dim tmpI As Integer = MyInStr(Start, tmpExpr, FindStr)
            ' A result that differs from InStr is MyInStr's signal that the match was not a whole
            ' token.
            If tmpI > 0 AndAlso tmpI <> InStr(Start, tmpExpr, FindStr) Then
                Start = tmpI
            ElseIf tmpI > 0 AndAlso (Replace(tmpExpr, "'", "") <> "") Then
                tmpExpr = Left(tmpExpr, tmpI - 1) & RepStr & Mid(tmpExpr, tmpI + Len(FindStr))
            Else
                Return tmpExpr
            End If
        Loop
    End Function
    ''' <summary>
    ''' Starts at 0, which this class's InStr treats like 1.
    ''' </summary>
    Public Shared Function MyReplace(ByVal Expr As String, ByVal FindStr As String, ByVal RepStr As String) As String
        Return MyReplace(Expr, FindStr, RepStr, 0, Len(Expr))
    End Function

    ''' <summary>
    ''' Returns the plain InStr position when the match stands alone, or that position plus one when
    ''' a neighbour is not a separator. Example: "ab+a" searched for "a" finds 1; the padded text "
    ''' ab+a " has "b" after the match, so the result is 2.
    ''' </summary>
    Public Shared Function MyInStr(ByVal Start As Integer, ByVal String1 As String, ByVal String2 As String) As Integer
        Dim tmpI As Integer
        Dim tmp As Integer
        tmp = Start
        tmpI = InStr(tmp, String1, String2)
        If tmpI <= 0 Then Return tmpI
        ' The text is padded with a space at each end, so a match at either end has a separator
        ' beside it.
        Dim padded As String = " " & String1 & " "
        ' In the padded text the character before the match sits at tmpI and the one after it at
        ' tmpI+Len+1.
        If (Not IsSeparator(padded, tmpI)) OrElse (Not IsSeparator(padded, tmpI + Len(String2) + 1)) Then Return tmpI + 1
        Return tmpI
    End Function
#End Region

    ''' <summary>
    ''' The parameters are title then text, the reverse of MessageBox.Show's order. The box always
    ''' uses the error icon and an OK button.
    ''' </summary>
    Public Shared Sub FarsiMessageBox(ByVal title As String, ByVal text As String)

        MessageBox.Show(text, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
#End Region

#Region "Data Type Transfer Functions"
    Public Shared Function Trim(ByVal InStr As String) As String
        Return InStr.Trim
    End Function
    ''' <summary>
    ''' Nothing, blank text and anything Integer.Parse rejects, such as "12.5", all give 0.
    ''' </summary>
    Public Shared Function Val(ByVal stNum As String) As Integer
        If stNum Is Nothing OrElse Trim(stNum) = "" Then Return 0
        Try
            Return Integer.Parse(stNum)
        Catch
            Return 0
        End Try
    End Function
    Public Shared Function [Double](ByVal stNum As String) As Double
        If stNum Is Nothing OrElse Trim(stNum) = "" Then Return 0
        Try
            Return Double.Parse(stNum)
        Catch
            Return 0
        End Try
    End Function

    Public Shared Function UCase(ByVal InStr As String) As String
        Return InStr.ToUpper
    End Function
    Public Shared Function LCase(ByVal InStr As String) As String
        Return InStr.ToLower
    End Function
    Public Shared Function Abs(ByVal num As Integer) As Integer
        Return IIf(num >= 0, num, -num)
    End Function
    Public Shared Function Left(ByVal InStr As String, ByVal len As Integer) As String
        If len <= InStr.Length Then
            Return InStr.Substring(0, len)
        Else
            Return InStr
        End If
    End Function
    ''' <summary>
    ''' When len is zero or below, or longer than the text, the whole text is returned. Otherwise
    ''' the last len characters are returned; Right("abcdef", 2) is "ef".
    ''' </summary>
    Public Shared Function Right(ByVal InStr As String, ByVal len As Integer) As String
        If InStr.Length - len >= InStr.Length OrElse InStr.Length - len < 0 Then
            Return InStr
        Else
            Return InStr.Substring(InStr.Length - len, len)
        End If
    End Function
    Public Shared Function Len(ByVal InStr As String) As Integer
        Return InStr.Length
    End Function
    ''' <summary>
    ''' startIndex is 1-based. A start past the end gives "", and a span running past the end is cut
    ''' to the text's end. Example: Mid("abcdef", 4, 3) is "def".
    ''' </summary>
    Public Shared Function Mid(ByVal InStr As String, ByVal startIndex As Integer, ByVal len As Integer) As String
        If startIndex > InStr.Length Then Return ""
        If startIndex + len > InStr.Length Then Return InStr.Substring(startIndex - 1)
        If startIndex <= 0 Then Return InStr.Substring(startIndex, len)
        Return InStr.Substring(startIndex - 1, len)
    End Function
    Public Shared Function Mid(ByVal InStr As String, ByVal startIndex As Integer) As String
        If startIndex > InStr.Length Then Return ""
        Return InStr.Substring(startIndex - 1)
    End Function
    ''' <summary>
    ''' This overload ignores case; the three-argument overload below is case sensitive. Both return
    ''' a 1-based position, or 0 when the text is not found.
    ''' </summary>
    Public Shared Function InStr(ByVal mainStr As String, ByVal findStr As String) As Integer
        Return (mainStr.ToLower.IndexOf(findStr.ToLower) + 1)
    End Function
    ''' <summary>
    ''' A start of 0 or less searches from the first character.
    ''' </summary>
    Public Shared Function InStr(ByVal startIndex As Integer, ByVal mainStr As String, ByVal findStr As String) As Integer
        If startIndex > 0 Then
            Return (mainStr.IndexOf(findStr, startIndex - 1) + 1)
        Else
            Return (mainStr.IndexOf(findStr, 0) + 1)
        End If
    End Function
    ''' <summary>
    ''' Both arms are evaluated before the call because they are ordinary arguments. Overload
    ''' resolution picks the Integer or String version from the argument types.
    ''' </summary>
    Public Shared Function IIf(ByVal Condition As Boolean, ByVal trueNum As Integer, ByVal falseNum As Integer) As Integer
        If Condition Then Return trueNum
        Return falseNum
    End Function
    Public Shared Function IIf(ByVal Condition As Boolean, ByVal trueString As String, ByVal falseString As String) As String
        If Condition Then Return trueString
        Return falseString
    End Function


    ''' <summary>
    ''' A trailing ".ocx", in any case, is removed, and the rest is used as a COM ProgID. Example:
    ''' "Lib.Control.ocx" becomes "Lib.Control". When the ProgID is not registered, obj is set to
    ''' Nothing and the result is False.
    ''' </summary>
    Public Shared Function CreateComObject(<Out()> ByRef obj As Object, ByVal comStringName As String) As Boolean
        If LCase(Right(comStringName, 4)) = ".ocx" Then
            comStringName = Left(comStringName, Len(comStringName) - 4)
        End If
        Dim comp As Type = Type.GetTypeFromProgID(comStringName)
        If comp Is Nothing Then
            obj = Nothing
            Return False
        Else
            obj = Activator.CreateInstance(comp)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Sets the property late-bound through CallByName. Any exception, such as a missing property
    ''' or a value of the wrong type, becomes False.
    ''' </summary>
    Public Shared Function SetControlProperty(ByVal xCtrl As Object, ByVal propertyName As String, ByVal propertyValue As Object) As Boolean
        Try
            CallByName(xCtrl, propertyName, CallType.Let, propertyValue)
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Looks for a public method by name and does nothing if none exists. A name with overloads
    ''' makes GetMethod throw AmbiguousMatchException.
    ''' </summary>
    Public Shared Sub CallControlMethod(ByVal xCtrl As Object, ByVal methodName As String, ByVal methodArgument As Object())
        Dim curInstanceMethod As Reflection.MethodInfo = xCtrl.GetType.GetMethod(methodName)
        If Not curInstanceMethod Is Nothing Then curInstanceMethod.Invoke(xCtrl, methodArgument)
    End Sub
    ''' <summary>
    ''' Pushes the current UserSession values onto the control by name. A control without one of
    ''' these properties is skipped silently, because SetControlProperty swallows the failure.
    ''' </summary>
    Public Shared Sub SetControlUserProperties(ByVal xCtrl As Object)
        SetControlProperty(xCtrl, "OLEConnectionString", UserSession.OLEConnectionString)
        SetControlProperty(xCtrl, "UserID", UserSession.ID.ToString)
        SetControlProperty(xCtrl, "EmployeeID", UserSession.EmployeeID.ToString)
        SetControlProperty(xCtrl, "PositionID", UserSession.PositionID.ToString)
    End Sub

    ''' <summary>
    ''' The first Start-1 characters are kept unchanged and replacement happens only in the rest; a
    ''' Start of 1 replaces in the whole string.
    ''' </summary>
    Public Shared Function Replace(ByVal Expression As String, ByVal Find As String, ByVal ReplaceWith As String, ByVal Start As Integer) As String
        Dim beforePart As String, afterPart As String
        beforePart = Left(Expression, Start - 1)
        afterPart = Mid(Expression, Start)
        afterPart = afterPart.Replace(Find, ReplaceWith)
        Return beforePart & afterPart
    End Function
    ''' <summary>
    ''' Returns early on an empty Find, because String.Replace throws ArgumentException for an empty
    ''' search string.
    ''' </summary>
    Public Shared Function Replace(ByVal Expression As String, ByVal Find As String, ByVal ReplaceWith As String) As String
        Dim tmpStr As String = Expression
        If tmpStr = "" Then Return ""
        If Find <> "" Then Return tmpStr.Replace(Find, ReplaceWith)
        Return tmpStr
    End Function

    ' +++++++++++++++++  For Installation Setup ++++++++++++++++++++++
    Public Shared Function CheckShare() As Boolean
        ' Registers three DLLs from the current working directory with regsvr32, running silently
        ' because of -s. Each run is waited for before the next starts, and one Process object is
        ' reused with new arguments. The path is quoted so a directory containing spaces still
        ' works. The result is True whatever the exit codes are.
        Dim myProcess As New System.Diagnostics.Process
        myProcess.EnableRaisingEvents = False
        myProcess.StartInfo.FileName = "regsvr32.exe"

        myProcess.StartInfo.Arguments = """" & Environment.CurrentDirectory & "\BriveVia.dll"" -s"
        myProcess.Start()
        myProcess.WaitForExit()

        myProcess.StartInfo.Arguments = """" & Environment.CurrentDirectory & "\BriveViaLx.dll"" -s"
        myProcess.Start()
        myProcess.WaitForExit()

        myProcess.StartInfo.Arguments = """" & Environment.CurrentDirectory & "\BelrovioReport.dll"" -s"
        myProcess.Start()
        myProcess.WaitForExit()

        Return True
    End Function

    Public Enum FormStatus
        None = 0
        Add = 1
        Edit = 2
        View = 3
    End Enum

    Public Enum enumYesNo
        Yes = 1
        No = 2
    End Enum

    ''' <summary>
    ''' Any answer other than Yes maps to No.
    ''' </summary>
    Public Shared Function Confirm(ByVal title As String, ByVal Text As String) As enumYesNo
        ' The two enum arms widen to Integer, so the Integer IIf is chosen and its result is
        ' converted back to enumYesNo.
        Dim confirmation As DialogResult = MessageBox.Show(Text, title, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        Return IIf(confirmation = DialogResult.Yes, enumYesNo.Yes, enumYesNo.No)
    End Function

    ''' <summary>
    ''' Unlike SetComboByItemData, a miss leaves the current selection as it is, and a cast failure
    ''' is not caught.
    ''' </summary>
    Public Shared Function SelectComboByItemData(ByVal aCombo As ComboBox, ByVal sItemData As Integer) As Boolean
        Dim I As Integer
        Dim returnResult As Boolean = False
        For I = 0 To aCombo.Items.Count - 1
            If CType(aCombo.Items.Item(I), Util.ComboBoxItem).Value <> sItemData Then
                Continue For
            End If
            aCombo.SelectedIndex = I
            returnResult = True
            Exit For
        Next
        Return returnResult
    End Function
#End Region

#Region "Separatation"
    ''' <summary>
    ''' Parses grouped money text. "/" and parentheses are removed, and parentheses mean negative.
    ''' Example: "(1/234)" becomes "1234" and then "-1234". Without parentheses, text such as
    ''' "1/234.5" just comes back as "1234.5".
    ''' </summary>
    Public Shared Function DropSeparator(ByVal inString As String) As String
        Dim tstring As String = ""
        Dim isNegative As Boolean = False
        tstring = Trim(inString)
        isNegative = (InStr(1, tstring, "(") > 0)
        tstring = Replace(tstring, "(", "", 1)
        tstring = Replace(tstring, ")", "", 1)
        tstring = Replace(tstring, "/", "", 1)
        Try
            If isNegative Then tstring = (Val(tstring) * -1).ToString()
        Catch

        End Try
        Return tstring
    End Function

    ''' <summary>
    ''' Formats number text with "/" grouping in the integer part. Trailing zeros of the fraction
    ''' are dropped, and a fraction that is all zeros is dropped together with its point. Example:
    ''' "1234.500" gives "1/234.5", and "12.05" gives "12.05". Negative results are shown in
    ''' parentheses, so "-1234" gives "(1/234)". Blank input, or the literal "inString", gives "".
    ''' </summary>
    Public Shared Function MakeSeparator(ByVal inString As String) As String
        Dim tString1 As String = ""
        Dim tString2 As String = ""
        Dim tString3 As String = ""
        Dim p As Integer, q As Integer
        Dim t As String

        tString3 = Trim(inString)
        If tString3 = "inString" OrElse tString3 = "" Then
            inString = ""
            Return ""
        End If

        p = InStr(1, tString3, ".")
        If p > 0 Then
            tString1 = Mid(tString3, 1, p - 1)
            If InStr(1, tString3, "/") > 0 Then
                tString1 = Replace(tString1, "/", "")
            End If
            tString2 = Mid(tString3, p + 1, Len(tString3) - p)
            tString1 = ValueOf(Decimal.Parse(Val(tString1).ToString()))
            ' Reversing the fraction, passing it through Val and reversing it back drops trailing
            ' zeros. Example: "500" becomes "005", then 5, then "5".
            Dim tcr() As Char = tString2.ToCharArray()
            Array.Reverse(tcr)
            t = New String(tcr)
            t = Val(t).ToString()
            tcr = t.ToCharArray()
            Array.Reverse(tcr)
            tString2 = New String(tcr)
            If tString2 = "0" Then
                tString2 = ""
            Else
                tString2 = "." & tString2
            End If
            tString3 = Trim(tString1 & tString2)
        Else
            If InStr(1, tString3, "/") > 0 Then
                tString1 = tString3
                tString1 = Replace(tString1, "/", "")
            Else
                tString1 = tString3
            End If
            tString1 = ValueOf(Val(tString1))
            tString3 = Trim(tString1)
        End If

        ' The first two characters of a negative result, such as "-1", give a value below 0. The
        ' minus is then swapped for surrounding parentheses.
        q = Val(Left(tString3, 2))
        If q < 0 Then tString3 = "(" & Mid(tString3, 2) & ")"
        inString = tString3
        Return tString3
    End Function


    ''' <summary>
    ''' Inserts "/" every three characters from the right once the text is four or more characters
    ''' long: 1234567 gives "1/234/567" and 1234 gives "1/234". A leading minus is not counted, so
    ''' -123 gives "-123". ValueBy does the same for AddSeperator.
    ''' </summary>
    Public Shared Function ValueOf(ByVal s1 As Decimal) As String
        Dim c, i As Integer
        Dim tString1 As String
        Dim s As String = s1.ToString
        tString1 = ""
        c = Len(s)
        i = c
        Do While i >= If(s1 < 0, 5, 4)
            tString1 = "/" & Mid(s, i - 3 + 1, 3) & tString1
            i = i - 3
        Loop
        ' What remains, one to three digits plus any minus sign, goes in front of the grouped
        ' part.
        tString1 = Mid(s, 1, i) & tString1
        Return tString1
    End Function
#End Region

#Region "For Database Type"
    Public Shared Function isSQLNumeric(ByVal DBType As String) As Boolean
        Select Case LCase(DBType)
            Case "int", "bigint", "decimal", "bit", "tinyint", "money", "float", "numeric", "smallint"
                Return True
            Case "date", "datetime", "smalldatetime"
                Return False
            Case "varchar", "char", "string", "text", "nvarchar", "nchar", "ntext"
                Return False
            Case Else
                Return False
        End Select
    End Function
    Public Shared Function IsMoney(ByVal curType As String) As Boolean
        Return ((curType = TypeCode.Decimal.ToString) OrElse _
                      (curType = TypeCode.Double.ToString) OrElse _
                      (curType = TypeCode.Single.ToString))
    End Function
    Public Shared Function IsString(ByVal inType As String) As Boolean
        Return ((UCase(inType) = "CHAR") OrElse (UCase(inType) = "VARCHAR") OrElse (UCase(inType) = "TEXT") OrElse _
        (UCase(inType) = "NCHAR") OrElse (UCase(inType) = "NVARCHAR") OrElse (UCase(inType) = "NTEXT"))
    End Function
    Public Shared Function IsString_Date(ByVal inType As String) As Boolean
        Return ((IsDate(inType)) OrElse (IsString(inType)))
    End Function
    Public Shared Function IsDate(ByVal inType As String) As Boolean
        Return ((UCase(inType) = "DATETIME") OrElse _
                 (UCase(inType) = "SMALLDATETIME"))
    End Function
    ''' <summary>
    ''' True when the name contains the Persian word in these literals as a separate word: equal to
    ''' it, between spaces, or at the start or end next to a space. Under the first and last two
    ''' tests the type must also be numeric. A numeric type also gives True when the name ends in
    ''' "CTime" or "CDure", in any case.
    ''' </summary>
    Public Shared Function IsTime(ByVal curType As String, ByVal inName As String) As Boolean
        Return (((IsNumericVBDBType(curType)) AndAlso (Trim(inName) = "زمان")) OrElse _
                        ((InStr(1, inName, " زمان ") > 0) OrElse (Left(inName, 5) = "زمان ") OrElse (Right(inName, 5) = " زمان")) OrElse _
                        ((IsNumericVBDBType(curType)) AndAlso (UCase(Right(inName, 5)) = UCase("CTime"))) OrElse _
                        ((IsNumericVBDBType(curType)) AndAlso (UCase(Right(inName, 5)) = UCase("CDure"))))
    End Function

#End Region

#Region "Form Time Value in Minutes"
    ''' <summary>
    ''' Converts "h:mm" text to minutes: "2:30" gives 2*60+30 = 150. Text without ":" is read as
    ''' minutes already.
    ''' </summary>
    Public Shared Function TimeValue(ByVal inTime As String) As Integer
        Dim p As Integer = InStr(1, inTime, ":")
        If p > 0 Then
            Return Val(Left(inTime, p - 1)) * 60 + Val(Mid(inTime, p + 1))
        Else
            Return Val(inTime)
        End If
    End Function
    ''' <summary>
    ''' Inverse of TimeValue: 150 gives "02:30". Hours are not wrapped at 24, so 1500 gives "25:00".
    ''' </summary>
    Public Shared Function TimeFormat(ByVal t As Integer) As String
        Dim returnS1 As String, returnS2 As String
        returnS1 = Trim((t \ 60).ToString())
        returnS2 = Trim((t Mod 60).ToString())
        If Len(returnS1) = 1 Then returnS1 = "0" & returnS1
        If Len(returnS2) = 1 Then returnS2 = "0" & returnS2
        Return returnS1 & ":" & returnS2
    End Function
#End Region

#Region "For Control Dimension"
    ''' <summary>
    ''' Measures the text with the form's own font and truncates the width to whole pixels.
    ''' </summary>
    Public Shared Function TextWidth(ByVal inForm As Form, ByVal inStr As String) As Integer
        Return CInt(Fix(inForm.CreateGraphics.MeasureString(inStr, inForm.Font).Width))
    End Function
    Public Shared Function TextWidth(ByVal inUserControl As UserControl, ByVal inStr As String) As Integer
        Return CInt(Fix(inUserControl.CreateGraphics.MeasureString(inStr, inUserControl.Font).Width))
    End Function
    ''' <summary>
    ''' Compares by Val, so text that does not parse counts as 0. The original string is returned,
    ''' not the number. On a tie Max returns s_value and Min returns f_Value.
    ''' </summary>
    Public Shared Function Max(ByVal f_Value As String, ByVal s_value As String) As String
        If Val(f_Value) <= Val(s_value) Then Return s_value
        Return f_Value
    End Function
    Public Shared Function Min(ByVal f_Value As String, ByVal s_value As String) As String
        If Val(f_Value) <= Val(s_value) Then Return f_Value
        Return s_value
    End Function
#End Region

    ''' <summary>
    ''' CompareTo is a culture-aware string comparison, not a test on character codes, and a string
    ''' of more than one character is compared as a whole.
    ''' </summary>
    Public Shared Function isCharacter(ByVal inCh As String) As Boolean
        Return (((inCh.CompareTo("A") >= 0) AndAlso (inCh.CompareTo("Z") <= 0)) OrElse _
                ((inCh.CompareTo("a") >= 0) AndAlso (inCh.CompareTo("z") <= 0)) OrElse _
                ((inCh.CompareTo("0") >= 0) AndAlso (inCh.CompareTo("9") <= 0)))
    End Function

    Public Delegate Sub VoidDelegate()
    ''' <summary>
    ''' Runs the delegate and discards any exception. Execution stops at the first failing statement
    ''' inside the delegate rather than going on to the next one.
    ''' </summary>
    Public Shared Sub OnErrorResumeNext(ByVal v As VoidDelegate)
        Try
            v()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads the number after the first "_" in a control name with DBVal: "txt_12" gives 12. A name
    ''' without "_" gives -1, and so does one ending in "_", since DBVal returns -1 for blank text.
    ''' Non-numeric text after the "_" gives 0.
    ''' </summary>
    Public Shared Function getIndexFromName(ByVal ControlName As String) As Integer
        If InStr(ControlName, "_") > 0 Then
            Try
                Return DBVal(Mid(ControlName, (InStr(ControlName, "_")) + 1))
            Catch
                Return -1
            End Try
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Same stripping as DropSeparator, but it parses with DBVal. Example: "(1/234)" gives "-1234".
    ''' </summary>
    Public Shared Function RemoveSeperator(ByVal txtMoney As String) As String
        Dim tString1 As String = ""
        Dim isNegative As Boolean = False
        tString1 = Trim(txtMoney)
        isNegative = (InStr(1, tString1, "(") > 0)
        tString1 = Replace(tString1, "(", "", 1)
        tString1 = Replace(tString1, ")", "", 1)
        tString1 = Replace(tString1, "/", "", 1)
        If isNegative Then tString1 = (DBVal(tString1) * -1).ToString()

        Return tString1
    End Function
    ''' <summary>
    ''' Like MakeSeparator, but the fraction is kept exactly as typed, and an empty integer part
    ''' becomes "0". Examples: ".5" gives "0.5", "1234.50" gives "1/234.50", and "1/234567" gives
    ''' "1/234/567". Negative results are shown in parentheses.
    ''' </summary>
    Public Shared Function AddSeperator(ByVal txtMoney As String) As String
        Dim tString1 As String = ""
        Dim tString2 As String = ""
        Dim tString3 As String = ""
        tString3 = Trim(txtMoney)
        If tString3 = "txtMoney" OrElse tString3 = "" Then
            txtMoney = ""
            Return ""
        End If
        Dim p As Integer, q As Integer
        p = InStr(1, tString3, ".")
        If p > 0 Then
            tString1 = Mid(tString3, 1, p - 1)
            If InStr(1, tString3, "/") > 0 Then tString1 = Replace(tString1, "/", "")
            tString2 = Mid(tString3, p + 1, Len(tString3) - p)
            If tString1 = "" Then tString1 = "0"
            tString1 = ValueBy(DBVal(tString1))
            tString3 = Trim(tString1 & "." & tString2)
        Else
            If InStr(1, tString3, "/") > 0 Then
                tString1 = tString3
                tString1 = Replace(tString1, "/", "")
            Else
                tString1 = tString3
            End If
            tString1 = ValueBy(DBVal(tString1))
            tString3 = Trim(tString1)
        End If

        q = DBVal(Left(tString3, 2))
        If q < 0 Then tString3 = "(" & Mid(tString3, 2) & ")"
        txtMoney = tString3
        Return tString3
    End Function

    ''' <summary>
    ''' Decides whether a grid column holds grouped numbers, skipping header row 0 and ignoring any
    ''' fraction. The result is True only when some value has "/" fourth from the right, as in
    ''' "1/234", and no value longer than three characters lacks a "/".
    ''' </summary>
    Public Shared Function HasSeperator(ByVal flexObj As MSHierarchicalFlexGridLib.MSHFlexGrid, ByVal ColumnNumber As Integer) As Boolean
        Dim s1 As Integer
        Dim s As String
        Dim ret As Boolean = False
        For s1 = 1 To flexObj.Rows - 1
            s = flexObj.TextMatrix(s1, ColumnNumber)
            If InStr(1, s, ".") > 1 Then s = Left(s, InStr(1, s, ".") - 1)
            ' Right(s, 4) of "1/234" is "/234", so its first character is the group separator.
            If (Left(Right(s, 4), 1) = "/") AndAlso (Len(s) > 3) AndAlso (InStr(1, s, "/") > 0) Then ret = True : Exit For
        Next
        If Not ret Then Return ret
        ' The second pass runs only after a grouped value was found, and rejects the column if any
        ' long value is ungrouped.
        For s1 = 1 To flexObj.Rows - 1
            s = flexObj.TextMatrix(s1, ColumnNumber)
            If InStr(1, s, ".") > 1 Then s = Left(s, InStr(1, s, ".") - 1)
            If (Len(s) > 3) AndAlso (InStr(1, s, "/") <= 0) Then ret = False : Exit For
        Next
        Return ret
    End Function
    ''' <summary>
    ''' Used by AddSeperator with whole numbers from DBVal. The minus sign occupies one character,
    ''' so a negative number needs five characters before it is grouped.
    ''' </summary>
    Public Shared Function ValueBy(ByVal s1 As Decimal) As String
        Dim c, i As Integer
        Dim tString1 As String
        Dim s As String = s1.ToString
        tString1 = ""
        c = Len(s)
        i = c
        Do While i >= If(s1 < 0, 5, 4)
            tString1 = "/" & Mid(s, i - 3 + 1, 3) & tString1
            i = i - 3
        Loop
        tString1 = Mid(s, 1, i) & tString1
        Return tString1
    End Function

#Region "Report Functions"
    ''' <summary>
    ''' Creates a new frmRun, copies the session's user, employee and position IDs and both
    ''' connection strings onto it, and makes it visible before delegating to it. The wait cursor is
    ''' not set here; it is reset to Default once the call returns.
    ''' </summary>
    Public Shared Function NonformClearShow(ByVal FormTypeID As Integer, ByVal InvokedValueStr As String) As Boolean
        Dim curForm As New Forms.frmRun
        curForm.m_UserID = UserSession.ID
        curForm.m_EmployeeID = UserSession.EmployeeID
        curForm.m_PositionID = UserSession.PositionID
        curForm.OLEConnectionString = UserSession.OLEConnectionString
        curForm.ConnectionString = UserSession.ConnectionString
        curForm.Visible = True
        Dim returnValue As Boolean = curForm.NonformClearShow(FormTypeID, InvokedValueStr)
        curForm.Cursor = Cursors.Default
        Return returnValue
    End Function

    Public Shared Function NonformClearShow(ByVal TableName As String, ByVal InvokedValueStr As String) As Boolean
        ' This one table name is replaced by another before the form is given it.
        If TableName = "tblHRCalendarOffDay" Then TableName = "tblHRMonthlyEmployeeProject"
        Dim curForm As New Forms.frmRun
        curForm.Cursor = Cursors.WaitCursor
        curForm.m_UserID = UserSession.ID
        curForm.m_EmployeeID = UserSession.EmployeeID
        curForm.m_PositionID = UserSession.PositionID
        curForm.OLEConnectionString = UserSession.OLEConnectionString
        curForm.ConnectionString = UserSession.ConnectionString
        curForm.Visible = True
        Dim returnValue As Boolean = curForm.NonformClearShow(TableName, InvokedValueStr)
        curForm.Cursor = Cursors.Default
        Return returnValue
    End Function

    Public Shared Function NonformClearShowHideExtraCommands(ByVal TableName As String, ByVal InvokedValueStr As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Any exception from building or running the form is shown in a message box, and the method
    ''' then returns False instead of throwing.
    ''' </summary>
    Public Shared Function NonformView(ByVal FormTypeID As Integer, ByVal IDWhereClause As String, ByVal InvokedValueStr As String) As Boolean
        Try
            Dim curForm As New Forms.frmRun
            curForm.Cursor = Cursors.WaitCursor
            curForm.m_UserID = UserSession.ID
            curForm.m_EmployeeID = UserSession.EmployeeID
            curForm.m_PositionID = UserSession.PositionID
            curForm.OLEConnectionString = UserSession.OLEConnectionString
            curForm.ConnectionString = UserSession.ConnectionString
            curForm.Visible = True
            Dim returnValue As Boolean = curForm.NonformView(FormTypeID, IDWhereClause, InvokedValueStr)
            curForm.Cursor = Cursors.Default
            Return returnValue
        Catch ex As Exception
            FarsiMessageBox("خطا", ex.Message)
            Return False
        End Try
    End Function

    Public Shared Function NonformView(ByVal TableName As String, ByVal IDWhereClause As String, ByVal InvokedValueStr As String) As Boolean
        Try
            Dim curForm As New Forms.frmRun
            curForm.Cursor = Cursors.WaitCursor
            curForm.OLEConnectionString = UserSession.OLEConnectionString
            curForm.ConnectionString = UserSession.ConnectionString
            curForm.Visible = True
            Dim returnValue As Boolean = curForm.NonformView(TableName, IDWhereClause, InvokedValueStr)
            curForm.Cursor = Cursors.Default
            Return returnValue
        Catch ex As Exception
            FarsiMessageBox("خطا", ex.Message)
            Return False
        End Try
    End Function

    ' Function K_1: From Form FormTypeID & FormID Return ReportFileName - (Output: outReportFileName, outSQL, outDoPreview)******
    Public Shared Function getReport(ByVal inFormTypeID As Integer, ByVal inFormID As Integer, <Out()> ByRef outReportFileName As String, <Out()> ByRef outSQL As String, <Out()> ByRef outDoPreview As Boolean, <Out()> ByRef outType As String) As Boolean
        ' A frmReport instance is created only to answer this call. Its four Out values go
        ' straight back to the caller.
        Dim returnResult As Boolean = False
        Dim curForm As New FormExecuter.Forms.frmReport
        returnResult = curForm.getReport(inFormTypeID, inFormID, outReportFileName, outSQL, outDoPreview, outType)
        curForm = Nothing
        Return returnResult
    End Function


    ''' <summary>
    ''' A single list for the whole process, created when the class is first used and shared by
    ''' every caller.
    ''' </summary>
    Public Shared frmSearchArray As New ArrayList
#End Region


End Class
End Namespace
