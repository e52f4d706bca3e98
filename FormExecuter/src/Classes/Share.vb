' Shared helpers for a form-running Windows Forms program. They read and write property strings of
' the form "name=value&name=value", select combo box items by their numeric value, check and parse
' numbers, convert hex, and convert between Persian and Gregorian dates. They also do token-aware
' text replacement, set control properties and call methods by reflection, and open the run form
' with the current session's values. Inside this class, calls to Left, Right, Mid, InStr, Len,
' Trim and IIf resolve to the shared versions defined here, which are 1-based where the VB runtime
' ones are. MyReplace depends on MyInStr, which depends on IsTokenEdge and then IsSeparator. The
' class keeps no mutable state of its own and reads the current user's data from UserSession.
Imports com.Utility


Namespace Classes
    Public Class Share

        Public Const ENABLED_CAPTION As String = "فعال"
        Public Const DISABLED_CAPTION As String = "غيرفعال"

        Public Const NUM_SIGN As String = "#"
        Public Const DOLAR_SIGN As String = "$"
        Public Const AND_SIGN As String = "&"
        Public Const COLON_SIGN As String = ":"
        Public Const ParamChar As String = "@"

        ''' <summary>
        ''' Each of these five tokens is NUM_SIGN followed by a negative number.
        ''' </summary>
        Public Const CURRENT_USER As String = "#-1"
        Public Const CURRENT_EMPLOYEE As String = "#-2"
        Public Const CURRENT_POSITION As String = "#-3"
        Public Const CURRENT_DATE As String = "#-4"
        Public Const CURRENT_TIME As String = "#-5"

        Public Const DELIMETER_SPACE_WIDTH As Integer = 50 'Pixel
        Public Const DELIMETER_SPACE_HEIGHT As Integer = 50 'Pixel

        Public Const CAPTION_FRACTION As Single = 0.3

        ''' <summary>
        ''' User name and password come from the appSettings keys "DatabaseUser" and
        ''' "DatabasePassword". A missing key concatenates as an empty string, and every value is
        ''' inserted as-is, so a semicolon inside any value would start a new key in the connection
        ''' string.
        ''' </summary>
        Public Shared Function GetConnectionString( _
                ByVal serverName As String, _
                ByVal databaseName As String) As String
            Return "DATA SOURCE=" & serverName & _
                ";UID=" & System.Configuration.ConfigurationManager.AppSettings("DatabaseUser") & _
                ";PWD=" & System.Configuration.ConfigurationManager.AppSettings("DatabasePassword") & _
                ";initial catalog=" & databaseName
        End Function

        ''' <summary>
        ''' Returns the Value of the selected ComboBoxItem, widened to Long. It returns -1 when
        ''' nothing is selected, or when any exception is caught, such as a Nothing combo or a
        ''' selected item that is not a ComboBoxItem. A real item whose Value is -1 therefore looks
        ''' the same as no selection.
        ''' </summary>
        Public Shared Function getComboByItemData(ByVal aCombo As ComboBox) As Long
            Try
                If aCombo.SelectedIndex >= 0 Then
                    Dim t_cbi As ComboBoxItem = _
                        aCombo.Items(aCombo.SelectedIndex)

                    Return t_cbi.Value
                End If
            Catch
                Return -1
            End Try
            Return -1
        End Function

        ''' <summary>
        ''' A Nothing item or text that is not a whole number throws here. SetComboByItemData
        ''' catches that exception.
        ''' </summary>
        Private Shared Function ItemDataOf(ByVal item As Object) As Long
            If TypeOf item Is ComboBoxItem Then Return CType(item, ComboBoxItem).Value
            Return Long.Parse(item.ToString)
        End Function

        ''' <summary>
        ''' A ComboBoxItem is compared by its Value; any other item's ToString is parsed as Long.
        ''' The first equal item is selected. An item that does not parse ends the search, clears
        ''' the selection and returns False.
        ''' </summary>
        Public Shared Function SetComboByItemData( _
                    ByRef aCombo As ComboBox, _
                    ByVal sItemData As Long) As Boolean
            Try
                Dim i As Integer

                For i = 0 To aCombo.Items.Count - 1
                    If ItemDataOf(aCombo.Items(i)) <> sItemData Then
                        'Do nothing
                    Else
                        aCombo.SelectedIndex = i
                        Return True
                    End If
                Next i

                aCombo.SelectedIndex = -1
                Return False
            Catch
                aCombo.SelectedIndex = -1
                Return False
            End Try
        End Function

        ''' <summary>
        ''' A zero divisor makes Long Mod throw DivideByZeroException. Signs do not matter: (-6, 3)
        ''' gives 0 and returns True.
        ''' </summary>
        Public Shared Function IsDividable(ByVal a As Long, ByVal b As Long) As Boolean
            Return ((a Mod b) = 0)
        End Function

        Public Shared Function IsNumericDBType(ByVal DBType As String) As Boolean
            Dim bResult As Boolean = False

            ' The match is case-insensitive because the type is lowercased; a Nothing DBType
            ' throws. The empty string counts as numeric. Any name outside the first group,
            ' including unknown ones, returns False; the date and text groups only state that
            ' outcome explicitly.
            Select Case DBType.ToLower
                Case "int", "bigint", "decimal", "bit", "tinyint", "money", "float", "numeric", "smallint", "", _
                    "bit"
                    bResult = True
                Case "date", "datetime", "smalldatetime"
                    bResult = False
                Case "varchar", "char", "string", "text", "nvarchar", "nchar", "ntext"
                    bResult = False
                Case Else
                    bResult = False
            End Select

            Return bResult
        End Function
        ''' <summary>
        ''' Writes PropertyName=PropertyValue into a "&amp;"-joined list and always returns True.
        ''' Name matching is case-sensitive. For "a=1&amp;b=2&amp;c=3" with b set to 9, "&amp;b=" is
        ''' found at index 3, so intL0 is 4. The next "&amp;" is at index 7, so intL1 is 8, and "="
        ''' is at index 5, so intL0 becomes 6. The result is "a=1&amp;b=" + "9" + "&amp;c=3". A
        ''' value containing "&amp;" would be split on the next read.
        ''' </summary>
        Public Shared Function SetProperty( _
                    ByRef PropertyString As String, _
                    ByVal PropertyName As String, ByVal PropertyValue As String) As Boolean
            Dim intL0 As Integer
            Dim intL1 As Integer

            intL0 = PropertyString.IndexOf("&" & PropertyName & "=") + 1

            If intL0 <= 0 Then
                ' The name is accepted without a leading "&" only at the very start; a later hit
                ' such as "xb=" inside "xb=1" is rejected by resetting intL0 to -1.
                intL0 = PropertyString.IndexOf(PropertyName & "=") + 1
                If intL0 > 1 Then intL0 = -1
            End If

            If intL0 > 0 Then

                ' intL0 is 1-based, so searching from it as a 0-based index starts just after the
                ' matched "&". This finds the end of the value, or Length+1 when the pair is last.
                intL1 = PropertyString.IndexOf("&", intL0) + 1
                If intL1 <= 0 Then intL1 = PropertyString.Length + 1

                ' intL0 now equals the 0-based index just after "=", so Substring(0, intL0) keeps
                ' everything up to and including the "=".
                intL0 = PropertyString.IndexOf("=", intL0 - 1) + 1
                PropertyString = PropertyString.Substring(0, intL0) & _
                                 PropertyValue & PropertyString.Substring(intL1 - 1)
                Return True
            Else
                ' A missing name is prepended; an empty string becomes just "name=value" with no
                ' trailing "&".
                PropertyString = PropertyName & "=" & PropertyValue & _
                                 IIf(PropertyString = "", "", "&") & _
                                 PropertyString
                Return True
            End If

        End Function
        ''' <summary>
        ''' Returns False only for Nothing. Otherwise the ToString text is updated, and the caller's
        ''' variable receives a String even if it held another type.
        ''' </summary>
        Public Shared Function SetProperty( _
                    ByRef PropertyString As Object, _
                    ByVal PropertyName As String, ByVal PropertyValue As String) As Boolean
            Dim t_Str As String

            If PropertyString Is Nothing Then Return False

            t_Str = PropertyString.ToString
            SetProperty = SetProperty(t_Str, PropertyName, PropertyValue)
            PropertyString = t_Str
        End Function

        ''' <summary>
        ''' Returns the value text for PropertyName, or "" when the name is absent. The "&amp;name="
        ''' search is case-insensitive, but the start-of-string fallback is case-sensitive. ToLower
        ''' keeps the length, so indexes found in the lowercased copy apply to the original. For
        ''' "a=1&amp;B=2" and "b", intL0 is 4, no later "&amp;" gives intL1 = 8, and "=" at index 5
        ''' gives intL0 = 6. Substring(6, 1) returns "2".
        ''' </summary>
        Public Shared Function [Property](ByVal PropertyString As String, _
                                     ByVal PropertyName As String) As String
            Dim intL0 As Integer
            Dim intL1 As Integer

            intL0 = PropertyString.ToLower.IndexOf("&" & PropertyName.ToLower & "=") + 1

            If intL0 <= 0 Then
                intL0 = PropertyString.IndexOf(PropertyName & "=") + 1
                If intL0 > 1 Then intL0 = -1
            End If

            If intL0 > 0 Then
                intL1 = PropertyString.IndexOf("&", intL0) + 1
                If intL1 <= 0 Then intL1 = PropertyString.Length + 1

                intL0 = PropertyString.IndexOf("=", intL0 - 1) + 1
                Return PropertyString.Substring(intL0, intL1 - intL0 - 1)
            Else
                Return ""
            End If


        End Function
        ''' <summary>
        ''' Nothing yields "" instead of throwing.
        ''' </summary>
        Public Shared Function [Property](ByVal PropertyString As Object, _
                                     ByVal PropertyName As String) As String
            If PropertyString Is Nothing Then Return ""

            Return [Property](PropertyString.ToString, PropertyName)
        End Function

        ''' <summary>
        ''' Accepts an optional leading "-", then only digits and dots, in any count. "", "-" and
        ''' "1.2.3" all return True.
        ''' </summary>
        Public Shared Function IsNumeric(ByVal str As String) As Boolean
            Dim idx As Integer

            If str <> "" Then
                If str(0) = "-" Then str = str.Substring(1)
            End If

            For idx = 0 To str.Length - 1
                If str(idx) = "." OrElse (str(idx) >= "0" AndAlso str(idx) <= "9") Then
                Else
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' Blank text gives -1, and exactly "True" gives 1. A leading "-" becomes the sign, and
        ''' commas are removed. "1,234" gives 1234 and "-5" gives -5. "False" and other non-numeric
        ''' text give 0.
        ''' </summary>
        Public Shared Function DBVal(ByVal Str As String) As Integer
            Dim sign As Integer
            If Str.Trim = "" Then
                Return -1
            ElseIf Str = "True" Then
                Return 1

            End If

            sign = 1
            If Str.Substring(0, 1) = "-" Then
                sign = -1
                Str = Str.Substring(1)
            End If

            Str = Str.Replace(",", "")
            If IsNumeric(Str) Then
                Try
                    ' Parsing text that IsNumeric accepted can still throw, and the catch turns
                    ' that into 0. Examples are "-" (left empty), "1.5" (a fraction cannot become
                    ' Int32) and values beyond the Int32 range. "1.0" parses to 1.
                    Return sign * Int32.Parse(Str, System.Globalization.NumberStyles.Float)
                Catch
                    Return 0
                End Try
            Else
                Return 0
            End If
        End Function
        ''' <summary>
        ''' Hex digits are accumulated left to right, case-insensitively, so "1F" gives 1*16+15 = 31
        ''' and "" gives 0. Char.GetNumericValue returns -1 for letters, which sends them to the
        ''' letter branch. No check stops letters beyond F, so "G" gives 16. A result too large for
        ''' Long throws OverflowException.
        ''' </summary>
        Public Shared Function ToDecimal(ByVal HexString As String) As Long
            Dim i As Integer
            Dim s As String
            Dim iValue As Long

            ToDecimal = 0
            For i = 1 To HexString.Length
                s = HexString.Substring(i - 1, 1)
                If Char.GetNumericValue("0", 0) <= Char.GetNumericValue(s, 0) AndAlso _
                  Char.GetNumericValue(s, 0) <= Char.GetNumericValue("9", 0) Then
                    iValue = Long.Parse(s)
                Else
                    iValue = CLng(AscW(Char.ToUpper(s(0))) - AscW("A"c) + 10)
                End If
                ToDecimal = ToDecimal * 16 + iValue
            Next
        End Function

        ''' <summary>
        ''' Compares against TypeCode names such as "Int32", case-sensitively. Byte, SByte and
        ''' Boolean are not in the list and return False.
        ''' </summary>
        Public Shared Function IsNumericVBDBType(ByVal curType As String) As Boolean
            Return ((curType = TypeCode.Int16.ToString()) OrElse _
                   (curType = TypeCode.Int32.ToString()) OrElse _
                   (curType = TypeCode.Int64.ToString()) OrElse _
                   (curType = TypeCode.Decimal.ToString()) OrElse _
                   (curType = TypeCode.Double.ToString()) OrElse _
                   (curType = TypeCode.Single.ToString()) OrElse _
                   (curType = TypeCode.UInt16.ToString()) OrElse _
                   (curType = TypeCode.UInt32.ToString()) OrElse _
                   (curType = TypeCode.UInt64.ToString()))
        End Function
        ''' <summary>
        ''' Formats the Persian date as year/MM/dd, with month and day padded to two digits; year
        ''' 1400, month 1, day 5 gives "1400/01/05". ParsToChris and ParsToChrisDate read exactly
        ''' this layout.
        ''' </summary>
        Public Shared Function ChrisToPars(ByVal chrisDate As Date) As String
            Dim PC As New System.Globalization.PersianCalendar

            Return PC.GetYear(chrisDate) & "/" _
                  & PC.GetMonth(chrisDate).ToString("0#") & "/" _
                  & PC.GetDayOfMonth(chrisDate).ToString("0#")
        End Function
        ''' <summary>
        ''' Reads fixed positions 0-3, 5-6 and 8-9, so the input must be zero-padded: "1400/1/5"
        ''' throws because "1/" is not a number. Empty input returns "". The Gregorian result uses
        ''' the same yyyy/MM/dd layout.
        ''' </summary>
        Public Shared Function ParsToChris(ByVal parsDate As String) As String
            If parsDate = "" Then Return ""

            Dim iYear As Integer = Int32.Parse(parsDate.Substring(0, 4))
            Dim iMon As Integer = Int32.Parse(parsDate.Substring(5, 2))
            Dim iDay As Integer = Int32.Parse(parsDate.Substring(8, 2))
            Dim PC As New System.Globalization.PersianCalendar
            Dim myDate As Date = PC.ToDateTime(iYear, iMon, iDay, 0, 0, 0, 0)

            Return myDate.Year & "/" _
                  & myDate.Month.ToString("0#") & "/" _
                  & myDate.Day.ToString("0#")
        End Function
        ''' <summary>
        ''' Same parsing as ParsToChris, but it returns the Date at midnight and has no empty check,
        ''' so "" throws. An impossible Persian date makes PersianCalendar.ToDateTime throw.
        ''' </summary>
        Public Shared Function ParsToChrisDate(ByVal parsDate As String) As Date
            Dim iYear As Integer = Int32.Parse(parsDate.Substring(0, 4))
            Dim iMon As Integer = Int32.Parse(parsDate.Substring(5, 2))
            Dim iDay As Integer = Int32.Parse(parsDate.Substring(8, 2))
            Dim PC As New System.Globalization.PersianCalendar

            Return PC.ToDateTime(iYear, iMon, iDay, 0, 0, 0, 0)
        End Function
        ''' <summary>
        ''' Reverses the order of "/"-separated parts, so "1400/01/05" becomes "05/01/1400". Text
        ''' longer than 20 characters, or with no slash, comes back unchanged. An empty first part
        ''' is dropped: "/a" gives "a", while "a//b" gives "b//a".
        ''' </summary>
        Public Shared Function ReverseSlashText(ByVal inCode As String) As String
            Dim idx As Integer
            Dim part As String = ""
            Dim result As String = ""

            If inCode.Length > 20 Then
                Return inCode
            End If

            idx = inCode.IndexOf("/")
            While idx >= 0
                part = inCode.Substring(0, idx)
                inCode = inCode.Substring(idx + 1)
                If result <> "" Then
                    result = part & "/" & result
                Else
                    result = part
                End If

                idx = inCode.IndexOf("/")
            End While

            If result <> "" Then
                result = inCode & "/" & result
            Else
                result = inCode
            End If

            Return result
        End Function
        ''' <summary>
        ''' Loc is 1-based. Both -1 and Len(Str) count as boundaries and return True without reading
        ''' a character. Values outside -1..Len return False. Only space, parentheses and the
        ''' operators * / + - % are separators.
        ''' </summary>
        Public Shared Function IsSeparator(ByVal Str As String, ByVal Loc As Integer) As Boolean
            Dim c As String
            If Loc < -1 OrElse Loc > Len(Str) Then
                Return False
            End If

            If Loc = -1 OrElse Loc = Len(Str) Then
                Return True
            End If

            c = Mid(Str, Loc, 1)

            If c = " " OrElse c = "(" OrElse c = ")" _
                OrElse c = "*" OrElse c = "/" OrElse c = "+" OrElse c = "-" OrElse c = _
                "%" Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Replaces FindStr only where it stands as a whole token. MyInStr returns either the match
        ''' position or position+1 for an embedded match. Comparing it with a plain InStr tells the
        ''' two apart, and on an embedded match Start moves past it. For "a+ab", "a" and "x",
        ''' position 1 is bounded and becomes "x+ab". The "a" at 3 is followed by "b", so MyInStr
        ''' gives 4, Start becomes 4, and no further match ends the loop.
        ''' </summary>
        Public Shared Function MyReplace(ByVal Expr As String, ByVal FindStr As String, _
         ByVal RepStr As String, ByVal Start As Integer, ByVal Count As Integer) As String
            Dim s As String = Expr
            Dim i As Integer
            Do
                i = MyInStr(Start, s, FindStr)
                If i > 0 AndAlso i <> InStr(Start, s, FindStr) Then
                    Start = i
                ElseIf i > 0 Then
                    ' After splicing, Start is left unchanged, so the next search begins again
                    ' from the same place in the new text.
                    s = Left(s, i - 1) & RepStr & Mid(s, i + Len(FindStr))
                Else
                    Exit Do
                End If
            Loop
            MyReplace = s
        End Function
        ''' <summary>
        ''' Searches the whole expression from position 1.
        ''' </summary>
        Public Shared Function MyReplace(ByVal Expr As String, ByVal FindStr As String, _
             ByVal RepStr As String) As String
            MyReplace = MyReplace(Expr, FindStr, RepStr, 1, Len(Expr))
        End Function
        Public Shared Function MyInStr(ByVal Start As Integer, ByVal String1 As String, _
                ByVal String2 As String) As Integer
            Dim i As Integer = Start
            ' Zero means not found and is returned as-is.
            MyInStr = InStr(i, String1, String2)
            If MyInStr <= 0 Then                             'not found
                Exit Function
            End If
            'If separators stand on both sides return the index
            If Not IsTokenEdge(String1, MyInStr - 1) OrElse Not IsTokenEdge(String1, MyInStr + Len(String2)) Then
                'Return index of the next char
                Return MyInStr + 1
            End If
            Return MyInStr
        End Function

        ''' <summary>
        ''' Loc is 1-based; positions outside the string count as separators.
        ''' </summary>
        Private Shared Function IsTokenEdge(ByVal Str As String, ByVal Loc As Integer) As Boolean
            If Loc < 1 OrElse Loc > Len(Str) Then Return True
            ' Appending a space makes Len(Str) a real character index inside the padded text.
            ' Otherwise IsSeparator would treat the last character as a boundary without checking
            ' it.
            Return IsSeparator(Str & " ", Loc)
        End Function
        ''' <summary>
        ''' The text is passed before the title. The box always shows an OK button and the error
        ''' icon.
        ''' </summary>
        Public Shared Sub PMsgBox(ByVal title As String, ByVal text As String)
            Routines.ShowMessageBoxFa(text, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        ''' <summary>
        ''' This and the helpers below are called as plain names from inside this class. Unlike the
        ''' VB runtime versions, they throw on a Nothing string.
        ''' </summary>
        Public Shared Function Trim(ByVal InStr As String) As String
            Return InStr.Trim
        End Function

        ''' <summary>
        ''' Blank text gives 0; any other text goes to Int32.Parse, so "1.5" or "12a" throws rather
        ''' than being partly read.
        ''' </summary>
        Public Shared Function Val(ByVal stNum As String) As Integer
            If Trim(stNum) = "" Then
                Return 0
            End If
            Return Int32.Parse(stNum)
        End Function

        Public Shared Function UCase(ByVal InStr As String) As String
            Return InStr.ToUpper
        End Function

        Public Shared Function LCase(ByVal InStr As String) As String
            Return InStr.ToLower
        End Function

        ''' <summary>
        ''' Integer.MinValue has no positive counterpart, so negating it throws OverflowException.
        ''' </summary>
        Public Shared Function Abs(ByVal num As Integer) As Integer
            Return IIf(num >= 0, num, -num)
        End Function

        ''' <summary>
        ''' A length past the end returns the whole string, and a negative length throws.
        ''' </summary>
        Public Shared Function Left(ByVal InStr As String, ByVal len As Integer) As String
            If len <= InStr.Length Then
                Return InStr.Substring(0, len)
            Else
                Return InStr
            End If
        End Function

        ''' <summary>
        ''' Returns the last len characters; Right("abc.dll", 4) takes Substring(3, 4), which is
        ''' ".dll". A len of zero or less, or one longer than the string, returns the whole string,
        ''' not "".
        ''' </summary>
        Public Shared Function Right(ByVal InStr As String, ByVal len As Integer) As String
            If InStr.Length - len >= InStr.Length OrElse _
                        InStr.Length - len < 0 Then
                Return InStr
            End If
            Return InStr.Substring(InStr.Length - len, len)
        End Function

        Public Shared Function Len(ByVal InStr As String) As Integer
            Return InStr.Length
        End Function

        ''' <summary>
        ''' startIndex is 1-based, and a start past the end gives "". When start+len reaches past
        ''' the end, the rest of the string is returned. A start below 1 throws.
        ''' </summary>
        Public Shared Function Mid(ByVal InStr As String, _
                                ByVal startIndex As Integer, ByVal len As Integer) As String
            If startIndex > InStr.Length Then
                Return ""
            End If

            If startIndex + len > InStr.Length Then
                Return InStr.Substring(startIndex - 1)
            End If

            Return InStr.Substring(startIndex - 1, len)
        End Function

        Public Shared Function Mid(ByVal InStr As String, _
                                    ByVal startIndex As Integer) As String
            If startIndex > InStr.Length Then
                Return ""
            End If

            Return InStr.Substring(startIndex - 1)
        End Function

        ''' <summary>
        ''' Returns the 1-based position, with 0 meaning not found, because IndexOf's -1 becomes 0.
        ''' </summary>
        Public Shared Function InStr(ByVal mainStr As String, ByVal findStr As String) As Integer
            Return mainStr.IndexOf(findStr) + 1
        End Function

        ''' <summary>
        ''' The 1-based start is shifted to IndexOf's 0-based index.
        ''' </summary>
        Public Shared Function InStr(ByVal startIndex As Integer, ByVal mainStr As String, ByVal findStr As String) As Integer
            Return mainStr.IndexOf(findStr, startIndex - 1) + 1
        End Function

        ''' <summary>
        ''' Typed overloads return Integer or String directly instead of Object. As with any
        ''' function call, both branches are evaluated before the choice is made.
        ''' </summary>
        Public Shared Function IIf(ByVal Condition As Boolean, ByVal trueNum As Integer,  _
                                    ByVal falseNum As Integer) As Integer
            Dim i As Integer

            If Condition Then
                i = trueNum
            Else
                i = falseNum
            End If

            Return i
        End Function

        Public Shared Function IIf(ByVal Condition As Boolean, ByVal trueString As String, _
                                    ByVal falseString As String) As String
            Dim s As String

            If Condition Then
                s = trueString
            Else
                s = falseString
            End If

            Return s
        End Function

        ''' <summary>
        ''' A trailing ".dll", in any case, is removed and the rest is used as a COM ProgID, so
        ''' "Foo.Bar.dll" looks up "Foo.Bar". An unknown ProgID sets obj to Nothing and returns
        ''' False. Errors raised while creating the instance propagate.
        ''' </summary>
        Public Shared Function CreateComObject(<Runtime.InteropServices.Out()> ByRef obj As Object, ByVal comStringName As String) As Boolean
            If LCase(Right(comStringName, 4)) = ".dll" Then
                comStringName = Left(comStringName, Len(comStringName) - 4)
            End If
            Dim dllType As System.Type = Type.GetTypeFromProgID(comStringName)
            If dllType Is Nothing Then
                obj = Nothing
                Return False
            End If
            obj = Activator.CreateInstance(dllType)
            Return True
        End Function

        ''' <summary>
        ''' Looks up a public property by exact, case-sensitive name and returns False when there is
        ''' none. A wrong value type or a read-only property makes SetValue throw to the caller.
        ''' </summary>
        Public Shared Function SetControlProperty(ByVal xCtrl As System.Object, ByVal propertyName As String, ByVal propertyValue As System.Object) As Boolean
            Dim xType As System.Type = xCtrl.GetType()

            Dim xProperty As Reflection.PropertyInfo = xType.GetProperty(propertyName)
            Dim tproperties As System.Reflection.MemberInfo() = xType.GetMembers()
            Dim xproperties As System.Reflection.PropertyInfo() = xType.GetProperties()
            Dim xmethods As System.Reflection.MethodInfo() = xType.GetMethods()
            If Not xProperty Is Nothing Then
                xProperty.SetValue(xCtrl, propertyValue, Nothing)
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Looks up a public method by name and invokes it, discarding its return value. A missing
        ''' name leaves xInfo as Nothing and the Invoke call throws. An overloaded name makes
        ''' GetMethod throw.
        ''' </summary>
        Public Shared Sub CallControlMethod(ByVal xCtrl As System.Object, ByVal methodName As String, ByVal methodArgument As Object())

            Dim xType As System.Type = xCtrl.GetType()
            Dim xInfo As System.Reflection.MethodInfo = xType.GetMethod(methodName)
            xInfo.Invoke(xCtrl, methodArgument)
        End Sub

        ''' <summary>
        ''' Pushes the session connection string and IDs, as strings, into properties of the same
        ''' names. A control lacking any of them is skipped silently because SetControlProperty just
        ''' returns False.
        ''' </summary>
        Public Shared Sub SetControlUserProperties(ByVal xCtrl As Object)
            SetControlProperty(xCtrl, "OLEConnectionString", UserSession.OLEConnectionString)
            SetControlProperty(xCtrl, "UserID", UserSession.ID.ToString)
            SetControlProperty(xCtrl, "EmployeeID", UserSession.EmployeeID.ToString)
            SetControlProperty(xCtrl, "PositionID", UserSession.PositionID.ToString)
        End Sub

        ''' <summary>
        ''' Keeps the first Start-1 characters untouched and replaces every occurrence in the rest.
        ''' Replace("aXaX", "X", "Y", 3) gives "aX" &amp; "aY", which is "aXaY". A Start past the
        ''' end returns the text unchanged.
        ''' </summary>
        Public Shared Function Replace(ByVal Expression As String, ByVal Find As String, _
                ByVal ReplaceStr As String, ByVal Start As Integer) As String
            Dim myString As String = Mid(Expression, Start)

            myString = myString.Replace(Find, ReplaceStr)
            Return Left(Expression, Start - 1) & myString
        End Function

        ''' <summary>
        ''' Replaces every occurrence, case-sensitively. An empty Find string makes String.Replace
        ''' throw.
        ''' </summary>
        Public Shared Function Replace(ByVal Expression As String, ByVal Find As String, _
                ByVal ReplaceStr As String) As String
            Dim myString As String = Expression
            Return myString.Replace(Find, ReplaceStr)
        End Function


        ''' <summary>
        ''' Creates a run form, copies the session's user, employee, position and connection strings
        ''' into it, and shows it. The result of the form's own NonformClearShow is then returned.
        ''' Unlike NonformView, any exception reaches the caller.
        ''' </summary>
        Public Shared Function NonformClearShow(ByVal FormTypeID As Integer, _
                                    ByVal InvokedValueStr As String, _
                                    ByVal CheckKey As Boolean) As Boolean
            Dim runForm As New Forms.frmRun
            runForm.Cursor = Cursors.WaitCursor

            runForm.m_UserID = UserSession.ID
            runForm.m_EmployeeID = UserSession.EmployeeID
            runForm.m_PositionID = UserSession.PositionID
            runForm.OLEConnectionString = UserSession.OLEConnectionString
            runForm.ConnectionString = UserSession.ConnectionString
            runForm.HideExtraCommands = False

            runForm.Visible = True
            NonformClearShow = runForm.NonformClearShow(FormTypeID, InvokedValueStr)
            runForm.Cursor = Cursors.Default
        End Function

        ''' <summary>
        ''' Same setup as NonformClearShow, plus IDWhereClause. Any exception is shown with PMsgBox
        ''' and turned into False.
        ''' </summary>
        Public Shared Function NonformView(ByVal FormTypeID As Integer, _
                                    ByVal IDWhereClause As String, _
                                    ByVal InvokedValueStr As String, _
                                    ByVal CheckKey As Boolean) As Boolean
            Try
                Dim runForm As New Forms.frmRun
                runForm.Cursor = Cursors.WaitCursor

                runForm.m_UserID = UserSession.ID
                runForm.m_EmployeeID = UserSession.EmployeeID
                runForm.m_PositionID = UserSession.PositionID
                runForm.OLEConnectionString = UserSession.OLEConnectionString
                runForm.ConnectionString = UserSession.ConnectionString
                runForm.HideExtraCommands = False

                runForm.Visible = True
                NonformView = runForm.NonformView(FormTypeID, IDWhereClause, InvokedValueStr)
                runForm.Cursor = Cursors.Default
            Catch exp As Exception
                PMsgBox("خطا", exp.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Caption/value pair held in combo boxes. Value is an Integer that getComboByItemData
        ''' widens to Long and SetComboByItemData compares as Long. The class does not override
        ''' ToString.
        ''' </summary>
        Public Class ComboBoxItem
            Private _Caption As String = "No Caption Set"
            Private _Value As Integer = 0

            Public Property Caption() As String
                Get
                    Return _Caption
                End Get
                Set(ByVal value As String)
                    _Caption = value
                End Set
            End Property

            Public Property Value() As Integer
                Get
                    Return _Value
                End Get
                Set(ByVal value As Integer)
                    _Value = value
                End Set
            End Property
        End Class

    End Class
End Namespace
