' Runs stored procedures, splits stored-procedure expressions, manages search windows and prints
' reports for the form run by frmRun. RunStoredProcedureA asks GetStoredProcedureParametersA for
' the procedure's parameter list, binds the caller's values by position and copies output values
' back into the caller's list. Search and the closing handler both read SearchReportID for the
' current FormID, then show, create or close matching frmSearch windows kept in the shared
' Util.frmSearchArray list. A Change from a search window comes back through ShowDblClickedForm
' into edit mode. getValueOfControl and isControlNull dispatch on the first three letters of a
' control's name, and DoPrint uses getValueOfControl on the ID control to feed a report formula.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Imports FormExecuter.Classes
Imports FormExecuter.Classes.Util

Imports AxBriveVia

Namespace Forms
    Partial Public Class frmRun
        Inherits DevComponents.DotNetBar.Office2007Form

        '========================================================================================

        '========================================================================================
        '==========================

        '==========================================================================================
        Function RunStoredProcedureA(ByVal name As String, ByRef parameterValues As ArrayList) As Object
            '-------------------------------------------------------
            'run a stored procedure's name given, 
            'return the RETURN_VALUE of the procedure
            '-----------------------------------------------------
            'user must give the ArrayList of all parameters of the stored procedure
            '-----------------------------------------------------
            Dim cmd As New SqlCommand
            ' SqlConnection.Open throws if the connection is already open, so callers must leave
            ' DataHub.curConnection closed; it is opened only around the execution below and
            ' closed again.
            cmd.Connection = DataHub.curConnection
            cmd.CommandText = name
            cmd.CommandType = CommandType.StoredProcedure
            ' A timeout of 300 seconds lets long-running procedures finish.
            cmd.CommandTimeout = 300

            Dim parameterNames As New ArrayList
            Dim parameterDirections As New ArrayList
            Dim parameterTypes As New ArrayList
            Dim parameterSizes As New ArrayList

            ' Fills the four lists in parallel, one entry per procedure parameter; names are
            ' expected without the leading @, which is added below.
            GetStoredProcedureParametersA(name, parameterNames, parameterDirections, parameterTypes, parameterSizes)

            Dim i As Integer
            ' Binding is positional: parameterValues(i) goes to parameterNames(i), so the caller's
            ' list must hold at least as many values as the procedure has parameters, in the same
            ' order. For example, a procedure with @a and @b takes @a from parameterValues(0) and
            ' @b from parameterValues(1).
            For i = 0 To parameterNames.Count - 1
                cmd.Parameters.Add("@" & parameterNames(i), parameterTypes(i), parameterSizes(i))
                cmd.Parameters(i).Value = parameterValues(i)
                cmd.Parameters(i).Direction = parameterDirections(i)
            Next

            ' Added after all named parameters so that index i of cmd.Parameters still matches
            ' index i of parameterNames in the copy-back loop.
            cmd.Parameters.Add("RETURN_VALUE", SqlDbType.Variant)
            cmd.Parameters("RETURN_VALUE").Direction = ParameterDirection.ReturnValue

            DataHub.curConnection.Open()
            Try
                ' The scalar result is discarded; only the return value and output parameters are
                ' used.
                cmd.ExecuteScalar()
            Catch ex As Exception
                ' A failure is only reported to the user. Execution continues, the connection is
                ' still closed, and whatever values the command's parameters hold are still copied
                ' back and returned.
                FarsiMessageBox("اشکال در اجرای تابع سیستمی " & name, ex.Message.ToString)
            End Try
            DataHub.curConnection.Close()

            'copy back the values of output and input/output parameters
            For i = 0 To parameterNames.Count - 1
                ' Only Output and InputOutput parameters are written back, replacing the caller's
                ' entries in place; input-only entries keep their values.
                If cmd.Parameters("@" & parameterNames(i)).Direction = ParameterDirection.InputOutput OrElse _
                    cmd.Parameters("@" & parameterNames(i)).Direction = ParameterDirection.Output Then
                    parameterValues(i) = cmd.Parameters(i).Value
                End If
            Next

            ' Returns the procedure's RETURN_VALUE, declared as SqlDbType.Variant.
            Return cmd.Parameters("RETURN_VALUE").Value
        End Function

        '-------------------------------------------------------------------------------
        'ejraHay sp
        Private Function RunStoredprocedure _
            (ByVal SP_expression As String) As Boolean
            ' The result is whatever CallSPA returns for the whole expression.
            Return CallSPA(SP_expression)
        End Function

        '=============================================================================================
        Private Function DecodeSP(ByVal inSPQuery As String, ByRef spName As String, ByRef Parameters As String) As Boolean
            ' Splits at the first space, so "spName 1,'x'" gives spName "spName" and Parameters
            ' "1,'x'". An expression with no space is all name with empty Parameters, and a
            ' leading space yields an empty spName because the first space is at position 1. The
            ' function always returns True.
            If InStr(1, inSPQuery, " ") > 0 Then
                spName = Trim(Strings.Left(inSPQuery, InStr(1, inSPQuery, " ") - 1))
                Parameters = Trim(Mid(inSPQuery, InStr(1, inSPQuery, " ")))
            Else
                spName = Trim(inSPQuery)
                Parameters = ""
            End If
            Return True
        End Function


        ''' <summary>
        ''' When the form closes, closes every open search window whose ReportID equals this form
        ''' type's search report.
        ''' </summary>
        Private Sub frmRun_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
            'Close all searchForms
            Dim rpID As Integer = -1

            ' DataHub.rssqlCommon2 is shared, so it is closed first if another caller left it
            ' open; End Using also disposes it.
            Using rs As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon2
                If rs.State = ADORecordSetStates.adStateClosed Then
                Else
                    rs.Close()
                End If
                ' FormID is concatenated into the SQL text. If no row is found, rpID stays -1 and
                ' no window is closed.
                rs.Open("Select SearchReportID from tblBelrovioFormType Where ID = " & FormID)
                If rs.RecordCount > 0 Then
                    rpID = DBVal(rs.Fields("SearchReportID").ToString)
                End If
                rs.Close()
            End Using

            If rpID <> -1 Then
                Dim i As Integer = 0
                ' A While loop is used instead of For because the list shrinks during the scan.
                While i < Util.frmSearchArray.Count
                    If CType(Util.frmSearchArray(i), frmSearch).ReportID = rpID Then
                        Try
                            CType(Util.frmSearchArray(i), frmSearch).Close()
                            Util.frmSearchArray.RemoveAt(i)
                            ' Steps back after RemoveAt so that the element that slid into index i
                            ' is checked next. If Close throws, the entry stays in the list and is
                            ' skipped.
                            i -= 1
                        Catch
                        End Try
                    End If
                    i += 1
                End While
            End If
        End Sub

        ''' <summary>
        ''' Shows the search window for this form type's search report, reusing an open one with the
        ''' same ReportID or creating and registering a new one, and returns True in both cases. It
        ''' returns the default False when the button at cmd_index is disabled or when the form type
        ''' yields no search report row.
        ''' </summary>
        Private Function Search(ByVal cmd_index As Integer) As Boolean
            Dim rpID As Integer = -1
            If CType(bti(cmd_index), DevComponents.DotNetBar.ButtonItem).Enabled = False Then Exit Function

            'read the search report of this form type
            Using rs As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon2
                If rs.State = ADORecordSetStates.adStateClosed Then
                Else
                    rs.Close()
                End If
                rs.Open("Select SearchReportID from tblBelrovioFormType Where ID = " & FormID)
                If rs.RecordCount > 0 Then
                    rpID = DBVal(rs.Fields("SearchReportID").ToString)
                End If
                rs.Close()
            End Using

            If rpID <> -1 Then
                Dim found As Boolean = False
                Dim idx As Integer
                'if a search form for this report is already open, show it
                For i As Integer = 0 To Util.frmSearchArray.Count - 1
                    If CType(Util.frmSearchArray(i), frmSearch).ReportID <> rpID Then Continue For
                    found = True
                    Try
                        CType(Util.frmSearchArray(i), frmSearch).Show()
                    Catch

                    End Try

                    Return True
                Next i

                'otherwise open a new search form
                If found = False Then
                    ' Execution reaches this point only when no window matched. The new form is
                    ' added to the shared list before setup so that idx addresses it, and the
                    ' closing handler of any form with the same report can close it.
                    frmSearchArray.Add(New frmSearch)
                    idx = frmSearchArray.Count - 1

                    ' The window's Change event is routed to ShowDblClickedForm, which moves this
                    ' form into edit mode.
                    AddHandler CType(Util.frmSearchArray(idx), frmSearch).Change, _
                        AddressOf ShowDblClickedForm

                    ' The connection string and report are assigned before Show.
                    CType(Util.frmSearchArray(idx), frmSearch).OLEConnectionString = Me.OLEConnectionString
                    CType(Util.frmSearchArray(idx), frmSearch).ReportID = rpID

                    Try
                        CType(Util.frmSearchArray(idx), frmSearch).Show()
                    Catch
                    End Try

                    Return True
                End If
            End If

        End Function
        Private Sub ShowDblClickedForm(ByVal sender As Object, ByVal sa As SearchArgs)
            ' An eFormTypeID of -1 is ignored; otherwise GotoEditMode receives the where clause
            ' carried by the search arguments.
            If sa.eFormTypeID <> -1 Then
                GotoEditMode(sa.eIDWhereClause)
            End If
        End Sub

        ''' <summary>
        ''' Decides emptiness from the control's three-letter name prefix, ignoring case. Radio,
        ''' check and unknown prefixes are never null. A combo is null when its item data reads
        ''' "-1", a currency control when its text is "0", and an entity picker when its FormTypeID
        ''' is -1.
        ''' </summary>
        Private Function isControlNull(ByVal xCtrl As Control) As Boolean
            Select Case LCase(Strings.Left(xCtrl.Name, 3))
                Case "txt" 'TEXTBOX
                    Return (xCtrl.Text = "")
                Case "txl" 'TEXTBOXL
                    Return (xCtrl.Text = "")
                Case "cmb" 'combo
                    Return (getComboByItemData(xCtrl).ToString = "-1")
                Case "slt" 'selector
                    Return (CType(xCtrl, AxBriveVia.AxBelrovioSelector).IsNull)
                Case "rdo" 'Radio button
                    'Radio is never null
                Case "ppk" 'pickerpanel
                    Dim mPPK As AxBriveVia.AxBelrovioPickerPanel
                    ' Assigned without CType, which relies on Option Strict being off.
                    mPPK = xCtrl
                    Return (mPPK.IsNull)
                Case "dat" 'date
                    Return (CType(xCtrl, AxBriveVia.AxBelrovioDate).IsNull)
                Case "tim" 'time
                    Return (CType(xCtrl, AxBriveVia.AxBelrovioTime).IsNull)
                Case "dur" 'Duration
                    Return (CType(xCtrl, AxBriveVia.AxBelrovioDuration).IsNull)
                Case "cur" 'currency
                    Return (CType(xCtrl, AxBriveVia.AxBelrovioCurrency).Text.ToString = "0")

                Case "chk" 'check
                    Return False

                Case "ntp" 'entity picker

                    Return (CType(xCtrl, AxBriveVia.AxBelrovioEntityPicker).FormTypeID = -1)

            End Select
            Return False
        End Function


        ''' <summary>
        ''' Turns a control's value into text: NumericValue unquoted, StringValue wrapped in single
        ''' quotes, and for date controls a Farsi pair as well. It returns True only when the prefix
        ''' is recognised and the control's Tag has a non-empty ColumnName.
        ''' </summary>
        Private Function getValueOfControl(ByVal xCtrl As Control, _
            ByRef NumericValue As String, _
            ByRef StringValue As String, _
            ByRef FarsiNumericValue As String, _
            ByRef FarsiStringValue As String) As Boolean

            ' An empty NumericValue stands for NULL, and "''" is an empty quoted string. The Farsi
            ' values keep these defaults for every prefix except "dat".
            Dim hasValue As Boolean = False
            NumericValue = "" 'default be NULL
            StringValue = "''"
            FarsiNumericValue = "" 'default be NULL
            FarsiStringValue = "''" 'default be empty

            Select Case LCase(Strings.Left(xCtrl.Name, 3))
                '========================
                Case "txt" 'TEXTBOX
                    ' Non-float text boxes go through DBVal, while float ones keep the raw text.
                    ' The string form is trimmed and passed through SetAlphabet before quoting.
                    If Util.Property(xCtrl.Tag, "Type") <> "float" Then
                        NumericValue = CStr(DBVal(xCtrl.Text))
                    Else
                        NumericValue = xCtrl.Text
                    End If
                    StringValue = "'" & SetAlphabet(Trim(xCtrl.Text)) & "'"
                    hasValue = True

                Case "txl" 'TEXTBOXL
                    NumericValue = CStr(DBVal(xCtrl.Text))
                    StringValue = "'" & SetAlphabet(Trim(xCtrl.Text)) & "'"
                    hasValue = True

                Case "cmb" 'combo
                    Dim nItem As Util.ComboBoxItem = CType(xCtrl, ComboBox).SelectedItem
                    NumericValue = CStr(nItem.Value)
                    ' Embedded single quotes are doubled, so a caption it's becomes 'it''s'.
                    StringValue = "'" & Replace(Trim(nItem.Caption), "'", "''") & "'"
                    hasValue = True

                Case "slt" 'Selector
                    If CType(xCtrl, AxBriveVia.AxBelrovioSelector).IsNull = False Then
                        NumericValue = CStr(CType(xCtrl, AxBriveVia.AxBelrovioSelector).ID)
                        StringValue = "'" & Replace(CType(xCtrl, AxBriveVia.AxBelrovioSelector).Description, "'", "''") & "'"
                    Else
                        ' An empty selector still counts as having a value, with NumericValue "-1"
                        ' rather than NULL; the picker panel, time and duration controls do the
                        ' same.
                        NumericValue = "-1"
                        StringValue = "''"
                    End If
                    hasValue = True
                ' A radio button leaves both values at their defaults but still reports a value.
                Case "rdo" 'Radio button
                    '--------------
                    'Radio is never null
                    hasValue = True
                Case "ppk"

                    Dim mPPK As AxBriveVia.AxBelrovioPickerPanel
                    mPPK = xCtrl

                    If mPPK.IsNull = False Then
                        NumericValue = CStr(mPPK.ID)
                        StringValue = "'" & Replace(CType(xCtrl, AxBriveVia.AxBelrovioPickerPanel).Description, "'", "''") & "'"
                    Else
                        NumericValue = "-1"
                        StringValue = "''"
                    End If

                    hasValue = True

                Case "dat" 'Date
                    If CType(xCtrl, AxBriveVia.AxBelrovioDate).IsNull Then
                        NumericValue = ""
                        StringValue = "''"
                        FarsiNumericValue = ""
                        FarsiStringValue = "''"
                    Else
                        ' Both English forms take the first 10 characters of ToShortDateString, so
                        ' the format follows the current culture.
                        NumericValue = Strings.Left(CType(xCtrl, AxBriveVia.AxBelrovioDate).EnglishDate.ToShortDateString, 10)
                        StringValue = "'" & Strings.Left(CType(xCtrl, AxBriveVia.AxBelrovioDate).EnglishDate.ToShortDateString, 10) & "'"
                        'shamsi date 1389/11/12
                        FarsiNumericValue = Strings.Left(CType(xCtrl, AxBriveVia.AxBelrovioDate).FarsiDate, 10)
                        FarsiStringValue = "'" & Strings.Left(CType(xCtrl, AxBriveVia.AxBelrovioDate).FarsiDate, 10) & "'"
                    End If
                    hasValue = True

                Case "tim"
                    If CType(xCtrl, AxBriveVia.AxBelrovioTime).IsNull = False Then
                        NumericValue = CStr(CType(xCtrl, AxBriveVia.AxBelrovioTime).GetTimeValue)
                        StringValue = "'" & CType(xCtrl, AxBriveVia.AxBelrovioTime).GetTimeValue & "'"
                    Else
                        NumericValue = "-1"
                        StringValue = "''"
                    End If
                    hasValue = True
                Case "dur" 'Duration
                    If CType(xCtrl, AxBriveVia.AxBelrovioDuration).IsNull = False Then
                        NumericValue = CStr(CType(xCtrl, AxBriveVia.AxBelrovioDuration).GetDurationValue)
                        StringValue = "'" & CType(xCtrl, AxBriveVia.AxBelrovioDuration).GetDurationValue & "'"
                    Else
                        NumericValue = "-1"
                        StringValue = "''"
                    End If

                    hasValue = True
                Case "cur" 'Currency
                    ' The numeric form is the control's Value read into a Long, while the quoted
                    ' string is its displayed Text.
                    Dim in_num As Long = CType(xCtrl, AxBriveVia.AxBelrovioCurrency).Value
                    NumericValue = in_num.ToString
                    StringValue = "'" & CType(xCtrl, AxBriveVia.AxBelrovioCurrency).Text & "'"
                    hasValue = True

                Case "chk" 'check
                    ' Checked gives "1" with the quoted yes text; unchecked gives "0" with the
                    ' quoted no text.
                    NumericValue = IIf(CType(xCtrl, DevComponents.DotNetBar.Controls.CheckBoxX).Checked, "1", "0")
                    StringValue = "'" & IIf(CType(xCtrl, DevComponents.DotNetBar.Controls.CheckBoxX).Checked, "بلي", "خير") & "'"
                    hasValue = True
                Case "ntp" 'entity picker

                    NumericValue = CStr(CType(xCtrl, AxBriveVia.AxBelrovioEntityPicker).FormTypeID)

                    ' The entity picker's StringValue is its FormTypeID in quotes, or "''" when
                    ' FormTypeID is -1.
                    If CType(xCtrl, AxBriveVia.AxBelrovioEntityPicker).FormTypeID = -1 Then
                        StringValue = "''"
                    Else
                        StringValue = "'" & CType(xCtrl, AxBriveVia.AxBelrovioEntityPicker).FormTypeID & "'"
                    End If

                    hasValue = True
                Case Else
                    ' Unknown prefixes return False.
                    hasValue = False
                    NumericValue = ""
                    NumericValue = "''"
            End Select

            If hasValue Then
                ' A recognised control whose Tag has no ColumnName reports no value, although its
                ' outputs are filled. For example, such a check box still sets "1" or "0" but
                ' returns False.
                hasValue = (Util.Property(xCtrl.Tag.ToString, "ColumnName") <> "")
            End If

            Return hasValue

        End Function
        ''' <summary>
        ''' Prints this form's report. It asks frmReport.getReport for the report file, title, type
        ''' and print flag, and for an "rpt" report passes the current record's ID to crp as formula
        ''' fmlID. It returns False if getReport fails or an exception occurs (after showing a
        ''' message); otherwise it returns True, including when the type is not "rpt" and nothing is
        ''' printed.
        ''' </summary>
        Private Function DoPrint(ByVal cmd_index As Integer) As Boolean
            Dim ReportFileName, ReportTitle As String

            Dim id, field_id As String
            Dim res As Boolean
            Dim c As Object
            c = System.Type.Missing

            id = ""
            field_id = ""

            Dim ExtendedTry As Boolean

            Try
                Err.Clear()

                Dim fr As New frmReport
                Dim rptType As String
                Dim Printflag As Boolean
                ' On failure the method returns before the wait cursor is set.
                If fr.getReport(2307, FormID, ReportFileName, ReportTitle, Printflag, rptType) = False Then Return False

                Me.Cursor = Cursors.WaitCursor

                Using DataHub.rssqlCommand3
                    ExtendedTry = False
                End Using

                If rptType = "rpt" Then
                    crp.Reset()
                    crp.ReportFileName = ReportFileName
                    crp.Connect = OLEConnectionString

                    Dim ictrl As Control
                    'find the control of the ID field
                    '-------------
                    Dim ctrl_tmp As Control
                    ctrl_tmp = Nothing

                    ' Scans only the form's direct child controls. The last one whose Tag Name is
                    ' ID (in any case) and whose name does not start with lbl is the one used.
                    Dim enumx As System.Collections.IEnumerator = Me.Controls.GetEnumerator
                    While enumx.MoveNext
                        ictrl = CType(enumx.Current, Control)
                        If UCase(Util.Property(ictrl.Tag, "Name")) = "ID" AndAlso Strings.Left(ictrl.Name, 3) <> "lbl" Then
                            ctrl_tmp = ictrl
                        End If
                    End While

                    ' If no ID control is found, no formula is set.
                    If Not ctrl_tmp Is Nothing Then
                        '1 - Formulas Edits
                        Dim s As String, st As String
                        Dim aId As String
                        Dim s1 As String, s2 As String

                        getValueOfControl(ctrl_tmp, s, st, s1, s2)
                        ' Val turns the numeric text into a number, so "125" gives fmlID=125 and
                        ' an empty (NULL) value gives fmlID=0.
                        aId = Val(s).ToString
                        crp.Formulas(1) = "fmlID=" & aId
                    End If

                    'Running The Report
                    '--------------------------------------
                    If Printflag Then
                        crp.Action = 1
                    Else
                        crp.PrintReport()
                    End If
                End If

                Me.Cursor = Cursors.Default

                Return True

            Catch ex As Exception

                ' The cursor is restored on the error path as well before the message is shown.
                Me.Cursor = Cursors.Default

                FarsiMessageBox("اشکال در چاپ", ex.Message)
                Return False
            End Try

        End Function

    End Class
End Namespace
