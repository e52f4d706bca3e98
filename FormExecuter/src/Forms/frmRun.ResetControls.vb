' Resets the run form's data-entry controls to their default or invoked values and refreshes the
' embedded report and selector controls. ClearControls walks the form's controls. For each one it
' takes a starting value from CurInvokedValueStr when that string has an entry for the control's
' ControlID, and from the control's DefaultExpression otherwise, then writes the value in the way
' the three-letter name prefix selects. It then puts account values and filters on selectors and
' views the non-browser reports. BrowserRefresh covers the reports, picker panels and selectors
' whose Tag has IsBrowser 1. AssignDefaultExpression repeats a lighter form of the value-filling
' pass, and all three share the form state Code, CurInvokedValueStr, Account and FormDesc.
Imports FormExecuter.Classes
Imports FormExecuter.Classes.Util
Imports AxBriveVia
Imports FormExecuter.Classes.DataBase
Namespace Forms
    Partial Public Class frmRun
        Inherits DevComponents.DotNetBar.Office2007Form

#Region " Stuff "

#End Region
        ''' <summary>
        ''' Gives every indexed control its starting value for the given form mode, then applies
        ''' account values and filters to selectors and views the reports that are not browsers. A
        ''' control with an invoked value is also disabled, so a value supplied by the caller cannot
        ''' be edited.
        ''' </summary>
        Private Sub ClearControls(ByVal CurformMode As FormExecuter.Classes.Util.FormStatus)
            Dim i As Integer = 0, j As Integer = 0, l As String = "", lCID As String = ""
            Dim c As Control
            picture.Image = Nothing
            btiMedia.ForeColor = Color.FromArgb(33, 93, 198)
            For Each c In Me.Controls
                ' Err is cleared first so that an error number left over from earlier work does
                ' not make this control look like a failed index lookup.
                Err.Clear()
                i = getIndexFromName(c.Name)
                If Err.Number <> 0 OrElse i < 0 Then GoTo NextCtrl
                j = DBVal([Property](c.Tag, "ControlID"))
                lCID = j.ToString
                ' A result of -1 from DBVal means the invoked string has no usable "$<ControlID>"
                ' entry, so the control's DefaultExpression is used. Otherwise the invoked value
                ' wins and the control is locked.
                If DBVal([Property](CurInvokedValueStr, "$" & lCID)) = -1 Then
                    l = DefaultValue([Property](c.Tag, "DefaultExpression"), [Property](c.Tag, "Type"))
                Else
                    l = DefaultValue([Property](CurInvokedValueStr, "$" & lCID), [Property](c.Tag, "Type"))
                    c.Enabled = False
                End If
                ' Controls whose DefaultExpression is "#-8" keep their current contents, but they
                ' can already have been disabled above, and they still reach the selector handling
                ' at NextCtrl.
                If [Property](c.Tag, "DefaultExpression") = "#-8" Then GoTo NextCtrl
                ' The first three letters of the name decide the control type and the cast. A
                ' prefix that matches no case leaves the control unchanged, and "rdo" is matched
                ' on purpose and left untouched.
                Select Case LCase(Strings.Left(c.Name, 3))
                    Case "txt"
                        CType(c, TextBox).Text = ""
                        If l <> "" Then CType(c, TextBox).Text = l
                    Case "txl"
                        CType(c, TextBox).Text = ""
                        If l <> "" Then CType(c, TextBox).Text = l
                    Case "cmb"
                        Dim cmbBox As ComboBox = CType(c, ComboBox)
                        cmbBox.SelectedIndex = -1
                        ' For numeric column types the value picks the combo item by its item
                        ' data, and -1 leaves the combo with no selection. For other types the
                        ' value is written as text.
                        If IsNumericDBType([Property](c.Tag, "Type")) Then
                            If DBVal(l) <> -1 Then SetComboByItemData(cmbBox, DBVal(l))
                        Else
                            If l <> "" Then c.Text = l
                        End If
                    Case "slt"
                        Dim sltBox As AxBelrovioSelector = CType(c, AxBelrovioSelector)
                        sltBox.SetNull()
                        If DBVal(l) <> -1 Then sltBox.ID = DBVal(l)
                    Case "rdo"
                    Case "ppk"
                        Dim ppkBox As AxBelrovioPickerPanel = CType(c, AxBelrovioPickerPanel)
                        ppkBox.SetNull()
                        ppkBox.Caption = FormDesc
                        ' Appending "" makes DBVal get a string even when l is Nothing.
                        If DBVal(l & "") <> -1 Then ppkBox.ID = DBVal(l & "")
                    Case "dat"
                        Dim datBox As AxBelrovioDate = CType(c, AxBelrovioDate)
                        datBox.SetNull()

                        ' DateTime.Parse uses the current culture and throws a FormatException on
                        ' text it cannot read, so a bad default stops the whole reset.
                        If l <> "" Then datBox.EnglishDate = DateTime.Parse(l)
                    Case "tim"
                        Dim timBox As AxBelrovioTime = CType(c, AxBelrovioTime)
                        timBox.SetNull()
                        ' When any value is present, the time is set to the current clock hour and
                        ' minute, not to the contents of l.
                        If l <> "" Then
                            timBox.Hour = DateTime.Now.Hour
                            timBox.Minute = DateTime.Now.Minute
                        End If
                    Case "dur"
                        Dim durBox As AxBelrovioDuration = CType(c, AxBelrovioDuration)
                        durBox.SetNull()
                    Case "cur"
                        Dim curBox As AxBelrovioCurrency = CType(c, AxBelrovioCurrency)
                        curBox.Text = ""
                        ' Both Text and Value are reset, so a control that gets no default shows
                        ' empty with a numeric value of 0.
                        curBox.Value = 0
                        If l <> "" Then curBox.Text = l
                    Case "chk"
                        Dim chkBox As DevComponents.DotNetBar.Controls.CheckBoxX = CType(c, DevComponents.DotNetBar.Controls.CheckBoxX)
                        chkBox.Checked = False
                        ' CBool takes "True", "False" or numeric text (0 is False, any other
                        ' number is True). Any other text throws an InvalidCastException.
                        If l <> "" Then chkBox.Checked = CBool(l)
                    Case "ntp"
                        Dim ntpBox As AxBriveVia.AxBelrovioEntityPicker = CType(c, AxBelrovioEntityPicker)
                        ntpBox.SetNull()
                End Select
