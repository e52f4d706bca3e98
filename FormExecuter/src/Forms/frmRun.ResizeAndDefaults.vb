Imports FormExecuter.Classes

Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form

    ''' <summary>
    ''' Its Top and Height are added to every control's Top in SendToMonitor, so the layout grid
    ''' starts below the ribbon instead of under it.
    ''' </summary>
    Private WithEvents ribbonControlMain As DevComponents.DotNetBar.RibbonControl
    ''' <summary>
    ''' Its Width is subtracted when SendToMonitor mirrors a control's Left, and added back when the
    ''' form is widened to fit a control.
    ''' </summary>
    Private WithEvents expBar As DevComponents.DotNetBar.ExplorerBar

    ''' <summary>
    ''' Reports whose Tag carries IsBrowser=1 are ignored. Any other report opens the invoked form
    ''' type in clear-show mode, passing the report's invoked value string through unchanged.
    ''' </summary>
    Private Sub BelrovioReport_InvokeClearShow(ByVal sender As Object, ByVal e As AxBelrovioReport.__BelrovioReport1_InvokeClearShowEvent)
        Dim xReport As AxBelrovioReport.AxBelrovioReport1
        Dim xControl As Control
        ' The implicit conversions from Object to the report type and then to Control fail at
        ' runtime if the event is raised by any other kind of sender; the Control view is needed
        ' only to read Tag.
        xReport = sender
        xControl = xReport
        If [Property](xControl.Tag, "IsBrowser") <> "1" Then
            NonformClearShow(e.formTypeID, e.invokedValueStr)
        End If
    End Sub

    ''' <summary>
    ''' Does the same job as BelrovioReport_InvokeClearShow for the BelrovioReportX control, whose
    ''' event passes the form type and value string as plain arguments instead of an event-args
    ''' object.
    ''' </summary>
    Private Sub BelrovioReportX_myInvokeClearShow(ByVal sender As Object, ByVal FormTypeID As Integer, ByVal InvokedValueStr As String)
        Dim xReport As BelrovioReportX.BelrovioReport1
        Dim xControl As Control
        xReport = sender
        xControl = xReport
        If [Property](xControl.Tag, "IsBrowser") <> "1" Then
            NonformClearShow(FormTypeID, InvokedValueStr)
        End If
    End Sub

    ''' <summary>
    ''' The form's own mode picks the action. In Add mode the invoked form is cleared and shown
    ''' without a record key; in Edit mode it is opened on the record named by uniqueWC. Any other
    ''' mode does nothing.
    ''' </summary>
    Private Sub BelrovioReport_InvokeView(ByVal sender As Object, ByVal e As AxBelrovioReport.__BelrovioReport1_InvokeViewEvent)
        If formMode = Util.FormStatus.Add Then
            NonformClearShow(e.formTypeID, e.invokedValueStr)
            Exit Sub
        End If
        If formMode = Util.FormStatus.Edit Then
            NonformView(e.formTypeID, e.uniqueWC, e.invokedValueStr)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same mode-based choice as BelrovioReport_InvokeView, taking plain arguments from the
    ''' BelrovioReportX control.
    ''' </summary>
    Private Sub BelrovioReportX_myInvokeView(ByVal sender As Object, ByVal FormTypeID As Integer, ByVal UniqueWC As String, ByVal InvokedValueStr As String)
        If formMode = Util.FormStatus.Add Then
            NonformClearShow(FormTypeID, InvokedValueStr)
            Exit Sub
        End If
        If formMode = Util.FormStatus.Edit Then
            NonformView(FormTypeID, UniqueWC, InvokedValueStr)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Converts the grid position stored in the Tag into pixels, using RowHeight and ColWidth, and
    ''' then hands the control to SendToMonitor. For example, Row=3 with RowHeight=25 gives Top=75,
    ''' and ColSpan=4 with ColWidth=40 gives Width=160 when width may vary.
    ''' </summary>
    Private Sub ResizeControl(ByVal xControl As Control)
        Dim RowCount As Long, col As Long, row As Long
        Dim i As Long
        Dim ControlTypeID As Long
        Dim rs As ADORecordSet
        ' -1 stands for "not a browser control" or "no matching control row". It keeps the
        ' ControlTypeID=9 exceptions below switched off.
        ControlTypeID = -1
        ' Only controls whose Tag Name starts with BROWSER_ cost a database round trip to find
        ' their control type.
        If Strings.Left([Property](xControl.Tag.ToString(), "Name"), 8) = "BROWSER_" Then
            rs = DataHub.rssqlDynamic
            Try
                rs.Source = "Select ControlTypeID from tblBelrovioFormControl Where ID=" & DBVal([Property](xControl.Tag.ToString(), "ControlID"))
                rs.Open()
                ' An empty result keeps ControlTypeID at -1.
                If rs.RecordCount = 0 Then
                Else
                    ControlTypeID = DBVal(rs.Fields("ControlTypeID").ToString())
                End If
                rs.Close()
            Finally
                If rs IsNot Nothing Then
                    rs.Dispose()
                End If
            End Try
        End If
        col = DBVal([Property](xControl.Tag.ToString(), "Col"))
        row = DBVal([Property](xControl.Tag.ToString(), "Row"))
        ' RowCount holds the column span and i holds the row span; the names do not match their
        ' contents.
        RowCount = DBVal([Property](xControl.Tag.ToString(), "ColSpan"))
        i = DBVal([Property](xControl.Tag.ToString(), "RowSpan"))
        Dim canVaryWidth As Long, canVaryHeight As Long
        canVaryWidth = DBVal([Property](xControl.Tag.ToString(), "canVaryWidth"))
        canVaryHeight = DBVal([Property](xControl.Tag.ToString(), "canVaryHeight"))
        ' Fix truncates toward zero, so Row=3 with RowHeight=22.5 gives 67 rather than 68.
        xControl.Top = CInt(Fix(row * RowHeight))
        ' When canVaryWidth is not 1, the designer width is kept, and later steps use that width.
        If canVaryWidth = 1 Then
            xControl.Width = CInt(Fix(ColWidth * RowCount))
        End If
        ' Ordinary controls start at col*ColWidth. Labels (names starting with "lbl", compared
        ' case-sensitively) end at the right edge of column col+1, e.g. col=1, ColWidth=40,
        ' Width=50 gives Left=(3*40)-50=70. Type 9 browser controls in run mode with NormHeight>0
        ' keep their current Left.
        If Not (Strings.Left(xControl.Name, 3) = "lbl" OrElse (ControlTypeID = 9 AndAlso NormHeight > 0 AndAlso mode = OperationModeEnum.op_Run)) Then
            xControl.Left = CInt(Fix(col * ColWidth))
        Else
            If Not (ControlTypeID = 9 AndAlso NormHeight > 0 AndAlso mode = OperationModeEnum.op_Run) Then
                xControl.Left = CInt(Fix((col + 2) * ColWidth - xControl.Width))

            End If
        End If
        If canVaryHeight = 1 Then
            ' Buttons ("cmd" in any case) are never shorter than 22 px. RowHeight=20 with span 1
            ' gives 17 < 22, so the height becomes 22; span 2 gives 37, so it becomes 40.
            ' RowHeight=24 with span 1 gives 21, so it becomes 22, not 24.
            If LCase(Strings.Left(xControl.Name, 3)) = "cmd" Then
                If RowHeight * i - 3 >= 22 Then
                    xControl.Height = CInt(Fix(RowHeight * i))
                Else
                    xControl.Height = 22
                End If
            Else

                xControl.Height = CInt(Fix(RowHeight * i))
            End If
        End If
        xControl.Top = xControl.Top
        xControl.Left = xControl.Left
        If canVaryHeight = 1 Then xControl.Height = xControl.Height
        If canVaryWidth = 1 Then xControl.Width = xControl.Width

        ' Must run after Width and Top are set: SendToMonitor mirrors Left using the final Width
        ' and adds the ribbon offset to Top. Calling it twice on one control would shift the
        ' control twice.
        Call SendToMonitor(xControl)

    End Sub

    ''' <summary>
    ''' Flips a control's horizontal position for right-to-left layout and pushes it below the
    ''' ribbon. It then grows the form, never shrinks it, so the control fits with a 40 px bottom
    ''' margin and room for the explorer bar. It always returns True.
    ''' </summary>
    Private Function SendToMonitor(ByVal xControl As System.Windows.Forms.Control) As Boolean
        Dim ControlTypeID As Long
        ControlTypeID = -1
        ' Repeats the control-type lookup from ResizeControl so that the same type 9 exception
        ' applies to the mirroring step.
        If Strings.Left([Property](xControl.Tag.ToString(), "Name"), 8) = "BROWSER_" Then
            DataHub.rssqlDynamic.Source = "Select ControlTypeID from tblBelrovioFormControl Where ID=" & DBVal([Property](xControl.Tag.ToString(), "ControlID"))
            DataHub.rssqlDynamic.Open()
            If DataHub.rssqlDynamic.RecordCount = 0 Then

            Else
                ControlTypeID = DBVal(DataHub.rssqlDynamic.Fields("ControlTypeID").ToString())
            End If
            DataHub.rssqlDynamic.Close()

        End If


        If ControlTypeID = 9 AndAlso NormHeight > 0 AndAlso mode = OperationModeEnum.op_Run Then
        Else
            ' Mirror formula: with form width 800, control width 160, Left 40 and expBar width
            ' 150, the new Left is 800-160-40-150 = 450.
            xControl.Left = Me.Width - xControl.Width - xControl.Left - expBar.Width
        End If
        xControl.Top = xControl.Top + ribbonControlMain.Height + ribbonControlMain.Top
        ' The form height becomes Top+Height+40 only when that is larger than the current height;
        ' Max makes sure the form never shrinks.
        If xControl.Top + xControl.Height + 40 > Me.Height Then
            Me.Height = Max(Me.Height, xControl.Top + xControl.Height + 40)
        End If
        If xControl.Left + xControl.Width + expBar.Width > Me.Width Then
            Me.Width = Max(Me.Width, xControl.Left + xControl.Width + expBar.Width)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Turns a default-value expression into a value. It substitutes "#ControlID" references with
    ''' the current values of this form's controls and replaces the session and date/time tokens. It
    ''' then has SQL Server evaluate the result as a one-column select and returns the text, or ""
    ''' when no row comes back.
    ''' </summary>
    Private Function DefaultValue(ByVal DefaultExpression As String, ByVal inType As String) As String

        ' An empty expression, or exactly "#-8", returns "" without any database access.
        If DefaultExpression = "" OrElse DefaultExpression = "#-8" Then
            Return ""
        End If
        Dim rs As ADORecordSet
        rs = DataHub.rssqlCommon2
        Try
            ' "#-" markers are removed before looking for a "#", so "#-3" alone skips the control
            ' lookup while "#12+1" triggers it.
            If InStr(1, Replace(DefaultExpression, "#-", ""), "#") > 0 Then
                ' The recordset is shared through DataHub and may still be open from another
                ' caller, so it is closed before reopening.
                If rs.State = ADORecordSetStates.adStateClosed Then
                Else
                    rs.Close()
                End If
                ' Descending ID order makes longer references be replaced before their prefixes.
                ' In "#12+#1", ID 12 is substituted first, so replacing "#1" cannot consume the
                ' start of "#12"; the same holds for "#120" and "#12".
                rs.Open("Select ID from tblBelrovioFormControl Where FormTypeID=" & FormID & " and CharIndex('#'+convert(varchar, ID), '" & Replace(DefaultExpression, "'", "''") & "')>0   order by ID Desc")
                If rs.RecordCount <= 0 Then

                Else
                    Do While Not rs.EOF
                        ' Re-checks the current text, because the SQL match was made against the
                        ' expression as it was before any substitution.
                        If InStr(1, DefaultExpression, "#" & rs.Fields("ID").ToString()) > 0 Then
                            DefaultExpression = Replace(DefaultExpression, "#" & rs.Fields("ID").ToString(), ControlValue(DBVal(rs.Fields("ID").ToString())))
                        End If
                        rs.MoveNext()
                    Loop
                End If
                rs.Close()

            End If

        Finally
            If rs IsNot Nothing Then
                rs.Dispose()
            End If
        End Try
        ' The session tokens become IDs when inType is numeric, and quoted names otherwise. For
        ' example, an int column receives UserSession.ID, while a varchar column receives the user
        ' name in single quotes.
        DefaultExpression = Replace(DefaultExpression, THIS_USER, If(Util.IsNumericDBType(inType), UserSession.ID.ToString(), "'" & UserSession.UserName & "'"))
        DefaultExpression = Replace(DefaultExpression, THIS_EMPLOYEE, If(Util.IsNumericDBType(inType), UserSession.EmployeeID.ToString(), "'" & UserSession.EmployeeName & "'"))
        DefaultExpression = Replace(DefaultExpression, THIS_POSITION, If(Util.IsNumericDBType(inType), UserSession.PositionID.ToString(), "'" & UserSession.PositionName & "'"))
        ' The date and time tokens become SQL fragments, so the server's clock supplies the value.
        ' The time fragment cuts the hour:minute part, such as 9:05, out of SQL Server's default
        ' datetime-to-text form, dropping the AM/PM suffix.
        DefaultExpression = Replace(DefaultExpression, THIS_DATE, " GetDate() ")
        DefaultExpression = Replace(DefaultExpression, THIS_TIME, " ltrim(rtrim(left(right(getdate(), 8), 6))) ")
        rs = DataHub.rssqlCommon2
        Try
            If rs.State = ADORecordSetStates.adStateClosed Then
            Else
                rs.Close()
            End If
            ' sysobjects serves only as a row source; Top 1 makes the expression be evaluated
            ' once.
            rs.Open("Select Top 1 " & DefaultExpression & " as Val from sysobjects ")
            If rs.RecordCount <= 0 Then
            Else
                ' The value is copied out before Close, because Close ends access to the fields.
                Dim ValStr As String = rs.Fields("Val").ToString()
                rs.Close()
                Return ValStr
            End If
            rs.Close()
            Return ""
        Finally
            If rs IsNot Nothing Then
                rs.Dispose()
            End If
        End Try


    End Function


    ''' <summary>
    ''' Performs the same "#ControlID" substitution as DefaultValue but returns the substituted text
    ''' instead of evaluating it. Only THIS_USER, THIS_DATE and THIS_TIME are replaced. A string
    ''' with no "#" at all is returned untouched, tokens included.
    ''' </summary>
    Private Function GetParamterValueStr(ByVal ParamterValueStr As String, ByVal inType As String) As String
        If InStr(1, ParamterValueStr, "#") = 0 Then Return ParamterValueStr


        Dim rs As ADORecordSet
        rs = DataHub.rssqlCommon2
        Try
            If rs.State = ADORecordSetStates.adStateClosed Then
            Else
                rs.Close()
            End If
            ' Descending ID order has the same purpose as in DefaultValue: "#12" is replaced
            ' before "#1" can match its prefix.
            rs.Open("Select ID from tblBelrovioFormControl Where FormTypeID = " & FormID & " and CharIndex('#'+convert(varchar, ID), '" & Replace(ParamterValueStr, "'", "''") & "')>0 order by ID Desc")
            If rs.RecordCount <= 0 Then

            Else
                Do While Not rs.EOF
                    ParamterValueStr = Replace(ParamterValueStr, "#" & rs.Fields("ID").ToString(), ControlValue(DBVal(rs.Fields("ID").ToString())))
                    rs.MoveNext()
                Loop
            End If
            rs.Close()

        Finally
            If rs IsNot Nothing Then
                rs.Dispose()
            End If
        End Try
        ParamterValueStr = Replace(ParamterValueStr, THIS_USER, If(Util.IsNumericDBType(inType), UserSession.ID.ToString(), "'" & UserSession.UserName & "'"))

        ParamterValueStr = Replace(ParamterValueStr, THIS_DATE, " GetDate() ")
        ParamterValueStr = Replace(ParamterValueStr, THIS_TIME, " ltrim(rtrim(left(right(getdate(), 8), 6))) ")


        Return ParamterValueStr
    End Function


    ''' <summary>
    ''' Runs a dynamic button only in run mode. It first checks the button's predicate, then its
    ''' role restriction, and then dispatches on OperationTypeID. Any failed check stops the click
    ''' after a Farsi message.
    ''' </summary>
    Private Sub cmd_Click(ByVal Index As Integer)
        Dim ErrorMessageStr As String = ""
        If mode = OperationModeEnum.op_Run Then
            With CType(cmd.Item(Index), DevComponents.DotNetBar.ButtonX)
                ' A ClickPredicateID of -1 means the button has no predicate.
                If DBVal([Property](.Tag, "ClickPredicateID")) <> -1 Then
                    Dim ClickPredicateID As Integer
                    ClickPredicateID = DBVal([Property](.Tag, "ClickPredicateID"))
                    Dim Predicate As Boolean
                    Predicate = PredicateValue(ClickPredicateID, ErrorMessageStr)
                    Dim p As PredicateStruct
                    p = Predicates.Item(ClickPredicateID)
                    p.Result = Predicate
                    If Not Predicate Then
                        ' A failed predicate with no message shows "You are not permitted to do
                        ' this action" and stops.
                        If Trim(ErrorMessageStr) = "" Then
                            FarsiMessageBox("خطا", "شما به انجام این عمل مجاز نیستید")
                            Exit Sub
                        End If
                        ' A message starting with "#YESNO#" (in any case) becomes a yes/no warning
                        ' with the prefix removed; "#yesno#Continue?" asks "Continue?", and only
                        ' Yes lets the click proceed. Any other message is shown as an error and
                        ' the click stops.
                        If UCase(Strings.Left(ErrorMessageStr, 7)) = "#YESNO#" Then
                            ErrorMessageStr = Strings.Right(ErrorMessageStr, Len(ErrorMessageStr) - 7)
                            If Confirm("هشدار", ErrorMessageStr) = enumYesNo.No Then
                                Exit Sub
                            End If
                        Else
                            FarsiMessageBox("خطا", ErrorMessageStr)
                            Exit Sub
                        End If
                    End If
                End If
                Dim AffbyRole As Integer, ControlID As Integer
                AffbyRole = DBVal([Property](.Tag, "AffbyRole"))
                ControlID = DBVal([Property](.Tag, "ControlID"))
                ' With AffbyRole=1, at least one of the control's roles in
                ' tblBelrovioFormControlRoles must also belong to the current user. Otherwise the
                ' message tells the user they lack permission and should contact the system
                ' maintainer.
                If AffbyRole = 1 Then
                    Dim rs As ADORecordSet
                    rs = DataHub.rssqlCommon1
                    Try
                        If rs.State = ADORecordSetStates.adStateClosed Then

                        Else
                            rs.Close()
                        End If
                        rs.Open("select RoleID from tblBelrovioFormControlRoles where ControlID=" & ControlID & " and RoleID in (select RoleID from tblUserRole where UserID=" & UserSession.ID & ") ")
                        If rs.RecordCount = 0 Then
                            rs.Close()
                            FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                            Exit Sub
                        End If
                        rs.Close()
                    Finally
                        If rs IsNot Nothing Then
                            rs.Dispose()
                        End If
                    End Try

                End If
                ' OperationTypeID values other than 11, 12 and 25 do nothing here.
                Select Case DBVal([Property](.Tag, "OperationTypeID"))
                    Case 11
                        If Not CheckUserPermission(FormID, FormActionsEnum.faOtherCommand) Then
                            FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                            Exit Sub
                        End If
                        ' After the COM object call, the button is enabled again.
                        CallComObject(Index)
                        CType(cmd.Item(Index), DevComponents.DotNetBar.ButtonX).Enabled = True
                    ' Buttons that allocate a number need faAllocateNumber; every other case-12
                    ' button needs faOtherCommand.
                    Case 12
                        Dim NumberAllocated As Boolean = False
                        If IsCmdAllocateNumber(Index) Then
                            NumberAllocated = True
                            If Not CheckUserPermission(FormID, FormActionsEnum.faAllocateNumber) Then
                                FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                                Exit Sub
                            End If
                        End If
                        If Not NumberAllocated Then
                            If Not CheckUserPermission(FormID, FormActionsEnum.faOtherCommand) Then
                                FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                                Exit Sub
                            End If
                        End If
                        Dim PrimaryKeyValue As String
                        PrimaryKeyValue = ""
                        getPrimaryKeyControl(PrimaryKeyValue)
                        If IsCmdAllocateNumber(Index) Then
                            ' For number allocation, the record named by the primary key is locked
                            ' first. A non-zero result means another user is allocating a number,
                            ' and the click stops. The matching unlock comes after the stored
                            ' procedure.
                            If DataHub.spBelrovioLockForm(FormID, DBVal(PrimaryKeyValue), UserSession.ID) <> 0 Then
                                FarsiMessageBox("خطا", "در حال حاضر فرد دیگری در حال تخصیص شماره می باشد.")
                                Exit Sub
                            End If
                        End If
                        ' The stored procedure runs only while the button is enabled; the lock and
                        ' unlock still happen either way.
                        If .Enabled Then
                            RunStoredprocedure([Property](.Tag, "CallSp"))
                        End If
                        If IsCmdAllocateNumber(Index) Then
                            DataHub.spBelrovioUnlockForm(FormID, DBVal(PrimaryKeyValue), UserSession.ID)
                        End If
                        ' In Edit mode, once CheckAssignCodeValue returns True, the allocation
                        ' button is disabled and removed from the tab order.
                        If formMode = Util.FormStatus.Edit Then
                            If CheckAssignCodeValue() Then
                                If IsCmdAllocateNumber(Index) Then
                                    .Enabled = False
                                    .TabStop = False
                                End If
                            End If
                        End If
                    ' Opens a report in a new frmFlex window. An empty ParameterValuestring
                    ' cancels the click.
                    Case 25
                        If [Property](.Tag, "ParameterValuestring") = "" Then
                            Exit Sub
                        End If

                        Dim ReportID As Integer
                        ReportID = DBVal(GetParamterValueStr([Property](.Tag, "ID"), "int"))
                        Dim ParameterString As String, InvokedValueStr As String
                        ' After "#ControlID" substitution, colons become ampersands, so
                        ' "a=#12:b=2" turns into "a=<value of control 12>&b=2".
                        ParameterString = Replace(GetParamterValueStr([Property](.Tag, "ParameterValuestring"), "string"), ":", "&")
                        InvokedValueStr = Replace(GetParamterValueStr([Property](.Tag, "InvokedValueString"), "string"), ":", "&")
                        Dim NewReport As frmFlex
                        NewReport = New frmFlex
                        NewReport.View(ReportID, ParameterString, InvokedValueStr)

                End Select


            End With

        End If


    End Sub

End Class
End Namespace
