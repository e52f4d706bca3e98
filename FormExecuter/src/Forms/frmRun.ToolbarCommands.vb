' Handles clicks on the run-time toolbar of a dynamically built form by dispatching on the
' OperationTypeID stored in the clicked button's Tag. Each click passes up to three gates in order
' before anything runs: an optional click predicate, an optional role check against
' tblBelrovioFormControlRoles, and then a per-operation CheckUserPermission call. The operations
' then run: new, edit, delete, the save variants, print, search, number allocation, revert to
' temporary state, and a few delegated commands. Record IDs are parsed from CurWhereClause, and
' shared state such as SavedByUser, ProcessInstanceID and formMode links one click to the next.
' SendToTemporaryState and getPrimaryKeyControl support the revert and number-allocation branches.
Imports FormExecuter.Classes.Util
Imports FormExecuter.Classes
Imports BelrovioReportX
Imports System.Diagnostics.Process
Imports FormExecuter.Forms
Imports System.Math
Imports DevComponents.DotNetBar


Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form

#Region "Defining Declarations"


    ''' <summary>
    ''' Raised only by OperationTypeID 4, after the process fields are reset. What cancelling
    ''' actually does is left to whoever handles the event.
    ''' </summary>
    Public Event _Cancel As EventHandler
    ' CurWhereClause (declared in frmRun.Designer.vb) holds a clause of the form column=value. Handlers
    ' take the record ID from the text after the first "=".
    ' When CodingMethodTypeID is 5, final saves refuse an empty Code and temporary saves clear the Code.