NextCtrl:
                ' This runs for every control that reaches NextCtrl, including controls skipped
                ' above for a failed index or "#-8", so account values still reach those
                ' selectors.
                If LCase(Strings.Left(c.Name, 3)) = "slt" Then
                    Dim sltBox As AxBriveVia.AxBelrovioSelector = CType(c, AxBelrovioSelector)

                    ' The account values are applied unless the form is outside Add mode with an
                    ' account ID but no location and no time, both -1. Each of the three
                    ' assignments also needs its own value to differ from -1, and the column names
                    ' are compared without regard to case.
                    If Not (CurformMode <> FormExecuter.Classes.Util.FormStatus.Add AndAlso Account.ID <> -1 AndAlso Account.LocationID = -1 AndAlso Account.TimeID = -1) Then
                        If LCase([Property](sltBox.Tag.ToString, "ColumnName")) = LCase("ParentID") AndAlso Account.ID <> -1 Then sltBox.ID = Account.ID
                        If LCase([Property](sltBox.Tag.ToString, "ColumnName")) = LCase("AccountLocationID") AndAlso Account.LocationID <> -1 Then sltBox.ID = Account.LocationID
                        If LCase([Property](sltBox.Tag.ToString, "ColumnName")) = LCase("AccountTimeID") AndAlso Account.TimeID <> -1 Then sltBox.ID = Account.TimeID
                    End If
                    ' InStr returns 0 when "_global" is absent. So only selectors whose ViewMajor
                    ' lacks that text get the location and period filter, and "_global" selectors
                    ' keep their clauses.
                    If InStr(sltBox.ViewMajor.ToLower, "_global") <= 0 Then
                        ' The location clause depends on LocationID > 0 and the period clause on
                        ' TimeID > 0; otherwise each is empty. With LocationID 5 and TimeID 7 the
                        ' result is " IsNull(AccountLocationID,5)=5 and  IsNull(AccountTimeID,7)=7", so rows
                        ' with a null location or period also pass.
                        sltBox.WhereClauseOfList = IIf(Account.LocationID > 0, " IsNull(AccountLocationID," & Account.LocationID.ToString & ")=" & Account.LocationID.ToString, "")
                        sltBox.WhereClauseOfList = sltBox.WhereClauseOfList & IIf(sltBox.WhereClauseOfList <> "", " and ", "") & IIf(Account.TimeID > 0, " IsNull(AccountTimeID," & Account.TimeID.ToString & ")=" & Account.TimeID.ToString, "")
                        ' The tree view gets the same filter so that both views of the selector
                        ' offer the same rows.
                        sltBox.WhereClauseOfTree = sltBox.WhereClauseOfList
                    End If
                End If
            Next
            ' Code is emptied before the report loops, so their Code tests choose op_New unless a
            ' call made in between sets Code again.
            Code = ""
            For i = 0 To BelrovioReport.Count - 1
                Dim REPORT As AxBelrovioReport.AxBelrovioReport1
                REPORT = CType(BelrovioReport.Item(i), AxBelrovioReport.AxBelrovioReport1)
                ' Reports marked IsBrowser 1 are left to BrowserRefresh. A report with an empty
                ' ParameterValuestring is skipped and keeps its current mode and contents.
                If DBVal([Property](REPORT.Tag.ToString, "IsBrowser")) <> 1 Then
                    If [Property](REPORT.Tag.ToString, "ParameterValuestring") = "" Then GoTo lblNextReport
                    If Code <> "" Then REPORT.OperationMode = OperationModeEnum.op_Edit Else REPORT.OperationMode = OperationModeEnum.op_New
                    Dim lngId As Integer = DBVal(GetParamterValueStr([Property](REPORT.Tag.ToString, "ID"), "int"))
                    ' Colons in the parameter and invoked strings become "&" before View gets
                    ' them, so "a:b" reaches the report as "a&b".
                    Dim strCondition As String = Replace(GetParamterValueStr([Property](REPORT.Tag.ToString, "ParameterValuestring"), "string"), ":", "&")
                    Dim strInvokCondition As String = Replace(GetParamterValueStr([Property](REPORT.Tag.ToString, "InvokedValueString"), "string"), ":", "&")
                    ' A failing AxBelrovioReport is ignored so the remaining reports still run.
                    Try
                        REPORT.View(lngId, strCondition, strInvokCondition)
                    Catch
                    End Try

                End If
