' After a form record is saved, this code drives its workflow and posting. It can close the form
' when the work item's step is automatic. It posts accounting and inventory documents through
' stored procedures and links each posted document back to the form. It writes the change log and
' moves the work item on to its next steps. The methods share form fields (FormID, TableName,
' ProcessInstanceID, CurWhereClause, NextStepProcessArray, ProcessStepIDs) and a few shared
' DataHub recordsets, which are reused one query after another, so each is closed before its
' Source is changed and it is opened again. DoExtendedWork and DoExtendedRelatedForms work as a
' pair, and MakeModelStep is what fills ProcessStepIDs.
Option Strict Off
Option Explicit On

Namespace Forms

Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form

#Region " Declare "

    ' Controls

    '' DataEnvironment Class

    ' Process

#End Region


#Region " Functions (Others) "

    ''' <summary>
    ''' Closes the form when the workflow step for this record is automatic. It first looks up the
    ''' step the record's work row currently sits on. If there is no such row, it falls back to the
    ''' process's first step. In every other case the form stays open.
    ''' </summary>
    Private Sub AutoCreateWork()
        Dim WhereID As String = ""

        ' Needs a positive ProcessInstanceID and at least one entry in BelrovioCWork; otherwise
        ' nothing is queried.
        If Not (ProcessInstanceID > 0 AndAlso BelrovioCWork.Count > 0) Then
            Exit Sub
        End If

        ' The Boolean result of getPrimaryKeyControl is ignored here, so WhereID goes to DBVal
        ' whether or not a key control was found.
        getPrimaryKeyControl(WhereID)
        Dim WhereFormID As Integer = DBVal(WhereID)

        ' isnull turns a null IsAutomatic into 0 so that the CBool test below gets a value. The
        ' work row is matched on form type, record ID and process instance together.
        DataHub.rssqlCommand3.Source = "Select isnull(IsAutomatic,0) as IsAutomatic from tblKGProcessSteps Where ID in (Select CurrentProcessStepID from tblBelrovioWFWork Where FormTypeID = " & FormID & " and FormID = " & WhereFormID & " and ProcessInstanceID=" & ProcessInstanceID & ")"
        DataHub.rssqlCommand3.Open()

        ' No row means this record has no work row in this instance yet, or its current step is
        ' missing from tblKGProcessSteps.
        If DataHub.rssqlCommand3.RecordCount = 0 Then
            DataHub.rssqlCommand3.Close()
            ' The correlated subquery keeps, within the instance's process, only the step of type
            ' 3 with the smallest ID. MakeModelStep treats that same step as the process's first
            ' step.
            DataHub.rssqlCommand3.Source = "Select isnull(IsAutomatic,0) as IsAutomatic from tblKGProcessSteps Where (StepTypeID=3) and ID =(Select min(ID) from tblKGProcessSteps a Where a.ProcessID=tblKGProcessSteps.ProcessID and (a.StepTypeID=3)) and ProcessID in (Select ProcessID from tblKGProcessInstances Where ID = " & ProcessInstanceID & ")"
            DataHub.rssqlCommand3.Open()

            If DataHub.rssqlCommand3.RecordCount = 0 Then
                DataHub.rssqlCommand3.Close()
                Exit Sub
            End If

            ' CBool on the field text accepts either numeric text or True/False text. A zero or
            ' false value leaves the form open.
            If Not [Cbool](DataHub.rssqlCommand3.Fields("IsAutomatic").ToString) Then
                DataHub.rssqlCommand3.Close()
                Exit Sub
            End If

            DataHub.rssqlCommand3.Close()
            ' The recordset is closed before Me.Close, so the shared command recordset is not left
            ' open when the form goes away.
            Me.Close()
            Exit Sub
        End If

        If Not [Cbool](DataHub.rssqlCommand3.Fields("IsAutomatic").ToString) Then
            DataHub.rssqlCommand3.Close()
            Exit Sub
        End If

        DataHub.rssqlCommand3.Close()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Posts the accounting document and then the inventory documents for the saved record. It does
    ''' so only for the button's operation types handled here. Failures are shown to the user
    ''' through FormError.DisplayError rather than returned, and each successful posting is linked
    ''' to this form through DoExtendedRelatedForms.
    ''' </summary>
    Private Function DoExtendedWork(ByVal btn As DevComponents.DotNetBar.ButtonItem) As Boolean
        Dim mDoc As String = ""
        Dim RecordID As Integer

        ' The double negative means the posting block runs only when OperationTypeID is 7 or 19.
        ' For example, 19 enters the block and 8 skips it.
        If Not (DBVal([Property](btn.Tag, "OperationTypeID")) <> 7 AndAlso DBVal([Property](btn.Tag, "OperationTypeID")) <> 19) Then

            ' Utility ------------------------------------------------------------
            Dim ACIRecordID As Integer
            Dim FindCntl As Control
            Dim ACIExists As Boolean

            ' The syscolumns probe checks for a column named AffectOnAccountingSystem anywhere in
            ' the database. The tblBelrovioFormType query that follows runs only if that column
            ' exists.
            ACIExists = True
            Using rsCommon As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
                With rsCommon
                    .Open("select ID from syscolumns where  name like 'AffectOnAccountingSystem'")
                    If .RecordCount = 0 Then
                        ACIExists = False
                    End If
                    .Close()
                    If ACIExists = True Then
                        ' Accounting posting happens only for form types flagged
                        ' AffectOnAccountingSystem=1.
                        .Open("Select ID from tblBelrovioFormType Where ID=" & FormID & " and AffectOnAccountingSystem=1")
                        If .RecordCount = 0 Then
                            .Close()
                        Else
                            .Close()

                            ' The record ID is read from the control bound to column ID, through
                            ' that control's ControlID tag. If there is no such control, posting
                            ' is skipped without a message.
                            FindCntl = ControlWhoseColumnName("ID")
                            If FindCntl IsNot Nothing Then
                                ACIRecordID = DBVal(ControlValue(DBVal([Property](FindCntl.Tag, "ControlID"))))
                                ' End Utility --------------------------------------------------------

                                FormExecuter.Classes.Err.Clear()
                                ' The record's existing tblACITrans rows are removed before
                                ' spACIAutoTrans runs, so the rows from an earlier save do not
                                ' remain beside the new ones.
                                DataHub.rssqlDynamic.Source = "Delete tblACITrans Where FormTypeID=" & FormID & " and FormID=" & ACIRecordID
                                DataHub.rssqlDynamic.Open()

                                ' A return value of -1 gets its own message, separate from the one
                                ' for an error raised through Err. Only when neither happens is
                                ' the accounting table linked to the form.
                                Dim ret As Integer = DataHub.spACIAutoTrans(ACIRecordID, FormID, Classes.UserSession.ID)
                                If (ret = -1) Then
                                    FormExecuter.Classes.FormError.DisplayError(FormExecuter.Classes.Err.Number, "اشکال در تراز نشدن بدهکار و بستانکار سند حسابداری.", FormExecuter.Classes.Err.Description, "خطا")
                                ElseIf FormExecuter.Classes.Err.Number <> 0 Then
                                    FormExecuter.Classes.FormError.DisplayError(FormExecuter.Classes.Err.Number, "ثبت سند مالی مربوط به این فرم با اشکال مواجه شد.", FormExecuter.Classes.Err.Description, "خطا")
                                Else
                                    ' Passing True selects the branch of DoExtendedRelatedForms
                                    ' that inserts the link and the log row.
                                    DoExtendedRelatedForms(FormID, ACIRecordID, TableName, "tblACITrans", True)
                                End If
                            End If
                        End If
                    End If
                End With
            End Using

            ' End --------------------------------------------------------------------

            'INVENTORY
            ' Utility
            Dim ExistF As Boolean
            Dim FindC As Control

            ExistF = True
            Using rsCommon As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
                With rsCommon
                    ' The same schema probe as above, this time for HaveInventoryInfection. No
                    ' per-form-type flag is checked here, so whenever the column exists somewhere,
                    ' every form that has an ID control gets inventory posting.
                    .Open("select ID from syscolumns where  name like 'HaveInventoryInfection'")
                    If .RecordCount = 0 Then
                        ExistF = False
                    End If
                    .Close()
                    If ExistF = True Then
                        ' Utility
                        FindC = ControlWhoseColumnName("ID")
                        If FindC IsNot Nothing Then
                            RecordID = DBVal(ControlValue(DBVal([Property](FindC.Tag, "ControlID"))))
                            ' End Utility

                            FormExecuter.Classes.Err.Clear()
                            DataHub.spInvAutoDoc(RecordID, FormID, mDoc)
                            ' Err was cleared just before spInvAutoDoc, so a nonzero number here
                            ' comes from the inventory posting.
                            If FormExecuter.Classes.Err.Number <> 0 Then
                                FormExecuter.Classes.FormError.DisplayError(FormExecuter.Classes.Err.Number, "ثبت اسناد انبار مربوط به این فرم با اشکال مواجه شد.", FormExecuter.Classes.Err.Description, "خطا")
                            Else
                                ' Both inventory tables are passed. DoExtendedRelatedForms adds a
                                ' link only for a table that holds a row for this form, so only
                                ' the receipt or issue that actually exists gets linked.
                                DoExtendedRelatedForms(FormID, RecordID, TableName, "tblInvEnter", True)
                                DoExtendedRelatedForms(FormID, RecordID, TableName, "tblInvExit", True)
                            End If
                        End If
                    End If
                End With
            End Using
        End If

        ' Returns True on every path, including failed postings and skipped operation types.
        Return True
    End Function

    ''' <summary>
    ''' This records the save in the change log through spBelrovioUpdateLOG. It does nothing when there
    ''' is no primary key value.
    ''' </summary>
    Private Sub UpdateLogTable()
        Dim RecordID As Integer
        Dim MyBelrovioSP As ArrayList
        Dim WhereID As String = ""

        If Not getPrimaryKeyControl(WhereID) Then Exit Sub
        RecordID = DBVal(WhereID)

        ' The command recordset is closed only when it is not already in the closed state, so it
        ' is free after this point.
        If DataHub.rssqlCommand3.State <> FormExecuter.Classes.ADORecordSetStates.adStateClosed Then DataHub.rssqlCommand3.Close()

        Try
            ' The stored procedure takes its arguments by position: form type, record ID, then
            ' user ID.
            MyBelrovioSP = New ArrayList
            MyBelrovioSP.Add(FormID)
            MyBelrovioSP.Add(RecordID)
            MyBelrovioSP.Add(Classes.UserSession.ID)
            DataHub.RunSP("spBelrovioUpdateLOG", MyBelrovioSP)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Sets the form's ProcessInstanceID from the workflow work row of the record named in
    ''' CurWhereClause. The result is -1 when no row with a current step exists, which makes
    ''' AutoCreateWork exit at its guard.
    ''' </summary>
    Private Sub FindProcessInstanceID(ByVal FormTypeID As Integer, ByVal WhereID As String)

        Dim ProcessInstanceID_L As Integer = -1
        Dim FinalID As Integer

        ' Takes the text after the first "=" in CurWhereClause. For "ID=125", InStr gives 3 and
        ' Len gives 6, so Right keeps 3 characters, "125". Without an "=", InStr gives 0 and the
        ' whole clause goes to DBVal.
        FinalID = DBVal(Strings.Right(CurWhereClause, Len(CurWhereClause) - InStr(1, CurWhereClause, "=")))

        If DataHub.rssqlBelrovioFormSecurePositions.State = FormExecuter.Classes.ADORecordSetStates.adStateOpen Then DataHub.rssqlBelrovioFormSecurePositions.Close()
        ' Only work rows that have a current step count. If several rows match, the first one
        ' returned is used.
        DataHub.rssqlBelrovioFormSecurePositions.Source = "select ProcessInstanceID from tblBelrovioWFWork where FormID=" & FinalID & " and formtypeID=" & FormTypeID & " and CurrentProcessStepID is  not null "
        DataHub.rssqlBelrovioFormSecurePositions.Open()
        If DataHub.rssqlBelrovioFormSecurePositions.RecordCount <= 0 Then
            ProcessInstanceID_L = -1
        Else
            ProcessInstanceID_L = DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("ProcessInstanceID").ToString())
        End If
        DataHub.rssqlBelrovioFormSecurePositions.Close()


        ' The field is overwritten even when the result is -1, which replaces any earlier instance
        ' ID.
        ProcessInstanceID = ProcessInstanceID_L
    End Sub

    ''' <summary>
    ''' Finds or creates this record's work row, moves it off the process's first step, and computes
    ''' the steps it can go to next. The results are left in NextStepProcessArray and in
    ''' ProcessStepIDs as comma-separated IDs. Inside this method FormID is the parameter, which
    ''' hides the form's field of the same name.
    ''' </summary>
    Private Sub MakeModelStep(ByVal inProcessInstanceID As Integer, ByVal FormID As Integer, ByVal FormTypeID As Integer)
        ' Despite its name, this holds the ProcessID read from the instance row, and it stays 1
        ' when the instance is not found.
        Dim StartProcessStepID As Integer = 1
        ' Stays -1 when the process has no step of type 3. That -1 is then written as the new work
        ' row's current step.
        Dim MFirstStepID As Integer = -1
        Dim BelrovioWFWorkID As Integer
        Dim IsFirstClick As Boolean = False
        Dim MCurrentProcessStepID As Integer = -1

        Dim counter1 As Integer
        Dim pnext As processNext
        Dim result As String
        Dim ppos As Integer

        Dim WithoutConditionsProcessStepIDs As String
        Dim spacePos As Integer
        Dim tmppos As Integer

        BelrovioWFWorkID = -1
        MCurrentProcessStepID = -1

        Using rsSecure As FormExecuter.Classes.ADORecordSet = DataHub.rssqlBelrovioFormSecurePositions
            With rsSecure
                If .State = FormExecuter.Classes.ADORecordSetStates.adStateOpen Then .Close()
                ' This reads the instance row for inProcessInstanceID, the ID passed in.
                .Source = "select ProcessID from tblKGProcessInstances where ID=" & inProcessInstanceID
                .Open()
                If .RecordCount > 0 Then
                    StartProcessStepID = DBVal(.Fields("ProcessID").ToString())
                End If
                .Close()

                ' If several steps have type 3, the one with the lowest ID is used.
                .Source = "select top 1 ID as minID from tblKGProcessSteps where ProcessID= " & StartProcessStepID & " and StepTypeID =3 order by ID"
                .Open()
                If .RecordCount > 0 Then
                    MFirstStepID = DBVal(.Fields("minID").ToString())
                End If
                .Close()

                If .State = FormExecuter.Classes.ADORecordSetStates.adStateOpen Then .Close()
                ' The work row is matched on FormID and form type only, not on the instance. If
                ' several rows match, the first one returned wins.
                .Source = "select ID from tblBelrovioWFWork where FormID=" & FormID & " and formtypeID=" & FormTypeID
                .Open()
                If .RecordCount > 0 Then
                    BelrovioWFWorkID = DBVal(.Fields("ID").ToString())
                End If
                .Close()

                ' The form field is set before spBelrovioFlowWork is called, so the new work row
                ' carries this instance ID.
                ProcessInstanceID = inProcessInstanceID

                ' No existing work row means this is the record's first entry into the workflow.
                ' Only this branch creates the row and stamps the time.
                If BelrovioWFWorkID <= 0 Then
                    IsFirstClick = True

                    ' The time comes from the database server, not the client clock. The loop
                    ' finds the first ":" and walks back to the space before it. For the field
                    ' text "X 14:05:09", ppos is 5, spacePos stops at 2, and Right keeps 9 characters,
                    ' " 14:05:09".
                    DataHub.rssqlCommon2.Source = "select getDate() "
                    DataHub.rssqlCommon2.Open()
                    If DataHub.rssqlCommon2.RecordCount > 0 Then

                        ppos = InStr(1, DataHub.rssqlCommon2.Fields(0).ToString(), ":")
                        spacePos = ppos - 1

                        Do While spacePos > 1 AndAlso Mid(DataHub.rssqlCommon2.Fields(0).ToString(), spacePos, 1) <> " "
                            spacePos = spacePos - 1
                        Loop
                        gtcCurrentTime.SetTime(DateTime.Parse(Strings.Right(DataHub.rssqlCommon2.Fields(0).ToString(), Len(DataHub.rssqlCommon2.Fields(0).ToString()) - spacePos + 1)))

                    End If
                    DataHub.rssqlCommon2.Close()

                    ' The return value becomes the new work row's ID. The last argument is minutes
                    ' since midnight, so 14:05 gives 14 * 60 + 5 = 845.
                    BelrovioWFWorkID = DataHub.spBelrovioFlowWork(FormID, FormTypeID, datToday.EnglishDate, datToday.FarsiDate, "", Classes.UserSession.PositionID, Classes.UserSession.EmployeeID, Classes.UserSession.ID, Classes.UserSession.PositionID, datToday.EnglishDate, datToday.FarsiDate, ProcessInstanceID, gtcCurrentTime.Hour * 60 + gtcCurrentTime.Minute)
                    ' The new row starts on the first step. The advance logic below then sees that
                    ' the current step equals the first step and moves it on.
                    .Source = "Update tblBelrovioWFWork Set CurrentProcessStepID=" & MFirstStepID & " where ID=" & BelrovioWFWorkID & " "
                    .Open()
                End If
            End With
        End Using

        If IsFirstClick Then
            Using rsSecure As FormExecuter.Classes.ADORecordSet = DataHub.rssqlBelrovioFormSecurePositions
                With rsSecure
                    .Source = "Select * from tblBelrovioWFWork where ID=" & BelrovioWFWorkID
                    .Open()
                    If .RecordCount > 0 Then
                        ' The row is read once, before both calls, so the second call passes the
                        ' same field values as the first and not any values the first call
                        ' changed. Empty date fields are sent as "1900/01/01". This call passes 41
                        ' in its action slot.
                        DataHub.spBelrovioUpdateWork(DBVal(.Fields("ID").ToString()), _
                                                      DBVal(.Fields("IsRead").ToString()), _
                                                      1, _
                                                      DBVal(.Fields("CurrentPositionID").ToString()), _
                                                      DBVal(.Fields("PrevPositionID").ToString()), _
                                                      DBVal(.Fields("PriorityID").ToString()), _
                                                      0, _
                                                      DBVal(.Fields("ReplyTime").ToString()), _
                                                      1, _
                                                       "1900/01/01", _
                                                      "", _
                                                      DBVal(.Fields("FollowUpPositionID").ToString()), _
                                                      -1, _
                                                      -1, _
                                                      IIf(.Fields("FollowUpDeadlineDate").ToString() <> "", .Fields("FollowUpDeadlineDate").ToString(), "1900/01/01"), _
                                                      .Fields("FarsiFollowUpDeadlineDate").ToString(), _
                                                      Classes.UserSession.PositionID, _
                                                      Classes.UserSession.EmployeeID, _
                                                      Classes.UserSession.ID, _
                                                      -1, -1, -1, _
                                                      -1, _
                                                      -1, _
                                                      -1, _
                                                      41, _
                                                      datToday.EnglishDate.ToString(), _
                                                      datToday.FarsiDate.ToString(), _
                                                      .Fields("Note").ToString(), _
                                                      IIf(.Fields("LastReceiveDate").ToString() <> "", .Fields("LastReceiveDate").ToString(), "1900/01/01"), _
                                                      .Fields("FarsiLastReceiveDate").ToString(), _
                                                      DBVal(.Fields("CollectEndWorkID").ToString()), _
                                                      DBVal(.Fields("FormID").ToString()), _
                                                      DBVal(.Fields("formtypeID").ToString()), _
                                                      gtcCurrentTime.Hour * 60 + gtcCurrentTime.Minute _
                                                     )


                        ' Identical to the call above except for the value 42 in the same slot,
                        ' and it runs after the 41 call.
                        DataHub.spBelrovioUpdateWork(DBVal(.Fields("ID").ToString()), _
                                                      DBVal(.Fields("IsRead").ToString()), _
                                                      1, _
                                                      DBVal(.Fields("CurrentPositionID").ToString()), _
                                                      DBVal(.Fields("PrevPositionID").ToString()), _
                                                      DBVal(.Fields("PriorityID").ToString()), _
                                                      0, _
                                                      DBVal(.Fields("ReplyTime").ToString()), _
                                                      1, _
                                                       "1900/01/01", _
                                                      "", _
                                                      DBVal(.Fields("FollowUpPositionID").ToString()), _
                                                      -1, _
                                                      -1, _
                                                      IIf(.Fields("FollowUpDeadlineDate").ToString() <> "", .Fields("FollowUpDeadlineDate").ToString(), "1900/01/01"), _
                                                      .Fields("FarsiFollowUpDeadlineDate").ToString(), _
                                                      Classes.UserSession.PositionID, _
                                                      Classes.UserSession.EmployeeID, _
                                                      Classes.UserSession.ID, _
                                                      -1, -1, -1, _
                                                      -1, _
                                                      -1, _
                                                      -1, _
                                                      42, _
                                                      datToday.EnglishDate.ToString(), _
                                                      datToday.FarsiDate.ToString(), _
                                                      .Fields("Note").ToString(), _
                                                      IIf(.Fields("LastReceiveDate").ToString() <> "", .Fields("LastReceiveDate").ToString(), "1900/01/01"), _
                                                      .Fields("FarsiLastReceiveDate").ToString(), _
                                                      DBVal(.Fields("CollectEndWorkID").ToString()), _
                                                      DBVal(.Fields("FormID").ToString()), _
                                                      DBVal(.Fields("formtypeID").ToString()), _
                                                      gtcCurrentTime.Hour * 60 + gtcCurrentTime.Minute _
                                                     )
                    End If
                    ' Closes the same object as rsSecure, through its DataHub reference.
                    DataHub.rssqlBelrovioFormSecurePositions.Close()
                End With
            End Using
        End If


        'go to the next step by checking for the current step
        Using rsSecure As FormExecuter.Classes.ADORecordSet = DataHub.rssqlBelrovioFormSecurePositions
            With rsSecure
                '1   select the next step
                .Source = "select CurrentProcessStepID from tblBelrovioWFWork where ID=" & BelrovioWFWorkID
                .Open()
                If .RecordCount > 0 Then
                    MCurrentProcessStepID = DBVal(.Fields("CurrentProcessStepID").ToString())
                End If
                .Close()
                ' A row on the first step moves to the NextProcessStepID of the first next-step
                ' row returned, and that move is saved. Otherwise MFirstStepID is reused to hold
                ' the current step. With no next-step rows, the update writes the same step back.
                If MFirstStepID = MCurrentProcessStepID Then
                    .Source = "select NextProcessStepID from tblKGProcessNextSteps where ProcessStepID=" & MFirstStepID
                    .Open()
                    If .RecordCount > 0 Then
                        MFirstStepID = DBVal(.Fields("NextProcessStepID").ToString())
                    End If
                    .Close()
                    .Source = "Update tblBelrovioWFWork Set CurrentProcessStepID=" & MFirstStepID & " where ID=" & BelrovioWFWorkID & " "
                    .Open()
                Else
                    MFirstStepID = MCurrentProcessStepID
                End If

                '2   fill next steps
                .Source = "select NextProcessStepID, EntryConditionID, Sequence  from tblKGProcessNextSteps where ProcessStepID=" & MFirstStepID
                .Open()
                NextStepProcessArray_Count = 0
                NextStepProcessArray = New ArrayList
                If .RecordCount > 0 Then
                    NextStepProcessArray.Clear()
                    While Not .EOF
                        NextStepProcessArray_Count = NextStepProcessArray_Count + 1

                        pnext.NextProcessStepID = DBVal(.Fields("NextProcessStepID").ToString())
                        pnext.EntryConditionID = DBVal(.Fields("EntryConditionID").ToString())
                        pnext.Sequence = DBVal(.Fields("Sequence").ToString())

                        ' Every field of pnext is reset before it is added, so no condition data
                        ' carries over from the previous transition.
                        pnext.ConditionAlternatives.AbsoluteValue = ""
                        pnext.ConditionAlternatives.Description = ""
                        pnext.ConditionAlternatives.MaxValue = 0
                        pnext.ConditionAlternatives.MinValue = 0

                        pnext.ConditionDesc = ""
                        pnext.ConditionQueryStr = ""
                        pnext.ConditionTypeID = 0
                        pnext.ISHas = False
                        pnext.ProcessStepID = 0

                        NextStepProcessArray.Add(pnext)

                        .MoveNext()
                    End While
                End If
                .Close()
                '3   fill condition types
                For counter1 = 0 To NextStepProcessArray_Count - 1
                    ' ArrayList items are Object, and this assignment to pnext compiles because
                    ' Option Strict is Off. Each edited pnext is stored back at the same index.
                    pnext = NextStepProcessArray.Item(counter1)
                    ' A transition without a condition (ID 0 or less) is marked as taken. A
                    ' conditional one starts as not taken and loads its text from tblCondition,
                    ' where IsUserDecided is read as ConditionTypeID.
                    If pnext.EntryConditionID > 0 Then
                        pnext.ISHas = False
                        .Source = "select Name as Description,QrorQs AS QueryStr, IsUserDecided AS ConditionTypeID  from tblCondition where ID=" & pnext.EntryConditionID
                        .Open()
                        If .RecordCount > 0 Then
                            pnext.ConditionDesc = .Fields("Description").ToString()
                            pnext.ConditionQueryStr = .Fields("QueryStr").ToString()
                            pnext.ConditionTypeID = DBVal(.Fields("ConditionTypeID").ToString())
                        End If
                        .Close()
                    Else
                        pnext.ISHas = True
                    End If

                    NextStepProcessArray.Item(counter1) = pnext
                Next

                '4    fill condition types alternatives
                For counter1 = 0 To NextStepProcessArray_Count - 1
                    pnext = NextStepProcessArray.Item(counter1)
                    If pnext.EntryConditionID > 0 Then
                        ' The alternative is matched on both the condition and the transition's
                        ' Sequence, so transitions that share a condition can each test a
                        ' different value. With no match, AbsoluteValue stays empty and step 5
                        ' will not pass that transition.
                        .Source = "select AltText as Description,AbsoluteValue,MinValue,MaxValue from tblConditionAlternatives where ConditionID=" & CType(NextStepProcessArray.Item(counter1), processNext).EntryConditionID & " and Sequence=" & pnext.Sequence & " "
                        .Open()
                        If .RecordCount > 0 Then
                            pnext.ConditionAlternatives.Description = .Fields("Description").ToString()
                            pnext.ConditionAlternatives.AbsoluteValue = .Fields("AbsoluteValue").ToString()
                            pnext.ConditionAlternatives.MinValue = DBVal(.Fields("MinValue").ToString())
                            pnext.ConditionAlternatives.MaxValue = DBVal(.Fields("MaxValue").ToString())
                        End If
                        .Close()
                    End If
                    NextStepProcessArray.Item(counter1) = pnext
                Next

                '5. execute all queries
                result = ""
                For counter1 = 0 To NextStepProcessArray_Count - 1
                    ' Only conditions with ConditionTypeID 0 are evaluated here, so a user-decided
                    ' condition stays not taken in this list.
                    If CType(NextStepProcessArray.Item(counter1), processNext).EntryConditionID > 0 AndAlso CType(NextStepProcessArray.Item(counter1), processNext).ConditionTypeID = 0 Then
                        pnext = NextStepProcessArray.Item(counter1)

                        ' Replaces the session placeholders with the current user, employee and
                        ' position IDs. The Persian placeholder token is replaced with the FormID
                        ' parameter.
                        pnext.ConditionQueryStr = pnext.ConditionQueryStr.Replace(SQL_THIS_USER, Classes.UserSession.ID.ToString()).Replace(SQL_THIS_EMPLOYEE, Classes.UserSession.EmployeeID.ToString()).Replace(SQL_THIS_POSITION, Classes.UserSession.PositionID.ToString()).Replace("مشخصه شماره رايانه اي فرم", FormID.ToString())
                        NextStepProcessArray.Item(counter1) = pnext
                        If pnext.ConditionQueryStr.Contains("مشخصه شماره رايانه اي فرم") Then
                            tmppos = pnext.ConditionQueryStr.IndexOf("where ID")
                            pnext.ConditionQueryStr = Strings.Left(CType(NextStepProcessArray.Item(counter1), processNext).ConditionQueryStr, tmppos - 1) + " Where ID = " + FormID.ToString()
                            NextStepProcessArray.Item(counter1) = pnext
                        End If

                        ' The condition text runs as its own query, and only the first column of
                        ' its first row is used.
                        .Source = CType(NextStepProcessArray.Item(counter1), processNext).ConditionQueryStr
                        .Open()

                        ' If the query returns no rows, result is left empty for this condition.
                        If .RecordCount > 0 Then
                            ' The value is stored as the text of its DBVal number, which is the
                            ' form the CCur comparisons below expect.
                            result = DBVal(.Fields(0).ToString()).ToString
                        Else
                            result = ""
                        End If
                        .Close()
                        ' check values
                        pnext = NextStepProcessArray.Item(counter1)
                        ' A condition passes when the numeric result, shown as currency text,
                        ' equals AbsoluteValue. Failing that, it passes when the result lies in
                        ' the inclusive range MinValue to MaxValue, and -1 in either bound turns
                        ' the range test off. With Min 10 and Max 20, a result of 15 or 20 passes
                        ' and 21 does not. An empty AbsoluteValue or an empty result skips both tests.
                        If pnext.ConditionAlternatives.AbsoluteValue <> "" AndAlso result <> "" Then
                            ' Compare with AbsoluteValue
                            If [CCur](result).ToString() = pnext.ConditionAlternatives.AbsoluteValue Then
                                pnext.ISHas = True
                            Else
                                If pnext.ConditionAlternatives.MinValue <> -1 AndAlso pnext.ConditionAlternatives.MaxValue <> -1 Then
                                    ' compare with Current Conditionresulst
                                    If [CCur](result) >= pnext.ConditionAlternatives.MinValue AndAlso [CCur](result) <= pnext.ConditionAlternatives.MaxValue Then
                                        pnext.ISHas = True
                                    End If
                                    ' End - compare with Current Conditionresulst
                                End If
                            End If
                        End If
                        NextStepProcessArray.Item(counter1) = pnext
                    End If
                Next

                '6
                WithoutConditionsProcessStepIDs = ""
                ' Step 6 joins the target step IDs of all taken transitions. For example, taken
                ' transitions to 12 and 15 build ",12,15", and the leading comma is removed to
                ' give "12,15".
                For counter1 = 0 To NextStepProcessArray_Count - 1
                    If CType(NextStepProcessArray.Item(counter1), processNext).ISHas = True Then
                        WithoutConditionsProcessStepIDs = WithoutConditionsProcessStepIDs & "," & CType(NextStepProcessArray.Item(counter1), processNext).NextProcessStepID.ToString()
                    End If
                Next
                ' The double negative means the first character is removed only when it is a
                ' comma.
                If Not (Strings.Left(WithoutConditionsProcessStepIDs, 1) <> ",") Then
                    WithoutConditionsProcessStepIDs = Strings.Right(WithoutConditionsProcessStepIDs, Len(WithoutConditionsProcessStepIDs) - 1)
                End If
                ' When no transition is taken, the result falls back to the current step ID, so
                ' ProcessStepIDs is never empty, though it may be "-1".
                If WithoutConditionsProcessStepIDs = "" Then
                    WithoutConditionsProcessStepIDs = MFirstStepID.ToString()
                End If

                ProcessStepIDs = WithoutConditionsProcessStepIDs
            End With
        End Using

    End Sub
    ''' <summary>
    ''' Links the document in RelatedTable that belongs to a base form, or removes that link. With
    ''' ISCallFromDoSave False, it marks the document's log row as deleted, deletes its links in
    ''' both directions, and returns. With True, it inserts a link from the base form, creates a log
    ''' row if there is none yet, and then calls SearchLegalPos.
    ''' </summary>
    Private Sub DoExtendedRelatedForms(ByVal BaseformTypeID As Integer, _
                                      ByVal BaseformID As Integer, _
                                      ByVal BaseTableName As String, _
                                      ByVal RelatedTable As String, _
                                      ByVal ISCallFromDoSave As Boolean)
        Dim MformTypeID As Integer
        Dim MformID As Integer

        If ISCallFromDoSave = False Then
            Try
                Using rsCommon As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
                    With rsCommon
                        If .State = FormExecuter.Classes.ADORecordSetStates.adStateOpen Then .Close()

                        ' Finds the first RelatedTable row that points back to the base form; the
                        ' value is -1 when there is none.
                        .Source = "select ID from " & RelatedTable & " where FormID=" & BaseformID & " and FormTypeID=" & BaseformTypeID & " "
                        .Open()
                        If .RecordCount > 0 Then
                            MformID = DBVal(.Fields("ID").ToString())
                        Else
                            MformID = -1
                        End If
                        .Close()
                        ' The related table's form type comes from its master entry in
                        ' tblBelrovioTableFormRelationship.
                        .Source = "Select FormTypeID from tblBelrovioTableFormRelationship Where IsMaster=1 and TableName='" & RelatedTable & "'"
                        .Open()
                        If .RecordCount > 0 Then
                            MformTypeID = DBVal(.Fields("FormTypeID").ToString())
                        Else
                            MformTypeID = -1
                        End If
                        .Close()

                        If .State = FormExecuter.Classes.ADORecordSetStates.adStateOpen Then .Close()
                        ' The log is touched only for tables registered in tblBelrovioColumn with
                        ' a primary key column named ID, because log rows are keyed by that ID.
                        .Open("Select ID from tblBelrovioColumn Where TableName='" & RelatedTable & "' and Name='ID' and IsPrimaryKey=1")
                        If .RecordCount <> 0 Then
                            .Close()
                            .Open("Select ID from tblBelrovioLog where TableName = '" & RelatedTable & "' and ID = " & MformID)
                            If .RecordCount > 0 Then
                                .Close()
                                ' The log row is kept and stamped with the deleting user, the
                                ' server time and today's Farsi date, not removed.
                                .Source = "Update tblBelrovioLog Set DeleterUserID=" & Classes.UserSession.ID & " ,DeleteDate=GetDate() ,FarsiDeleteDate='" & datToday.FarsiDate & "' Where TableName = '" & RelatedTable & "' and ID = " & MformID
                                .Open()
                            Else
                                .Close()
                            End If
                        Else
                            .Close()
                        End If

                        ' Links are removed whether the record appears as the reference or the related
                        ' side.
                        .Source = "delete from  tblBelrovioRelatedForms where (ReferenceFormTypeID=" & MformTypeID & " and ReferenceFormID=" & MformID & " ) Or (RelatedformTypeID=" & MformTypeID & " and RelatedformID=" & MformID & " ) "
                        .Open()
                    End With
                End Using
            Catch
            End Try
            Exit Sub
        End If

        ' relations
        Using rsSecure As FormExecuter.Classes.ADORecordSet = DataHub.rssqlBelrovioFormSecurePositions
            With rsSecure
                If .State = FormExecuter.Classes.ADORecordSetStates.adStateOpen Then .Close()

                ' The lookup of the related row and of its master form type is the same as in the
                ' removal branch above.
                .Source = "select ID from " & RelatedTable & " where FormID=" & BaseformID & " and FormTypeID=" & BaseformTypeID & " "
                .Open()
                If .RecordCount > 0 Then
                    MformID = DBVal(.Fields("ID").ToString())
                Else
                    MformID = -1
                End If
                .Close()
                .Source = "Select FormTypeID from tblBelrovioTableFormRelationship Where IsMaster=1 and TableName='" & RelatedTable & "'"
                .Open()
                If .RecordCount > 0 Then
                    MformTypeID = DBVal(.Fields("FormTypeID").ToString())
                Else
                    MformTypeID = -1
                End If
                .Close()

                ' A link is inserted only when both the related row and its form type were found,
                ' so an ID of -1 skips it. No check for an existing link is made here, so each
                ' call that gets this far adds a new row.
                If MformID > 0 AndAlso MformTypeID > 0 Then
                    .Open("insert into tblBelrovioRelatedForms(ReferenceFormTypeID,ReferenceFormID,RelatedformTypeID,RelatedformID) values (" & BaseformTypeID & "," & BaseformID & "," & MformTypeID & "," & MformID & ")")
                End If

                .Source = "Select ID from tblBelrovioColumn Where TableName='" & RelatedTable & "' and Name='ID' and IsPrimaryKey=1"
                .Open()
                If .RecordCount <> 0 Then
                    .Close()
                    ' The log row is created only once per related record; a row that already
                    ' exists is left as it is.
                    .Open("Select ID from tblBelrovioLog where TableName = '" & RelatedTable & "' and ID = " & MformID)
                    If .RecordCount = 0 Then
                        .Close()

                        If .State = FormExecuter.Classes.ADORecordSetStates.adStateOpen Then .Close()
                        ' Creator, last updater and final-save fields get the current user, the
                        ' server time and today's Farsi date. The ByLastUpdate and BackToTempState
                        ' fields start as null. Single quotes in the generated description are
                        ' doubled so the SQL string literal stays intact.
                        .Source = "Insert Into tblBelrovioLog(TableName,ID,FormTypeID,Description,CreatorUserID,CreateDate,FarsiCreateDate,LastUpdaterUserID,LastUpdateDate,FarsiLastUpdateDate,ByLastUpdaterUserID,ByLastUpdateDate,FarsiByLastUpdateDate,FinalSaveUserID,FinalSaveDate,FarsiFinalSaveDate,BackToTempStateUserID,BackToTempStateDate,FarsiBackToTempStateDate) " & _
                                  " Values ('" & RelatedTable & "', " & MformID & "," & MformTypeID & ",'" & Replace(GenerateDescription(MformTypeID, MformID), "'", "''") & "'," & _
                                  Classes.UserSession.ID & ",getdate(),'" & datToday.FarsiDate & "'," & _
                                  Classes.UserSession.ID & ",getdate(),'" & datToday.FarsiDate & "'," & _
                                  "Null,Null,Null," & _
                                  Classes.UserSession.ID & ",getdate(),'" & datToday.FarsiDate & "'," & _
                                  "null,null,null)"
                        .Open()
                    Else
                        .Close()
                    End If
                Else
                    .Close()
                End If
            End With
        End Using
        ' Runs after the Using block whether or not a link or a log row was written, even with
        ' MformID or MformTypeID equal to -1.
        Classes.DataLayout.SearchLegalPos(MformID, MformTypeID, Classes.UserSession.PositionID, Classes.UserSession.ID, 1, Classes.UserSession.ID, datToday.EnglishDate.ToShortDateString, datToday.FarsiDate, -1, "1900/01/01", "")

    End Sub

#End Region

End Class

End Namespace
