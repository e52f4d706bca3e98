' Builds a database session from one connection string and wraps named stored procedures for the
' form runtime. The constructor creates a SqlConnection, a DataLayout and eight ADORecordSet
' objects. Most other methods copy their arguments into a new ArrayList in a fixed order and pass
' it, with a procedure name, to DataLayout.RunStoredProcedure. Functions return that integer
' result and Subs discard it. Values travel by position, not by parameter name, so the Add order
' in each wrapper must match the procedure's parameter order. Two wrappers read an output value
' back from index 2 of that list after the call.
Namespace Classes
Public Class DataEnvironment
    ''' <summary>
    ''' Every member is built from the same string, in a fixed order. The string goes straight to
    ''' SqlClient.SqlConnection, so it must use SqlClient keywords; that constructor rejects
    ''' unsupported ones such as Provider with an ArgumentException. Any failure is rethrown as a
    ''' plain Exception that carries only the original message. A caller that catches a specific
    ''' type, such as ArgumentException, will therefore not match it.
    ''' </summary>
    Public Sub New(ByVal OLEConnectionString As String)
        Try
            ConnectionString = OLEConnectionString 'ConnectionString
            curConnection = New SqlClient.SqlConnection(ConnectionString)
            ' DataLayout receives the string, not curConnection; this class never passes its
            ' SqlConnection to DataLayout.
            curDataLayout = New DataLayout(ConnectionString)
            ' All eight recordsets receive the same curConnection reference. Whatever one of them
            ' does to that connection is seen by the others.
            rssqlHelpQuery = New ADORecordSet(curConnection) 'for call spHelpQueryByID !!
            rssqlCommon1 = New ADORecordSet(curConnection) 'for general queryes
            rssqlCommon2 = New ADORecordSet(curConnection) 'for general queryes
            rssqlValue = New ADORecordSet(curConnection) ' for save recordset
            rssqlDynamic = New ADORecordSet(curConnection)
            rssqlBelrovioFormSecurePositions = New ADORecordSet(curConnection) ' for spBelrovioFormSecurePositions
            rssqlCommand3 = New ADORecordSet(curConnection)
            rssqlResult = New ADORecordSet(curConnection)
        Catch e As Exception
            Throw New Exception(e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The recordset fields are public but are assigned only in the constructor. Replacing one from
    ''' outside changes it for every later user of this instance.
    ''' </summary>
    Public rssqlHelpQuery As ADORecordSet
    Public rssqlCommon1 As ADORecordSet
    Public rssqlCommon2 As ADORecordSet
    Public rssqlCommand3 As ADORecordSet
    Public rssqlValue As ADORecordSet
    Public rssqlDynamic As ADORecordSet
    Public rssqlBelrovioFormSecurePositions As ADORecordSet
    Public rssqlResult As ADORecordSet
    ''' <summary>
    ''' Kept as given. Changing it after construction does not affect curConnection or
    ''' curDataLayout, which were already built from the earlier value.
    ''' </summary>
    Public ConnectionString As String
    ''' <summary>
    ''' Every stored-procedure wrapper in this class goes through this single instance.
    ''' </summary>
    Private curDataLayout As DataLayout
    ''' <summary>
    ''' Created in the constructor but never opened in this class; opening and closing it is left to
    ''' its users.
    ''' </summary>
    Public curConnection As SqlClient.SqlConnection

    Function spSTKAutoEvents(ByVal FormID As Integer, ByVal FormTypeID As Integer) As Integer
        Return 0
    End Function

    Function spBelrovioUpdateTable() As Integer
        Return 0
    End Function
    ''' <summary>
    ''' General form of the wrappers below, where the caller builds the positional list. An
    ''' ArrayList is a reference type, so anything RunStoredProcedure writes into the list is
    ''' visible to the caller even without ByRef. ByRef matters only if the list object itself is
    ''' replaced.
    ''' </summary>
    Function RunSP(ByVal spName As String, ByRef values As ArrayList) As Integer
        Return curDataLayout.RunStoredProcedure(spName, values)
    End Function
    ''' <summary>
    ''' Sends UserID, then FormActivityID, and returns the procedure's integer unchanged. How that
    ''' number is read is decided by the procedure, not here.
    ''' </summary>
    Function spBelrovioHasPermission(ByVal UserID As Integer, ByVal FormActivityID As Integer) As Integer
        Dim values As New ArrayList
        values.Add(UserID)
        values.Add(FormActivityID)
        Return curDataLayout.RunStoredProcedure("spBelrovioHasPermission", values)
    End Function

    ''' <summary>
    ''' The procedure name is written as spAciAutoTrans, cased differently from this method. The
    ''' three IDs are sent in signature order.
    ''' </summary>
    Function spACIAutoTrans(ByVal FormID As Integer, ByVal FormTypeID As Integer, ByVal CreatorID As Integer) As Integer
        Dim values As New ArrayList
        values.Add(FormID)
        values.Add(FormTypeID)
        values.Add(CreatorID)
        Return curDataLayout.RunStoredProcedure("spAciAutoTrans", values)
    End Function

    ''' <summary>
    ''' FormID goes before FormTypeID, which is the order most wrappers here use.
    ''' spBelrovioUnlockForm, spBelrovioLockForm, spBelrovioCreateRelationship,
    ''' spBelrovioRelateForms and spBelrovioGenerateDescription send FormTypeID first instead.
    ''' </summary>
    Function spBelrovioIsFormAvailable(ByVal FormID As Integer, ByVal FormTypeID As Integer) As Integer
        Dim values As New ArrayList
        values.Add(FormID)
        values.Add(FormTypeID)
        Return curDataLayout.RunStoredProcedure("spBelrovioIsFormAvailable", values)
    End Function

    ''' <summary>
    ''' Sends the same three values in the same order as spACIAutoTrans, but to a different
    ''' procedure.
    ''' </summary>
    Function spACIAutoAllTransForm(ByVal FormID As Integer, ByVal FormTypeID As Integer, ByVal CreatorID As Integer) As Integer

        Dim values As New ArrayList
        values.Add(FormID)
        values.Add(FormTypeID)
        values.Add(CreatorID)
        Return curDataLayout.RunStoredProcedure("spACIAutoAllTransForm", values)

    End Function

    ''' <summary>
    ''' Runs spAddCaption, not a procedure named after this method. The Farsi word is first and the
    ''' English word second.
    ''' </summary>
    Function spInsertWordInDB(ByVal FarsiWord As String, ByVal EnglishWord As String) As Integer

        Dim values As New ArrayList
        values.Add(FarsiWord)
        values.Add(EnglishWord)
        Return curDataLayout.RunStoredProcedure("spAddCaption", values)

    End Function

    ''' <summary>
    ''' AssCode goes third, as a string, after the two form keys.
    ''' </summary>
    Function spBelrovioCodding(ByVal FormID As Integer, ByVal FormTypeID As Integer, ByVal AssCode As String) As Integer

        Dim values As New ArrayList
        values.Add(FormID)
        values.Add(FormTypeID)
        values.Add(AssCode)
        Return curDataLayout.RunStoredProcedure("spBelrovioCodding", values)

    End Function
    ''' <summary>
    ''' Message is input only. Nothing is read back from the list after the call, unlike
    ''' spOrganizationReplaceID, so any text the procedure produces is not returned to the caller.
    ''' </summary>
    Function spInvAutoDoc(ByVal FormID As Integer, ByVal FormTypeID As Integer, ByVal Message As String) As Integer

        Dim values As New ArrayList
        values.Add(FormID)
        values.Add(FormTypeID)
        values.Add(Message)
        Return curDataLayout.RunStoredProcedure("spInvAutoDoc", values)

    End Function
    Function spBelrovioAutomaticallyFlowWork(ByVal FormID As Integer, ByVal FormTypeID As Integer, ByVal CreateDateTime As DateTime, ByVal PVCreateDate As String, ByVal CreatorPositionID As Integer, ByVal CreatorEmployeeID As Integer, ByVal CreatorUserID As Integer, ByVal CurrentPositionID As Integer, ByVal LastReceiveDate As DateTime, ByVal PVLastReceiveDate As String) As Integer

        ' Ten values. Each date is sent twice: first as a DateTime, then as its PV-prefixed
        ' string. Both values of a pair must stay adjacent and in that order.
        Dim values As New ArrayList
        values.Add(FormID)
        values.Add(FormTypeID)
        values.Add(CreateDateTime)
        values.Add(PVCreateDate)
        values.Add(CreatorPositionID)
        values.Add(CreatorEmployeeID)
        values.Add(CreatorUserID)
        values.Add(CurrentPositionID)
        values.Add(LastReceiveDate)
        values.Add(PVLastReceiveDate)

        Return curDataLayout.RunStoredProcedure("spBelrovioAutomaticallyFlowWork", values)

    End Function

    Function spBelrovioMapForm(ByVal BaseFormID As Integer, ByVal BaseFormTypeID As Integer, ByVal DerivedFormTypeID As Integer, ByVal CreatorID As Integer, ByVal EmployeeId As Integer, ByVal PositionID As Integer, ByVal CreateDate As DateTime, ByVal PVCreateDate As String, ByVal Str As String) As Integer


        ' Nine values: the base form keys and the derived form type, then the creator, employee
        ' and position IDs, then the date pair, with Str last.
        Dim values As New ArrayList
        values.Add(BaseFormID)
        values.Add(BaseFormTypeID)
        values.Add(DerivedFormTypeID)
        values.Add(CreatorID)
        values.Add(EmployeeId)
        values.Add(PositionID)
        values.Add(CreateDate)
        values.Add(PVCreateDate)
        values.Add(Str)

        Return curDataLayout.RunStoredProcedure("spBelrovioMapForm", values)

    End Function

    ''' <summary>
    ''' 35 positional values. Here the dates (PauseDate, FollowUpDeadlineDate, EventDatetime,
    ''' LastReceiveDate) are String, not DateTime as in spBelrovioFlowWork, so callers supply their
    ''' text form. EventTime comes last, after FormID and FormTypeID.
    ''' </summary>
    Function spBelrovioUpdateWork(ByVal WorkID As Integer, ByVal IsRead As Integer, ByVal CanEdit As Integer, ByVal CurrentPositionID As Integer, ByVal PrevPositionID As Integer, ByVal PriorityID As Integer, ByVal SecurityLevelID As Integer, ByVal ResponseTime As Integer, ByVal StatusTypeID As Integer, ByVal PauseDate As String, ByVal PVPauseDate As String, ByVal FollowUpPositionID As Integer, ByVal FollowUpEmployeeID As Integer, ByVal FollowUpUserID As Integer, ByVal FollowUpDeadlineDate As String, ByVal FollowUpPVDeadlineDate As String, ByVal FromPositionID As Integer, ByVal FromEmployeeID As Integer, ByVal FromUserID As Integer, ByVal ToPositionID As Integer, ByVal ToEmployeeID As Integer, ByVal ToUserID As Integer, ByVal OrderedByPositionID As Integer, ByVal OrderedByEmployeeID As Integer, ByVal OrderedByUserID As Integer, ByVal EventTypeID As Integer, ByVal EventDatetime As String, ByVal PVEventDate As String, ByVal Message As String, ByVal LastReceiveDate As String, ByVal PVLastReceiveDate As String, ByVal RndvEndWorkID As Integer, ByVal FormID As Integer, ByVal FormTypeID As Integer, ByVal EventTime As Integer) As Integer


        ' RndvEndWorkID sits between PVLastReceiveDate and FormID. Inserting or removing one Add
        ' anywhere shifts every later value into the wrong procedure parameter.
        Dim values As New ArrayList
        values.Add(WorkID)
        values.Add(IsRead)
        values.Add(CanEdit)
        values.Add(CurrentPositionID)
        values.Add(PrevPositionID)
        values.Add(PriorityID)
        values.Add(SecurityLevelID)
        values.Add(ResponseTime)
        values.Add(StatusTypeID)
        values.Add(PauseDate)
        values.Add(PVPauseDate)
        values.Add(FollowUpPositionID)
        values.Add(FollowUpEmployeeID)
        values.Add(FollowUpUserID)
        values.Add(FollowUpDeadlineDate)
        values.Add(FollowUpPVDeadlineDate)
        values.Add(FromPositionID)
        values.Add(FromEmployeeID)
        values.Add(FromUserID)
        values.Add(ToPositionID)
        values.Add(ToEmployeeID)
        values.Add(ToUserID)
        values.Add(OrderedByPositionID)
        values.Add(OrderedByEmployeeID)
        values.Add(OrderedByUserID)
        values.Add(EventTypeID)
        values.Add(EventDatetime)
        values.Add(PVEventDate)
        values.Add(Message)
        values.Add(LastReceiveDate)
        values.Add(PVLastReceiveDate)
        values.Add(RndvEndWorkID)
        values.Add(FormID)
        values.Add(FormTypeID)
        values.Add(EventTime)

        Return curDataLayout.RunStoredProcedure("spBelrovioUpdateWork", values)

    End Function
    Function spBelrovioGenerateDescription(ByVal FormTypeID As Integer, ByVal FormID As Integer, ByRef Description As String) As String

        Dim values As New ArrayList
        values.Add(FormTypeID)
        values.Add(FormID)
        values.Add(Description)

        ' The integer result of the procedure is discarded. Only the list contents matter here.
        curDataLayout.RunStoredProcedure("spBelrovioGenerateDescription", values)

        ' Index 2 is the Description that was added third. The caller gets the procedure's text
        ' only if RunStoredProcedure writes it back into the list; otherwise the input comes back
        ' unchanged. If Nothing is at index 2, ToString throws a NullReferenceException; a DBNull
        ' there yields an empty string.
        Description = values(2).ToString 'set for output variable
        Return values(2).ToString

    End Function

    Sub spBelrovioInsertFormAllowablePositions(ByVal FormID As Integer, ByVal FormTypeID As Integer, ByVal PositionID As Integer, ByVal xID As Integer, ByVal IsActive As Integer, ByVal ActivatorUserID As Integer, ByVal ActivateDate As String, ByVal PVActivateDate As String, ByVal DeactivatorUserID As Integer, ByVal DeactivateDate As String, ByVal PVDeactivateDate As String)

        ' Eleven values, and the result is discarded. The activate and deactivate dates are
        ' strings, each followed by its PV string, unlike the DateTime dates in
        ' spBelrovioFlowWork.
        Dim values As New ArrayList
        values.Add(FormID)
        values.Add(FormTypeID)
        values.Add(PositionID)
        values.Add(xID)
        values.Add(IsActive)
        values.Add(ActivatorUserID)
        values.Add(ActivateDate)
        values.Add(PVActivateDate)
        values.Add(DeactivatorUserID)
        values.Add(DeactivateDate)
        values.Add(PVDeactivateDate)

        curDataLayout.RunStoredProcedure("spBelrovioInsertFormAllowablePositions", values)

    End Sub

    Sub spBelrovioUnlockForm(ByVal FormTypeID As Integer, ByVal FormID As Integer, ByVal UserID As Integer)

        ' Sends FormTypeID first and discards the result; spBelrovioLockForm returns it instead.
        Dim values As New ArrayList
        values.Add(FormTypeID)
        values.Add(FormID)
        values.Add(UserID)

        curDataLayout.RunStoredProcedure("spBelrovioUnlockForm", values)

    End Sub
    ''' <summary>
    ''' Takes the same three values in the same order as spBelrovioUnlockForm, but returns the
    ''' procedure result.
    ''' </summary>
    Function spBelrovioLockForm(ByVal FormTypeID As Integer, ByVal FormID As Integer, ByVal UserID As Integer) As Integer
        Dim values As New ArrayList
        values.Add(FormTypeID)
        values.Add(FormID)
        values.Add(UserID)

        Return curDataLayout.RunStoredProcedure("spBelrovioLockForm", values)

    End Function

    Sub spBelrovioInsertWorkHistory(ByVal WorkID As Integer, ByVal PositionID As Integer, ByVal EmployeeID As Integer, ByVal UserID As Integer, ByVal xPositionID As Integer, ByVal xEmployeeID As Integer, ByVal xID As Integer, ByVal x1ID As Integer, ByVal x2ID As Integer, ByVal x3ID As Integer, ByVal ID29 As Integer, ByVal [Date] As DateTime, ByVal PVDate As String, ByVal st As String, ByVal BaseformID As Integer, ByVal BaseformTypeID As Integer, ByVal RelatedformID As Integer, ByVal RelatedformTypeID As Integer, ByVal PriorityID As Integer, ByVal ResponseTime As Integer, ByVal StatusTypeID As Integer, ByVal PauseDate As DateTime, ByVal PVPauseDate As String, ByVal FollowUpPositionID As Integer, ByVal FollowUpDeadlineDate As String, ByVal FollowUpPVDeadlineDate As String, ByVal gtcCurrentTime As Integer)

        ' Twenty-seven values. Date is a Visual Basic keyword, so it must be bracketed as a
        ' parameter name. The dates are mixed: [Date] and PauseDate are DateTime, while
        ' FollowUpDeadlineDate is a string. Each is followed by its PV string.
        Dim values As New ArrayList
        values.Add(WorkID)
        values.Add(PositionID)
        values.Add(EmployeeID)
        values.Add(UserID)
        values.Add(xPositionID)
        values.Add(xEmployeeID)
        values.Add(xID)
        values.Add(x1ID)
        values.Add(x2ID)
        values.Add(x3ID)
        values.Add(ID29)
        values.Add([Date])
        values.Add(PVDate)
        values.Add(st)
        values.Add(BaseformID)
        values.Add(BaseformTypeID)
        values.Add(RelatedformID)
        values.Add(RelatedformTypeID)
        values.Add(PriorityID)
        values.Add(ResponseTime)
        values.Add(StatusTypeID)
        values.Add(PauseDate)
        values.Add(PVPauseDate)
        values.Add(FollowUpPositionID)
        values.Add(FollowUpDeadlineDate)
        values.Add(FollowUpPVDeadlineDate)
        values.Add(gtcCurrentTime)

        curDataLayout.RunStoredProcedure("spBelrovioInsertWorkHistory", values)

    End Sub

    Sub spBelrovioUnRelateForms(ByVal ID As Integer, ByVal formID As Integer)

        ' Sends ID and formID only; no form type ID goes with them, unlike spBelrovioRelateForms.
        Dim values As New ArrayList
        values.Add(ID)
        values.Add(formID)

        curDataLayout.RunStoredProcedure("spBelrovioUnRelateForms", values)

    End Sub

    Function spBelrovioAccessTypeRole(ByVal AccessTypeID As Integer, ByVal RoleID As Integer) As Integer

        Dim values As New ArrayList
        values.Add(AccessTypeID)
        values.Add(RoleID)

        Return curDataLayout.RunStoredProcedure("spBelrovioAccessTypeRole", values)

    End Function
    Sub spBelrovioDeleteWFCommonNote(ByVal UserID As Integer, ByVal Note As String)

        ' The note is sent as text together with UserID; no separate note identifier is passed.
        Dim values As New ArrayList
        values.Add(UserID)
        values.Add(Note)

        curDataLayout.RunStoredProcedure("spBelrovioDeleteWFCommonNote", values)

    End Sub
    Sub spBelrovioCreateRelationship(ByVal FormTypeID As Integer, ByVal FormID As Integer)

        Dim values As New ArrayList
        values.Add(FormTypeID)
        values.Add(FormID)

        curDataLayout.RunStoredProcedure("spBelrovioCreateRelationship", values)

    End Sub
    Function spBelrovioCanFormBeEdited(ByVal PositionID As Integer, ByVal WorkFormID As Integer, ByVal WorkFormTypeID As Integer) As Integer

        Dim values As New ArrayList
        values.Add(PositionID)
        values.Add(WorkFormID)
        values.Add(WorkFormTypeID)

        Return curDataLayout.RunStoredProcedure("spBelrovioCanFormBeEdited", values)

    End Function

    Function spBelrovioFlowWork(ByVal WorkFormID As Integer, ByVal WorkFormTypeID As Integer, ByVal FlowDate1 As DateTime, ByVal PVFlowDate1 As String, ByVal WorkNote As String, ByVal PositionID1 As Integer, ByVal EmployeeID As Integer, ByVal UserID As Integer, ByVal PositionID2 As Integer, ByVal FlowDate2 As DateTime, ByVal PVFlowDate2 As String, ByVal CurProcessInstanceID As Integer, ByVal FlowTime As Integer) As Integer

        Dim values As New ArrayList

        values.Add(WorkFormID)
        values.Add(WorkFormTypeID)
        values.Add(FlowDate1)
        values.Add(PVFlowDate1)
        values.Add(WorkNote)
        values.Add(PositionID1)
        values.Add(EmployeeID)
        values.Add(UserID)
        values.Add(PositionID2)
        values.Add(FlowDate2)
        values.Add(PVFlowDate2)
        values.Add(CurProcessInstanceID)
        values.Add(FlowTime)

        Return curDataLayout.RunStoredProcedure("spBelrovioFlowWork", values)

    End Function
    Sub spBelrovioRelateForms(ByVal FormTypeID As Integer, ByVal FormID As Integer, ByVal NextFormTypeID As Integer, ByVal CreateRelatedForm As Integer, ByVal NoLevel As Integer)

        Dim values As New ArrayList
        values.Add(FormTypeID)
        values.Add(FormID)
        values.Add(NextFormTypeID)
        values.Add(CreateRelatedForm)
        values.Add(NoLevel)

        curDataLayout.RunStoredProcedure("spBelrovioRelateForms", values)

    End Sub
    Sub spBelrovioUpdateWFCommonNote(ByVal UserID As Integer, ByVal Note As String, ByVal OldNote As String)

        ' Note precedes OldNote. The two are both strings, so swapping them would still run, but
        ' with the values reversed.
        Dim values As New ArrayList
        values.Add(UserID)
        values.Add(Note)
        values.Add(OldNote)

        curDataLayout.RunStoredProcedure("spBelrovioUpdateWFCommonNote", values)

    End Sub
    Sub spBelrovioInsertWFCommonNote(ByVal UserID As Integer, ByVal Note As String)

        Dim values As New ArrayList
        values.Add(UserID)
        values.Add(Note)

        curDataLayout.RunStoredProcedure("spBelrovioInsertWFCommonNote", values)

    End Sub
    Function spBelrovioIsWFCommonNoteAvailable(ByVal UserID As Integer, ByVal Note As String) As Integer

        ' Returns the procedure's integer for the same UserID and Note pair that the insert and
        ' delete note wrappers send.
        Dim values As New ArrayList
        values.Add(UserID)
        values.Add(Note)

        Return curDataLayout.RunStoredProcedure("spBelrovioIsWFCommonNoteAvailable", values)

    End Function
    Function spBelrovioInsertWFProcessInstance(ByVal ProcessID As Integer, ByVal FlowDate As DateTime, ByVal PVFlowDate As String, ByVal PositionID As Integer, ByVal EmployeeID As Integer, ByVal UserID As Integer, ByVal WorkFormID As Integer, ByVal WorkFormTypeID As Integer) As Integer
        Dim values As New ArrayList

        ' The list order is ProcessID, FlowDate, PVFlowDate, UserID, PositionID, EmployeeID,
        ' WorkFormID, WorkFormTypeID. UserID is sent fourth although it is the sixth parameter, so
        ' the procedure receives this list order, not the signature's.
        values.Add(ProcessID)
        values.Add(FlowDate)
        values.Add(PVFlowDate)
        values.Add(UserID)
        values.Add(PositionID)
        values.Add(EmployeeID)
        values.Add(WorkFormID)
        values.Add(WorkFormTypeID)

        Return curDataLayout.RunStoredProcedure("spBelrovioInsertWFProcessInstance", values)

    End Function
    Function spBelrovioCollectWork(ByVal FormID As Integer, ByVal FormTypeID As Integer, ByVal ToPositionID As Integer, ByVal CurrentPositionID As Integer, ByVal WorkID As Integer) As Integer

        Dim values As New ArrayList
        ' Five values, FormID first; WorkID comes last, after the two position IDs.
        values.Add(FormID)
        values.Add(FormTypeID)
        values.Add(ToPositionID)
        values.Add(CurrentPositionID)
        values.Add(WorkID)

        Return curDataLayout.RunStoredProcedure("spBelrovioCollectWork", values)

    End Function
    ''' <summary>
    ''' FormTypeID goes before FormID, unlike spBelrovioCollectWork just above.
    ''' </summary>
    Function spBelrovioGetParallelWorkInfo(ByVal FormTypeID As Integer, ByVal FormID As Integer, ByVal ToPositionID As Integer) As Integer

        Dim values As New ArrayList
        values.Add(FormTypeID)
        values.Add(FormID)
        values.Add(ToPositionID)

        Return curDataLayout.RunStoredProcedure("spBelrovioGetParallelWorkInfo", values)
    End Function

    Function spBelrovioCompeletelyFlowWork(ByVal FormID As Integer, ByVal FormTypeID As Integer, ByVal EventDate1 As DateTime, ByVal PVEventDate1 As String, ByVal Description As String, ByVal CurrentPositionID As Integer, ByVal CurrentEmployeeID As Integer, ByVal CurrentUserID As Integer, ByVal ToPositionID As Integer, ByVal ToEmployeeID As Integer, ByVal ToUserID As Integer, ByVal Note As String, ByVal OrderedByPositionID As Integer, ByVal OrderedByEmployeeID As Integer, ByVal OrderedByUserID As Integer, ByVal EventDate2 As DateTime, ByVal PVEventDate2 As String, ByVal ProcessInstanceID As Integer, ByVal WorkID As Integer, ByVal EventTypeID As Integer, ByVal PriorityID As Integer, ByVal SecurityID As Integer, ByVal ResponseTime As Integer, ByVal StatusID As Integer, ByVal EventTime As Integer, ByVal CanEdit As Integer) As Integer

        Dim values As New ArrayList

        ' Twenty-six values. There are two date pairs: EventDate1 follows the form keys, and
        ' EventDate2 follows the ordered-by IDs. EventTime and CanEdit are the last two values.
        values.Add(FormID)
        values.Add(FormTypeID)
        values.Add(EventDate1)
        values.Add(PVEventDate1)
        values.Add(Description)
        values.Add(CurrentPositionID)
        values.Add(CurrentEmployeeID)
        values.Add(CurrentUserID)
        values.Add(ToPositionID)
        values.Add(ToEmployeeID)
        values.Add(ToUserID)
        values.Add(Note)
        values.Add(OrderedByPositionID)
        values.Add(OrderedByEmployeeID)
        values.Add(OrderedByUserID)
        values.Add(EventDate2)
        values.Add(PVEventDate2)
        values.Add(ProcessInstanceID)
        values.Add(WorkID)
        values.Add(EventTypeID)
        values.Add(PriorityID)
        values.Add(SecurityID)
        values.Add(ResponseTime)
        values.Add(StatusID)
        values.Add(EventTime)
        values.Add(CanEdit)

        Return curDataLayout.RunStoredProcedure("spBelrovioCompeletelyFlowWork", values)

    End Function

    Function spBelrovioIsWorkHistoryAvailable(ByVal FormID As Integer, ByVal FormTypeID As Integer, ByVal ToPositionID As Integer, ByVal CurrentPositionID As Integer, ByVal PriorityID As Integer, ByVal SecurityLevelID As Integer, ByVal ResponseTime As Integer, ByVal EventDate As DateTime, ByVal PVEventDate As String, ByVal ToEmployeeID As Integer, ByVal EventTime As Integer, ByVal ProcessInstanceID As Integer) As Integer


        Dim values As New ArrayList
        ' Twelve values in signature order. ToEmployeeID comes after the date pair rather than
        ' next to ToPositionID.
        values.Add(FormID)
        values.Add(FormTypeID)
        values.Add(ToPositionID)
        values.Add(CurrentPositionID)
        values.Add(PriorityID)
        values.Add(SecurityLevelID)
        values.Add(ResponseTime)
        values.Add(EventDate)
        values.Add(PVEventDate)
        values.Add(ToEmployeeID)
        values.Add(EventTime)
        values.Add(ProcessInstanceID)

        Return curDataLayout.RunStoredProcedure("spBelrovioIsWorkHistoryAvailable", values)

    End Function
    Function spBelrovioInsertFormAction(ByVal EventID As Integer, ByVal FormCode As Integer, ByVal FormTypeID As Integer, ByVal Description As String, ByVal UserID As Integer, ByVal EventDate As DateTime, ByVal FarsiEventDate As String, ByVal EventTime As Long) As Integer

        Dim values As New ArrayList

        ' EventTime is a Long here, so it is boxed as Int64 in the list, whereas the other
        ' wrappers pass Integer times. FormCode takes the second slot, where other wrappers put a
        ' form ID.
        values.Add(EventID)
        values.Add(FormCode)
        values.Add(FormTypeID)
        values.Add(Description)
        values.Add(UserID)
        values.Add(EventDate)
        values.Add(FarsiEventDate)
        values.Add(EventTime)

        Return curDataLayout.RunStoredProcedure("spBelrovioInsertFormAction", values)
    End Function
    ''' <summary>
    ''' Uses the same read-back as spBelrovioGenerateDescription: Message is the third value and is
    ''' copied back from index 2. The return value is the procedure result, not the message.
    ''' </summary>
    Function spOrganizationReplaceID(ByVal FromID As Integer, ByVal ToID As Integer, ByRef Message As String) As Integer
        Dim values As New ArrayList
        values.Add(FromID)
        values.Add(ToID)
        values.Add(Message)
        ' The result is held in i so it can be returned after Message has been copied out of the
        ' list.
        Dim i As Integer = curDataLayout.RunStoredProcedure("spOrganizationReplaceID", values)

        ' As in spBelrovioGenerateDescription, Nothing left at index 2 makes ToString throw before
        ' i is returned.
        Message = values(2).ToString 'set for output variable

        Return i

    End Function

End Class
End Namespace