lblNextReport:
            Next
            For i = 0 To BelrovioReportX.Count - 1
                Dim REPORT As BelrovioReportX.BelrovioReport1
                REPORT = CType(BelrovioReportX.Item(i), BelrovioReportX.BelrovioReport1)
                If DBVal([Property](REPORT.Tag.ToString, "IsBrowser")) <> 1 Then
                    If [Property](REPORT.Tag.ToString, "ParameterValuestring") = "" Then GoTo lblNextReportX
                    If Code <> "" Then REPORT.OperationMode = OperationModeEnum.op_Edit Else REPORT.OperationMode = OperationModeEnum.op_New
                    Dim lngId As Integer = DBVal(GetParamterValueStr([Property](REPORT.Tag.ToString, "ID"), "int"))
                    Dim strCondition As String = Replace(GetParamterValueStr([Property](REPORT.Tag.ToString, "ParameterValuestring"), "string"), ":", "&")
                    Dim strInvokCondition As String = Replace(GetParamterValueStr([Property](REPORT.Tag.ToString, "InvokedValueString"), "string"), ":", "&")
                    ' An BelrovioReportX failure ends the reset, and the remaining reports are not
                    ' viewed. Only the message is carried into the new exception.
                    Try
                        REPORT.View(lngId, strCondition, strInvokCondition)
                    Catch ex As Exception
                        Throw New Exception(ex.Message)
                    End Try

                End If
lblNextReportX:
            Next
            Dim lngReportID As String = "0"
            ' For each BelrovioCWork item, the control bound to the "ID" column is looked up and
            ' its value read into lngReportID. With no such control the item is passed over.
            For i = 0 To BelrovioCWork.Count - 1
                xCtrl = Me.ControlWhoseColumnName("ID")
                If xCtrl Is Nothing Then GoTo CheckNext
                getValueOfControl(xCtrl, lngReportID, "", "", "")