#End Region


    ''' <summary>
    ''' Index selects a ButtonItem in bti. Its Tag is a property string read through [Property]; the
    ''' keys used here include ClickPredicateID, AffbyRole, ControlID, OperationTypeID, CallSp, ID,
    ''' ParameterValuestring and InvokedValueString. Every path that stops early shows a message box
    ''' and exits the Sub.
    ''' </summary>
    Private Sub bti_Click(ByVal Index As Integer)

        ' Clicks are ignored unless the form is in op_Run mode, so the same toolbar does nothing
        ' while the form is in any other mode.
        If mode <> frmRun.OperationModeEnum.op_Run Then Exit Sub



        ' Number, codeValue, ColName and msgResult receive the ByRef outputs of getValueOfControl
        ' in the coding-method-5 checks of operations 6, 7 and 19.
        Dim Number As String = "", codeValue As String = ""
        Dim ColName As String = ""
        Dim msgResult As String = ""
        Dim KeyValue As String = ""
        Dim ClickPredicateID As Integer
        Dim result As Boolean, resultMsg As String = ""
        Dim btiX As DevComponents.DotNetBar.ButtonItem
        Dim PS As frmRun.PredicateStruct

        ' DirectCast throws if the bti element at Index is not a ButtonItem.
        btiX = DirectCast(bti(Index), DevComponents.DotNetBar.ButtonItem)

        '############################# Start evaluate ClickPredicate #############################

        If DBVal([Property](btiX.Tag, "ClickPredicateID")) <> -1 Then
            ' A ClickPredicateID of -1 means the button has no predicate. Otherwise PredicateValue
            ' evaluates it and can fill resultMsg with the text to show on failure.
            ClickPredicateID = DBVal([Property](btiX.Tag, "ClickPredicateID"))
            result = PredicateValue(ClickPredicateID, resultMsg)
            PS = Predicates(ClickPredicateID)
            PS.Result = result

            If Not result Then

                ' A failed predicate with a blank message falls back to the generic
                ' permission-denied message.
                If Trim(resultMsg) = "" Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                    Exit Sub
                End If

                'If resultMsg has #YesNo# in the first then if user click yes resume process
                'else showmessage and don't do anything

                If UCase(Strings.Left(resultMsg, 7)) <> "#YESNO#" Then
                    ' A message without the #YesNo# prefix is a hard refusal: it is shown and the
                    ' click ends.
                    FarsiMessageBox("خطا", resultMsg)
                    Exit Sub
                Else
                    ' Drops the 7-character prefix. For example, "#YesNo#Continue?" becomes
                    ' "Continue?". The prefix test is case-insensitive because of UCase. Answering
                    ' No aborts the click; answering Yes carries on as if the predicate had
                    ' passed.
                    resultMsg = Strings.Right(resultMsg, Len(resultMsg) - 7)
                    If Confirm("هشدار", resultMsg) = enumYesNo.No Then Exit Sub
                End If

            End If
        End If

        '############################# End evaluate ClickPredicate #############################

        '############################# Start Check User role on command #############################

        Dim AffbyRole As Integer, ControlID As Integer, rs As ADORecordSet
        ' AffbyRole = 1 turns on the role check. ControlID identifies this button's row in the
        ' role table.
        AffbyRole = DBVal([Property](btiX.Tag, "AffbyRole"))
        ControlID = DBVal([Property](btiX.Tag, "ControlID"))

        ' A role-restricted command needs at least one of the user's roles to be linked to this
        ' ControlID in tblBelrovioFormControlRoles.
        If AffbyRole = 1 Then
            ' rssqlCommon1 is a recordset shared through DataHub, so it may still be open from
            ' earlier use and is closed before it is reopened.
            rs = DataHub.rssqlCommon1
            Try
                If rs.State <> ADORecordSetStates.adStateClosed Then rs.Close()
                ' The user passes if at least one row comes back, meaning one of their roles in
                ' tblUserRole is linked to this ControlID.
                rs.Open("select RoleID from tblBelrovioFormControlRoles where ControlID=" & ControlID & " and RoleID in (select RoleID from tblUserRole where UserID=" & UserSession.ID & ") ")
                If rs.RecordCount = 0 Then
                    rs.Close()
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                    Exit Sub
                Else
                    rs.Close()
                End If
            Finally
                ' The Finally disposes the shared recordset on every exit, including the Exit Sub
                ' taken when no role matches.
                If (rs IsNot Nothing) Then
                    rs.Dispose()
                End If
            End Try
        End If

        '############################# End Check User role on command #############################


        '############################ Start Running Item Command ###############################
        Dim OperationTypeID As Integer = DBVal(([Property](btiX.Tag, "OperationTypeID")))
        ' OperationTypeID values without a Case here, such as 22 to 24, fall through and do
        ' nothing.
        Select Case OperationTypeID
            'Add new 
            Case 1
                If Not CheckUserPermission(FormID, FormActionsEnum.faNew) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    ' The process fields are cleared after GotoNewMode, so the fresh record is not
                    ' linked to the previous record's process instance.
                    GotoNewMode()
                    ProcessInstanceID = 0
                    ProcessStepIDs = ""
                    cmdProcess.Visible = False
                End If
                'Edit existing 
            Case 2
                If Not CheckUserPermission(FormID, FormActionsEnum.faEdit) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    Dim ind As Integer
                    Dim RecID As Integer = 0
                    ' The record ID is the text after the first "=". For "ID=42", InStr gives 3
                    ' and Right(…, 5 - 3) gives "42". If there is no "=", ind is 0 and the whole
                    ' clause goes to DBVal.
                    ind = InStr(1, CurWhereClause, "=")
                    RecID = DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - ind))
                    ' The edit check runs only for a positive ID. A zero ID from a new or unparsed
                    ' record skips straight to GotoEditMode.
                    If RecID > 0 Then
                        ' Any nonzero return from spBelrovioCanFormBeEdited is treated as a
                        ' refusal for this user's position.
                        If DataHub.spBelrovioCanFormBeEdited(UserSession.PositionID, RecID, FormID) <> 0 Then
                            FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                            Exit Sub
                        End If
                    End If

                    GotoEditMode(CurWhereClause)
                End If
                'Delete Existing 
            Case 3
                If Not CheckUserPermission(FormID, FormActionsEnum.faDelete) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    Dim ind As Integer
                    Dim RecID As Integer = 0
                    ind = InStr(1, CurWhereClause, "=")
                    RecID = DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - ind))
                    If RecID > 0 Then
                        If DataHub.spBelrovioCanFormBeEdited(UserSession.PositionID, RecID, FormID) <> 0 Then
                            FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                            Exit Sub
                        End If
                    End If

                    ' FormID selects a ClassID for the accounting-document lookup below. A FormID
                    ' not listed keeps i at -1, and that value goes into the query as written.
                    Dim i As Integer = -1
                    If Confirm("هشدار", "آیا برای عمل حذف اطمینان دارد؟") = enumYesNo.Yes Then
                        Select Case FormID
                            Case 104
                                i = 9

                            Case 1021968
                                i = 2

                            Case 1021992
                                i = 3
                            Case 1021987
                                i = 4

                            Case 1021980
                                i = 5

                            Case 1022001
                                i = 6
                            Case 1021979
                                i = 8
                            Case 1022002
                                i = 11
                            Case 1021965
                                i = 12
                            Case 1022004
                                i = 14
                            Case 1022003
                                i = 15

                        End Select

                        rs = DataHub.rssqlCommon1
                        Try
                            If rs.State <> ADORecordSetStates.adStateClosed Then rs.Close()
                            ' A matching row means this record is used in accounting documents, so
                            ' deletion is refused before DeleteRecord is reached.
                            rs.Open("Select * from tblAccountDocumentObjects Where ClassID=" & i.ToString & " and ObjectID = " & RecID)
                            If rs.RecordCount <> 0 Then
                                rs.Close()
                                FarsiMessageBox("خطا", "این موجودیت به عنوان تفصیلی در اسناد حسابداری استفاده شده است. بنابراین امکان حذف آن وجود ندارد.")
                                Exit Sub
                            Else
                                rs.Close()
                            End If
                        Finally
                            If (rs IsNot Nothing) Then
                                rs.Dispose()
                            End If
                        End Try

                        Dim ScreenNo As Integer = 0, msg As String = ""
                        ' Only a failed delete that returns a message stops the branch. A failure
                        ' with an empty msg continues to the unrelate and reset steps.
                        If Not DeleteRecord(ScreenNo, msg) AndAlso msg <> "" Then
                            FarsiMessageBox("خطا در حذف: وجود وابستگی به اطلاعات", msg)
                            Exit Sub
                        End If

                        ' spBelrovioUnRelateForms is called with the parsed record ID and FormID
                        ' once the row is gone.
                        If RecID > 0 Then DataHub.spBelrovioUnRelateForms(RecID, FormID)

                        ' The optional CallSp stored procedure runs only when the Tag names one.
                        If [Property](btiX.Tag, "CallSp") <> "" Then
                            RunStoredprocedure([Property](btiX.Tag, "CallSp"))
                        End If

                        ' After a delete the form returns to new mode with process state cleared,
                        ' and the browser is refreshed so the deleted row disappears from the
                        ' list.
                        GotoNewMode()
                        ProcessInstanceID = 0
                        ProcessStepIDs = ""
                        cmdProcess.Visible = False
                        BrowserRefresh()
                    End If
                End If
                'cancel
            Case 4

                ' Cancel clears the process fields before raising _Cancel, so handlers see no
                ' active process instance.
                ProcessStepIDs = ""
                ProcessInstanceID = 0

                RaiseEvent _Cancel(Me, System.EventArgs.Empty)


                'Save 
            Case 5
                If Not CheckUserPermission(FormID, FormActionsEnum.faSave) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    ' The edit-permission check applies only in edit mode, because a new record
                    ' has no existing row to guard.
                    If formMode = FormStatus.Edit Then
                        Dim ind As Integer
                        Dim RecID As Integer = 0
                        ind = InStr(1, CurWhereClause, "=")
                        RecID = DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - InStr(1, CurWhereClause, "=")))
                        If RecID > 0 Then
                            If DataHub.spBelrovioCanFormBeEdited(UserSession.PositionID, RecID, FormID) <> 0 Then
                                FarsiMessageBox("خطا", "مجوز تغییر اطلاعات این فرم به شما داده نشده است. به نگهدارنده سیستم مراجعه نمایید.")
                                Exit Sub
                            End If
                        End If
                    End If

                    ' A False from Save ends the click before the extended work, process step or
                    ' auto-created work runs.
                    If Not Save(CType(bti(Index), DevComponents.DotNetBar.ButtonItem)) Then Exit Sub

                    DoExtendedWork(CType(bti(Index), DevComponents.DotNetBar.ButtonItem))

                    ' SavedByUser = True keeps a later Cancel Commands click (Case 14) from
                    ' deleting this record through DeleteRecord.
                    SavedByUser = True


                    ' MakeModelStep runs only when the form belongs to a process instance. It uses
                    ' the record ID parsed from CurWhereClause at this point, which is after Save.
                    If ProcessInstanceID > 0 Then
                        MakeModelStep(ProcessInstanceID, DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - InStr(1, CurWhereClause, "="))), FormID)
                    End If
                    AutoCreateWork()

                End If

                't-Save 
            Case 6
                If Not CheckUserPermission(FormID, FormActionsEnum.faTempSave) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    If formMode = FormStatus.Edit Then
                        Dim ind As Integer
                        Dim RecID As Integer = 0
                        ind = InStr(1, CurWhereClause, "=")
                        RecID = DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - ind))
                        If RecID > 0 Then
                            If DataHub.spBelrovioCanFormBeEdited(UserSession.PositionID, RecID, FormID) <> 0 Then
                                FarsiMessageBox("خطا", "مجوز تغییر اطلاعات این فرم به شما داده نشده است. به نگهدارنده سیستم مراجعه نمایید.")
                                Exit Sub
                            End If
                        End If
                    End If

                    ' Under coding method 5 a temporary save cannot keep a code. A non-empty
                    ' value, including the quoted literal "''", needs confirmation, and then the
                    ' Code control is blanked before Save writes the row.
                    If CodingMethodTypeID = 5 Then
                        Me.getValueOfControl(Me.ControlWhoseColumnName("Code"), Number, codeValue, ColName, msgResult)
                        If codeValue <> "" AndAlso codeValue <> "''" Then
                            If Confirm("هشدار", "این عمل موجب از بین رفتن کد می شود. آیا از ثبت موقت اطمینان دارید؟") = enumYesNo.No Then Exit Sub
                            Me.ControlWhoseColumnName("Code").Text = ""
                        End If
                    End If

                    If Not Save(CType(bti(Index), DevComponents.DotNetBar.ButtonItem)) Then Exit Sub

                    DoExtendedWork(CType(bti(Index), DevComponents.DotNetBar.ButtonItem))

                    If ProcessInstanceID > 0 Then
                        MakeModelStep(ProcessInstanceID, DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - InStr(1, CurWhereClause, "="))), FormID)
                    End If
                    AutoCreateWork()
                    ' Here SavedByUser is set after AutoCreateWork, whereas the other save
                    ' branches set it right after Save and DoExtendedWork.
                    SavedByUser = True


                End If

                'Final Save
            Case 7
                If Not CheckUserPermission(FormID, FormActionsEnum.faFinalSave) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    If formMode = FormStatus.Edit Then
                        Dim ind As Integer
                        Dim RecID As Integer = 0
                        ind = InStr(1, CurWhereClause, "=")
                        RecID = DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - ind))
                        If RecID > 0 Then
                            If DataHub.spBelrovioCanFormBeEdited(UserSession.PositionID, RecID, FormID) <> 0 Then
                                FarsiMessageBox("خطا", "مجوز تغییر اطلاعات این فرم به شما داده نشده است. به نگهدارنده سیستم مراجعه نمایید.")
                                Exit Sub
                            End If
                        End If
                    End If

                    ' Under coding method 5 a final save requires a code. Both "" and the quoted
                    ' empty literal "''" count as missing.
                    If CodingMethodTypeID = 5 Then
                        Me.getValueOfControl(Me.ControlWhoseColumnName("Code"), Number, codeValue, ColName, msgResult)
                        If codeValue = "" OrElse codeValue = "''" Then
                            FarsiMessageBox("خطا", "لطفاً مقدار کد را مشخص نمایید.")
                            Exit Sub
                        End If
                    End If

                    If Not Save(CType(bti(Index), DevComponents.DotNetBar.ButtonItem)) Then Exit Sub

                    DoExtendedWork(CType(bti(Index), DevComponents.DotNetBar.ButtonItem))

                    SavedByUser = True


                    If ProcessInstanceID > 0 Then
                        MakeModelStep(ProcessInstanceID, DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - InStr(1, CurWhereClause, "="))), FormID)
                    End If
                    AutoCreateWork()


                End If
                'Print
            Case 8
                If Not CheckUserPermission(FormID, FormActionsEnum.faPrint) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    ' Print (8) and PrintView (10) share the faPrint permission and both call
                    ' DoPrint with the same Index.
                    DoPrint(Index)
                End If
                'Search
            Case 9
                If Not CheckUserPermission(FormID, FormActionsEnum.faSearch) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    Search(Index)
                    ' The button is re-enabled after Search, so the search can be run again.
                    DirectCast(bti(Index), DevComponents.DotNetBar.ButtonItem).Enabled = True
                End If
                'PrintView
            Case 10
                If Not CheckUserPermission(FormID, FormActionsEnum.faPrint) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    DoPrint(Index)
                End If
                'CallComObject
            Case 11
                If Not CheckUserPermission(FormID, FormActionsEnum.faOtherCommand) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    CallComObject(Index)
                    ' The button is re-enabled after CallComObject returns.
                    btiX.Enabled = True
                End If
            Case 12 'AllocateNumber

                ' hasChecked records whether the allocation permission was already tested, so
                ' exactly one of faAllocateNumber or faOtherCommand is checked.
                Dim hasChecked As Boolean = False

                '#### چنانچه یکی از این سه حالت درست باشد،
                '#### ۱. یک تخصیص بدون ثبت
                '#### ۲. تخصیص شماره حسابداری در فرم سند حسابداری
                '#### ۳. اعتبار سنجی فیلد مرجع برای اسناد حسابداری
                '#### در هر صورت بررسی وضعیت جاری به عنوان عمل ثبت و یا امکانات دیگر چک می شود و بررسی مجوز عمل تخصیص شماره انجام نمی شود
                If IsCmdAllocateNumber(Index) Then
                    hasChecked = True
                    If Not CheckUserPermission(FormID, FormActionsEnum.faAllocateNumber) Then
                        FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                        Exit Sub
                    End If
                End If

                If hasChecked = False Then
                    'faOtherCommand هم چک می شود که در واقع اعتبار سنجی مرجع می باشد
                    If Not CheckUserPermission(FormID, FormActionsEnum.faOtherCommand) Then
                        FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                        Exit Sub
                    End If
                End If
                Dim strPrimaryKeyValue As String = ""
                ' The primary key value identifies the row to lock and unlock. It stays "" when no
                ' primary key control exists, and is then passed through DBVal.
                getPrimaryKeyControl(strPrimaryKeyValue)
                If IsCmdAllocateNumber(Index) Then
                    ' A nonzero result from spBelrovioLockForm means another user holds the
                    ' allocation lock on this row, so nothing runs.
                    If DataHub.spBelrovioLockForm(FormID, DBVal(strPrimaryKeyValue), UserSession.ID) <> 0 Then
                        FarsiMessageBox("خطا", "در حال حاضر فرد دیگری در حال تخصیص شماره می باشد.")
                        Exit Sub
                    End If
                End If

                ' The CallSp procedure runs only while the button is enabled. The lock taken above
                ' is released after it returns, in the same click.
                If (btiX.Enabled = True) Then RunStoredprocedure([Property](btiX.Tag, "CallSp"))
                If IsCmdAllocateNumber(Index) Then
                    DataHub.spBelrovioUnlockForm(FormID, DBVal(strPrimaryKeyValue), UserSession.ID)
                End If
                ' Once the form is in edit mode and CheckAssignCodeValue holds, the allocate
                ' button is disabled so the same number cannot be allocated twice.
                If formMode = FormStatus.Edit AndAlso CheckAssignCodeValue() Then
                    If IsCmdAllocateNumber(Index) Then
                        btiX.Enabled = False
                    End If
                End If

                'ChangeEnable
            Case 13
                If Not CheckUserPermission(FormID, FormActionsEnum.faOtherCommand) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    ' Despite its label, this branch only checks faOtherCommand and then passes
                    ' the Index to InvokeAccJournal.
                    InvokeAccJournal(Index)
                End If

            Case 16 '  Back to temporary save
                If Not CheckUserPermission(FormID, FormActionsEnum.faBackToTempSave) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    ' The same CurWhereClause parsing as the edit branch. A non-positive id skips
                    ' the edit check.
                    Dim id As Integer = 0
                    Dim ind As Integer
                    ind = InStr(1, CurWhereClause, "=")
                    id = DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - ind))
                    If id > 0 Then
                        If DataHub.spBelrovioCanFormBeEdited(UserSession.PositionID, id, FormID) <> 0 Then
                            FarsiMessageBox("خطا", " شما مجوز اصلاح اين اطلاعات را نداريد.")
                            Exit Sub
                        End If
                    End If
                    ' The whole revert, including the parameter lookup and the confirmation, runs
                    ' only while the button is enabled.
                    If btiX.Enabled = True Then
                        Dim UserID As Integer = -1
                        rs = DataHub.rssqlCommon1
                        Try
                            If rs.State <> ADORecordSetStates.adStateClosed Then rs.Close()
                            rs.Open("Select Value from tblBelrovioSystemParameters where ID=3354")
                            Dim LimitForcedMode As Integer
                            ' A missing parameter row counts as 0, which leaves the last-updater
                            ' restriction off.
                            If rs.RecordCount > 0 Then LimitForcedMode = Val(rs.Fields("Value").ToString()) Else LimitForcedMode = 0
                            rs.Close()
                            ' When the parameter is 1, only the user recorded as last updater in
                            ' tblBelrovioLog may revert the record.
                            If LimitForcedMode = 1 Then
                                If rs.State <> ADORecordSetStates.adStateClosed Then rs.Close()
                                rs.Open("select LastUpdaterUserID from tblBelrovioLog  where TableNAme='" & TableName & "' and ID=" & id)
                                ' When LimitForcedMode is 1 and tblBelrovioLog has no row for this
                                ' table and ID, UserID stays -1, never equals a session ID, and
                                ' the revert is refused.
                                If rs.RecordCount > 0 Then UserID = DBVal(rs.Fields("LastUpdaterUserID").ToString())
                                rs.Close()
                                If UserID <> UserSession.ID Then
                                    FarsiMessageBox("خطا", "این فرم توسط شخص دیگری ثبت قطعی شده است. بنابراین شما نمی توانید آن را به حالت موقت بازگردانید.")
                                    Exit Sub
                                End If
                            End If
                        Finally
                            If (rs IsNot Nothing) Then
                                rs.Dispose()
                            End If
                        End Try
                        If Confirm("پرسش", "آیا قصد بازگشت به حالت موقت دارید؟") = enumYesNo.Yes Then
                            ' CallSp and the reload run only when SendToTemporaryState returns
                            ' True. GotoEditMode then redisplays the row in its temporary state.
                            If SendToTemporaryState() Then

                                RunStoredprocedure([Property](btiX.Tag, "CallSp"))

                                getPrimaryKeyControl(KeyValue)

                                GotoEditMode(CurWhereClause)
                            End If

                        End If
                    End If


                End If

                'Cancel Commands
            Case 14
                ' The confirmation text depends on the mode: abandon the changes in edit mode, or
                ' clear the form otherwise.
                Dim str As String
                If formMode = FormStatus.Edit Then
                    str = "آیا برای انصراف اطمینان دارید؟"
                Else
                    str = "آیا برای پاک کردن اطلاعات فرم اطمینان دارید؟"
                End If
                If Confirm("هشدار", str) = enumYesNo.Yes Then
                    ' If this session has not saved the record, confirming deletes it through
                    ' DeleteRecord and ignores the result. After a save, the form is reloaded or
                    ' reset instead.
                    If Not SavedByUser Then
                        Dim ScreenNo As Integer = 0, msg As String = ""
                        DeleteRecord(ScreenNo, msg)
                        GotoNewMode()
                    Else
                        If formMode = FormStatus.Edit Then
                            GotoEditMode(CurWhereClause)
                        Else
                            GotoNewMode()
                        End If
                    End If
                End If
                ' The cancel button is disabled whether the user confirmed or not.
                btiX.Enabled = False
                'Events
            Case 15
                If Not CheckUserPermission(FormID, FormActionsEnum.faEvents) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    ' This branch only checks faEvents and keeps the button enabled; it performs
                    ' no other action.
                    DirectCast(bti(Index), DevComponents.DotNetBar.ButtonItem).Enabled = True
                End If
            Case 17 ' Save and Run Stored Procedure
                If Not CheckUserPermission(FormID, FormActionsEnum.faSave) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    If formMode = FormStatus.Edit Then
                        Dim ind As Integer
                        Dim RecID As Integer = 0
                        ind = InStr(1, CurWhereClause, "=")
                        RecID = DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - ind))
                        If RecID > 0 Then
                            If DataHub.spBelrovioCanFormBeEdited(UserSession.PositionID, RecID, FormID) <> 0 Then
                                FarsiMessageBox("خطا", "مجوز تغییر اطلاعات این فرم به شما داده نشده است. به نگهدارنده سیستم مراجعه نمایید.")
                                Exit Sub
                            End If
                        End If
                    End If


                    ' Unlike operation 5, the stored procedure runs before DoExtendedWork and
                    ' AutoCreateWork. GotoEditMode then reloads the saved row so its displayed
                    ' values reflect those changes.
                    If Not Save(CType(bti(Index), DevComponents.DotNetBar.ButtonItem)) Then Exit Sub


                    SavedByUser = True
                    RunStoredprocedure([Property](btiX.Tag, "CallSP"))
                    DoExtendedWork(CType(bti(Index), DevComponents.DotNetBar.ButtonItem))
                    AutoCreateWork()
                    GotoEditMode(CurWhereClause)

                End If
            Case 18 ' Temporary Save and Call Stored Procedure
                If Not CheckUserPermission(FormID, FormActionsEnum.faTempSave) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    If formMode = FormStatus.Edit Then
                        Dim ind As Integer
                        Dim RecID As Integer = 0
                        ind = InStr(1, CurWhereClause, "=")
                        RecID = DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - ind))
                        If RecID > 0 Then
                            If DataHub.spBelrovioCanFormBeEdited(UserSession.PositionID, RecID, FormID) <> 0 Then
                                FarsiMessageBox("خطا", "مجوز تغییر اطلاعات این فرم به شما داده نشده است. به نگهدارنده سیستم مراجعه نمایید.")
                                Exit Sub
                            End If
                        End If
                    End If

                    ' Same order as operation 17, but under the temporary-save permission and
                    ' without clearing the Code value.
                    If Not Save(CType(bti(Index), DevComponents.DotNetBar.ButtonItem)) Then Exit Sub


                    SavedByUser = True
                    RunStoredprocedure([Property](btiX.Tag, "CallSp"))
                    DoExtendedWork(CType(bti(Index), DevComponents.DotNetBar.ButtonItem))
                    AutoCreateWork()
                    GotoEditMode(CurWhereClause)

                End If
            Case 19 ' Save Final Save and Call Stored Procedure
                If Not CheckUserPermission(FormID, FormActionsEnum.faFinalSave) Then
                    FarsiMessageBox("خطا", "شما مجوز انجام این عمل را در اختیار ندارید. به نگهدارنده سیستم مراجعه نمایید.")
                Else
                    If formMode = FormStatus.Edit Then
                        Dim ind As Integer
                        Dim RecID As Integer = 0
                        ind = InStr(1, CurWhereClause, "=")
                        RecID = DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - ind))
                        If RecID > 0 Then
                            If DataHub.spBelrovioCanFormBeEdited(UserSession.PositionID, RecID, FormID) <> 0 Then
                                FarsiMessageBox("خطا", "مجوز تغییر اطلاعات این فرم به شما داده نشده است. به نگهدارنده سیستم مراجعه نمایید.")
                                Exit Sub
                            End If
                        End If
                    End If
                    ' Operation 19 combines the coding-method-5 code requirement of operation 7
                    ' with the post-save order of operation 17.
                    If CodingMethodTypeID = 5 Then
                        Me.getValueOfControl(Me.ControlWhoseColumnName("Code"), Number, codeValue, ColName, msgResult)
                        If codeValue = "" OrElse codeValue = "''" Then
                            FarsiMessageBox("خطا", "لطفاً مقدار کد را مشخص نمایید.")
                            Exit Sub
                        End If
                    End If

                    If Not Save(CType(bti(Index), DevComponents.DotNetBar.ButtonItem)) Then Exit Sub
                    SavedByUser = True
                    RunStoredprocedure([Property](btiX.Tag, "CallSp"))
                    DoExtendedWork(CType(bti(Index), DevComponents.DotNetBar.ButtonItem))
                    AutoCreateWork()
                    GotoEditMode(CurWhereClause)

                End If
            Case 20 'صدور مرسوله ورودي انبار
                ' Operations 20 and 21 hand the Index straight to their inventory routines.
                CallInvEnter(Index)
            Case 21 'صدور مرسوله موقت خروج از انبار
                CallInventoryExitForm(Index)
            Case 25
                'آیا پارامتر نیاز داشته است که آن پارامتر به شکل یک فیلد ذخیره شده باشد
                If [Property](btiX.Tag, "ParameterValuestring") <> "" Then
                    Dim parmValue As Integer = DBVal(GetParamterValueStr([Property](btiX.Tag, "ID"), "int"))
                    ' Colons are turned into "&". For example, "a=1:b=2" becomes "a=1&b=2" before
                    ' it is passed to frmFlex.View.
                    Dim ParmValueStr As String = Replace(GetParamterValueStr([Property](btiX.Tag, "ParameterValuestring"), "string"), ":", "&")
                    Dim str1 As String = Replace(GetParamterValueStr([Property](btiX.Tag, "InvokedValueString"), "string"), ":", "&")
                    ' The frmFlex instance reuses this form's OLE connection string, so it reads
                    ' from the same database.
                    Dim frm As New frmFlex
                    frm.OLEConnectionString = Me.OLEConnectionString
                    frm.View(parmValue, ParmValueStr, str1)

                End If
        End Select
        '############################ End Running Item Command ###############################


    End Sub


    ''' <summary>
    ''' Moves the current record back to the temporary state. It clears its Code, optionally
    ''' renumbers later codes, updates the log, and then runs spBelrovioBackToTempState. It returns
    ''' False when there is no Code control or no primary key control, and True otherwise, including
    ''' when rowCode evaluates to -1 and nothing is changed.
    ''' </summary>
    Private Function SendToTemporaryState() As Boolean

        Dim str1 As String = "", rowId As Integer = 0, rowCode As String, arr As ArrayList

        ' The flag is cleared first, so it is already False even on the early False returns below.
        IsFormFinalSaved = False
        Dim cCode As Control = Me.ControlWhoseColumnName("Code")

        If cCode Is Nothing Then Return False
        ' rowCode is the current value of the Code control, located through the ControlID in that
        ' control's Tag.
        rowCode = ControlValue(DBVal([Property](cCode.Tag, "ControlID")))

        If DBVal(rowCode) <> -1 Then
            Dim rs As ADORecordSet = DataHub.rssqlDynamic
            Try
                If rs.State <> ADORecordSetStates.adStateClosed Then rs.Close()
                ' Sets Code to NULL for the row selected by CurWhereClause, which is the row on
                ' screen.
                rs.Open("Update " & TableName & " Set Code = NULL Where " & CurWhereClause)
                ' The renumbering step applies only when this form type's CodingMethodTypeID is 1,
                ' with NULL treated as 1 by isnull.
                DataHub.rssqlCommon2.Open("Select ID from tblBelrovioFormType Where isnull(CodingMethodTypeID,1)=1 and ID=" & FormID)
                If DataHub.rssqlCommon2.RecordCount > 0 Then
                    If rs.State <> ADORecordSetStates.adStateClosed Then rs.Close()
                    ' Closes the gap left by the cleared code: every non-null code greater than
                    ' this row's code drops by one. For example, clearing 7 turns 8 and 9 into 7
                    ' and 8.
                    rs.Open("Update " & TableName & " Set Code = convert(varchar, convert(int, Code)-1)" & _
                            " Where code is not null and convert(int, code) > convert(int, " & CLng(DBVal(rowCode)).ToString() & ")")
                End If
                DataHub.rssqlCommon2.Close()

                ' The primary key lookup happens after the Code updates have already been issued.
                If Not getPrimaryKeyControl(str1) Then
                    Return False
                End If
                rowId = DBVal(str1)
                ' The log table is updated before spBelrovioBackToTempState runs. The procedure takes
                ' FormID, row ID and user ID in that order.
                UpdateLogTable()
                arr = New ArrayList
                arr.Add(FormID)
                arr.Add(rowId)
                arr.Add(UserSession.ID)
                DataHub.RunSP("spBelrovioBackToTempState", arr)

            Finally
                ' rssqlDynamic is disposed on every path out of the Try, including the Return
                ' False.
                If (rs IsNot Nothing) Then
                    rs.Dispose()
                End If
            End Try


        End If


        Return True


    End Function

    ''' <summary>
    ''' Scans the form's direct child controls for the first non-label control flagged IsPrimaryKey
    ''' = 1 in its Tag. It puts that control's value in KeyValue and returns True. Controls nested
    ''' inside containers are not visited by Me.Controls. If nothing matches, KeyValue is "" and the
    ''' result is False.
    ''' </summary>
    Private Function getPrimaryKeyControl(ByRef KeyValue As String) As Boolean
        KeyValue = ""
        Dim i As Integer = 0
        For Each ctl As Control In Me.Controls
            ' Labels can carry the same Tag as the field they describe, so names starting with
            ' "lbl" (any case) are skipped.
            If DBVal([Property](ctl.Tag.ToString, "IsPrimaryKey")) = 1 AndAlso LCase(Strings.Left(ctl.Name, 3)) <> "lbl" Then
                KeyValue = ControlValue(DBVal([Property](ctl.Tag.ToString, "ControlID")))
                i = i + 1
                ' The function returns on the first match, so only one primary key control is ever
                ' read.
                If i > 0 Then Return True
            End If
        Next
        Return False
    End Function


End Class
End Namespace