CheckNext:
            Next
        End Sub
        ''' <summary>
        ''' Views every report marked IsBrowser 1 with a condition built from CurInvokedValueStr.
        ''' The form type whose SearchReportID is the report is looked up first. Then its form
        ''' controls, except ControlTypeID 1001, are joined to the report's parameters on
        ''' RelatedColumnID, and each "$&lt;control ID&gt;" token is rewritten as
        ''' "@&lt;ParameterID&gt;". Picker panels and selectors marked IsBrowser are refreshed after
        ''' that.
        ''' </summary>
        Private Sub BrowserRefresh()
            Dim i As Integer = 0, lngReportID As Integer, lngFormTypeID As Integer = 0, strInvokCondition As String
            For i = 0 To BelrovioReport.Count - 1
                If [Property](CType(BelrovioReport.Item(i), AxBelrovioReport.AxBelrovioReport1).Tag.ToString, "ParameterValuestring") = "" Then GoTo lblNextReport

                ' The operation mode is set before the IsBrowser test, so reports that are not
                ' browsers also get their mode updated here, though they are not viewed.
                If Code <> "" Then CType(BelrovioReport.Item(i), AxBelrovioReport.AxBelrovioReport1).OperationMode = OperationModeEnum.op_Edit Else CType(BelrovioReport.Item(i), AxBelrovioReport.AxBelrovioReport1).OperationMode = OperationModeEnum.op_New
                If DBVal([Property](CType(BelrovioReport.Item(i), AxBelrovioReport.AxBelrovioReport1).Tag.ToString, "IsBrowser")) <> 1 Then GoTo lblNextReport

                Dim s As String
                Using rs As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
                    With rs
                        ' The recordset is closed when it is not already closed, so each Open
                        ' below starts from a closed state.
                        If .State <> FormExecuter.Classes.ADORecordSetStates.adStateClosed Then .Close()
                        lngReportID = DBVal(GetParamterValueStr([Property](CType(BelrovioReport.Item(i), AxBelrovioReport.AxBelrovioReport1).Tag.ToString, "ID"), "int"))
                        ' lngFormTypeID is reset per report. When no form type has this
                        ' SearchReportID, 0 is used.
                        lngFormTypeID = 0
                        .Open("Select ID from tblBelrovioFormType Where SearchReportID=" & lngReportID)
                        ' Only the first row's ID is read when more than one form type points to
                        ' this report.
                        If .RecordCount > 0 Then
                            lngFormTypeID = DBVal(.Fields("ID").ToString)
                        End If
                        .Close()
                        .Open("Select ParameterID, ID from tblBelrovioReportParameter inner join tblBelrovioFormControl on tblBelrovioReportParameter.RelatedColumnID = tblBelrovioFormControl.RelatedColumnID Where  tblBelrovioFormControl.ControlTypeID!=1001 and FormTypeID =" & lngFormTypeID & " and ReportID = " & lngReportID)
                        ' Tokens are rewritten only when mapping rows exist and the invoked string
                        ' has non-blank text. Otherwise the condition is the literal "DUMMY".
                        If .RecordCount > 0 AndAlso Trim(CurInvokedValueStr) <> "" Then
                            s = CurInvokedValueStr
                            Do While Not .EOF
                                ' The "(?!\d)" lookahead stops a shorter ID from matching inside a
                                ' longer one. With ID 1 and ParameterID 40, "$1=5 and $12=3"
                                ' becomes "@40=5 and $12=3", and Regex.Escape makes the "$"
                                ' literal.
                                s = System.Text.RegularExpressions.Regex.Replace(s, System.Text.RegularExpressions.Regex.Escape("$" & .Fields("ID").ToString) & "(?!\d)", "@" & .Fields("ParameterID").ToString)
                                .MoveNext()
                            Loop
                        Else
                            s = "DUMMY"
                        End If

                        .Close()
                    End With
                End Using
                ' AllowCellChange is held False while View loads the report and set back to True
                ' once View returns.
                AllowCellChange = False
                ' The browser reports get an empty invoked condition; the translated values travel
                ' in s instead.
                strInvokCondition = ""
                CType(BelrovioReport.Item(i), AxBelrovioReport.AxBelrovioReport1).View(lngReportID, s, strInvokCondition)
                AllowCellChange = True

lblNextReport:
            Next
            ' Same pass as above for the BelrovioReportX collection, with the same mode setting,
            ' token translation and AllowCellChange bracketing.
            For i = 0 To BelrovioReportX.Count - 1
                If [Property](CType(BelrovioReportX.Item(i), BelrovioReportX.BelrovioReport1).Tag.ToString, "ParameterValuestring") = "" Then GoTo lblNextReportX

                If Code <> "" Then CType(BelrovioReportX.Item(i), BelrovioReportX.BelrovioReport1).OperationMode = OperationModeEnum.op_Edit Else CType(BelrovioReportX.Item(i), BelrovioReportX.BelrovioReport1).OperationMode = OperationModeEnum.op_New
                If DBVal([Property](CType(BelrovioReportX.Item(i), BelrovioReportX.BelrovioReport1).Tag.ToString, "IsBrowser")) <> 1 Then GoTo lblNextReportX

                Dim s As String
                Using rs As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
                    With rs
                        If .State <> FormExecuter.Classes.ADORecordSetStates.adStateClosed Then .Close()
                        lngReportID = DBVal(GetParamterValueStr([Property](CType(BelrovioReportX.Item(i), BelrovioReportX.BelrovioReport1).Tag.ToString, "ID"), "int"))
                        lngFormTypeID = 0
                        .Open("Select ID from tblBelrovioFormType Where SearchReportID=" & lngReportID)
                        If .RecordCount > 0 Then
                            lngFormTypeID = DBVal(.Fields("ID").ToString)
                        End If
                        .Close()
                        .Open("Select ParameterID, ID from tblBelrovioReportParameter inner join tblBelrovioFormControl on tblBelrovioReportParameter.RelatedColumnID = tblBelrovioFormControl.RelatedColumnID Where  tblBelrovioFormControl.ControlTypeID!=1001 and FormTypeID =" & lngFormTypeID & " and ReportID = " & lngReportID)
                        If .RecordCount > 0 AndAlso Trim(CurInvokedValueStr) <> "" Then
                            s = CurInvokedValueStr
                            Do While Not .EOF
                                s = System.Text.RegularExpressions.Regex.Replace(s, System.Text.RegularExpressions.Regex.Escape("$" & .Fields("ID").ToString) & "(?!\d)", "@" & .Fields("ParameterID").ToString)
                                .MoveNext()
                            Loop
                        Else
                            s = "DUMMY"
                        End If

                        .Close()
                    End With
                End Using
                AllowCellChange = False
                strInvokCondition = ""
                CType(BelrovioReportX.Item(i), BelrovioReportX.BelrovioReport1).View(lngReportID, s, strInvokCondition)
                AllowCellChange = True

lblNextReportX:
            Next
            ' Picker panels marked IsBrowser 1 are refreshed, and their caption is set again to
            ' FormDesc.
            For i = 0 To ppk.Count - 1
                If DBVal([Property](CType(ppk.Item(i), AxBriveVia.AxBelrovioPickerPanel).Tag, "IsBrowser")) <> 1 Then GoTo lblNextppk
                CType(ppk.Item(i), AxBriveVia.AxBelrovioPickerPanel).Refresh()
                CType(ppk.Item(i), AxBriveVia.AxBelrovioPickerPanel).Caption = FormDesc
lblNextppk:
            Next

            ' Selectors marked IsBrowser 1 take the session's position and employee.
            ' PickerWhereClause is read right after getPickerFormTypeInfo runs for this selector's
            ' ViewMajor.
            For i = 0 To slt.Count - 1
                If DBVal([Property](CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).Tag, "IsBrowser")) <> 1 Then GoTo lblNextSlt
                CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).PositionID = UserSession.PositionID
                CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).EmployeeID = UserSession.EmployeeID
                getPickerFormTypeInfo(CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).ViewMajor)
                If PickerWhereClause <> "" Then
                    ' A non-empty existing clause is joined to the picker clause with "and". An
                    ' empty one just gets the picker clause after some spaces, so the result is
                    ' never a clause that starts with "and".
                    If CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfList <> "" Then
                        CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfList = CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfList & "  and  " & PickerWhereClause
                        CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfTree = CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfTree & "  and  " & PickerWhereClause
                    Else
                        CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfList = CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfList & "    " & PickerWhereClause
                        CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfTree = CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfTree & "    " & PickerWhereClause
                    End If
                End If
                ' The selector is hidden before Refresh, so browser selectors are refreshed
                ' without being shown on the form.
                CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).Visible = False
                CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).Refresh()
lblNextSlt:
            Next
        End Sub

        ''' <summary>
        ''' Writes each indexed control's starting value the way ClearControls does, but it disables
        ''' nothing, has no "#-8" skip and does no selector account work or report viewing. Time and
        ''' duration controls are cleared, the currency control's text is emptied and check boxes
        ''' are unchecked, with no default applied to any of them. Code is emptied at the end.
        ''' </summary>
        Private Sub AssignDefaultExpression()
            Dim l As String = "", lCID As String
            Dim c As Control
            Dim i As Integer
            For Each c In Me.Controls
                Err.Clear()
                ' The index is the text after the first underscore, so "txt_3" gives 3. With no
                ' underscore InStr returns 0 and Mid starts at 1, so the whole name is passed to
                ' DBVal.
                i = DBVal(Mid(c.Name, InStr(c.Name, "_") + 1))
                If Err.Number <> 0 OrElse i < 0 Then GoTo NextCtrl

                Dim j As Integer = DBVal([Property](c.Tag, "ControlID"))
                lCID = j.ToString
                ' The choice between the invoked value and DefaultExpression follows the same -1
                ' rule as ClearControls.
                If DBVal([Property](CurInvokedValueStr, "$" & lCID)) = -1 Then
                    l = DefaultValue([Property](c.Tag, "DefaultExpression"), [Property](c.Tag, "Type"))
                Else
                    l = DefaultValue([Property](CurInvokedValueStr, "$" & lCID), [Property](c.Tag, "Type"))
                End If
                Select Case LCase(Strings.Left(c.Name, 3))
                    Case "txt"
                        CType(c, TextBox).Text = ""
                        If l <> "" Then CType(c, TextBox).Text = l
                    Case "txl"
                        CType(c, TextBox).Text = ""
                        If l <> "" Then CType(c, TextBox).Text = l
                    Case "cmb"
                        Dim cmbBox As ComboBox = CType(c, ComboBox)
                        cmbBox.SelectedIndex = -1
                        If IsNumericDBType([Property](c.Tag, "Type")) Then
                            If DBVal(l) <> -1 Then SetComboByItemData(cmbBox, DBVal(l))
                        Else
                            If l <> "" Then cmbBox.Text = l
                        End If
                    Case "slt"
                        Dim sltBox As AxBelrovioSelector = CType(c, AxBelrovioSelector)
                        sltBox.SetNull()
                        If DBVal(l) <> -1 Then sltBox.ID = DBVal(l)
                    Case "rdo"
                    Case "ppk"
                        Dim ppkBox As AxBelrovioPickerPanel = CType(c, AxBelrovioPickerPanel)
                        ppkBox.Caption = FormDesc
                        ppkBox.SetNull()
                        If DBVal(l) <> -1 Then ppkBox.ID = DBVal(l)
                    Case "dat"
                        Dim datBox As AxBelrovioDate = CType(c, AxBelrovioDate)
                        datBox.SetNull()
                        If l <> "" Then datBox.EnglishDate = DateTime.Parse(l)
                    Case "tim"
                        Dim timBox As AxBelrovioTime = CType(c, AxBelrovioTime)
                        timBox.SetNull()
                    Case "dur"
                        Dim durBox As AxBelrovioDuration = CType(c, AxBelrovioDuration)
                        durBox.SetNull()
                    Case "cur"
                        Dim curBox As AxBelrovioCurrency = CType(c, AxBelrovioCurrency)
                        curBox.Text = ""
                    Case "chk"
                        Dim chkBox As DevComponents.DotNetBar.Controls.CheckBoxX = CType(c, DevComponents.DotNetBar.Controls.CheckBoxX)
                        chkBox.Checked = False
                End Select
NextCtrl:
            Next
            ' Code is emptied after the values are written, so later Code tests, such as the
            ' operation mode choice in BrowserRefresh, treat the form as a new record.
            Code = ""
        End Sub


    End Class

End Namespace
