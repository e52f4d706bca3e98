' Opens a designed form at run time for one record and loads the metadata that drives it; the
' caller passes either a form type ID or a table name. The table-name overload looks up a form
' type and hands over to the integer overload. That overload builds the data connections, runs
' counter checks, loads form settings, permission, rules and predicates, then enters edit mode and
' writes a view trace. The helper routines read and write shared form fields such as FormID,
' TableName, CurWhereClause, Rules, Predicates and IsFinalizedMasterForm, so NonformView must set
' those first. Most queries reuse the DataHub recordsets and close each one before the next open.
Imports FormExecuter.Classes
Imports FormExecuter.Classes.FunctionLib
Imports DevComponents.DotNetBar

Namespace Forms
Partial Public Class frmRun
    Inherits Office2007Form


#Region "Runview"

    ''' <summary>
    ''' Sets IsFinalizedMasterForm by finding the master record behind the current form and testing
    ''' whether its Code column is filled. It first parses the master record ID from
    ''' CalledValueString. It then climbs from FormTypeID through the form/table relationship table,
    ''' from master table to the form that uses it as a detail and on to that form's master table.
    ''' IsFinalizedMasterForm ends False on every early exit, and True only when the final table's
    ''' row has a non-empty Code.
    ''' </summary>
    Private Sub getStatusOfMasterForm(ByVal FormTypeID As Integer, _
    ByVal IDWhereClause As String, ByVal CalledValueString As String)

        ' The two position variables below are reused later for the positions of "detail" inside a
        ' table name.
        Dim specialTableName As String = ""
        Dim masterRecordID As Integer = 0
        Dim moreString As String = ""
        Dim ampersandPos, equalPos As Integer
        Dim gotCode As Boolean
        Dim curFormTypeID As Integer

        ' An empty string or one without "RelForm" falls through to the False at the end.
        If CalledValueString = "" Then
        Else
            If InStr(1, CalledValueString, "RelForm") > 0 Then
                If InStr(1, CalledValueString, "=") > 0 Then
                    ' When there are two '=' signs the value after the second one is used. For
                    ' "RelForm=12&ID=345" the second '=' is at position 14, no '&' follows it, and
                    ' Mid from 15 gives 345.
                    equalPos = InStr(1, CalledValueString, "=")
                    If InStr(equalPos + 1, CalledValueString, "=") > 0 Then
                        equalPos = InStr(equalPos + 1, CalledValueString, "=")
                    End If
                    ' The search for '&' starts at the chosen '=', so an '&' earlier in the string
                    ' does not end the value. In "RelForm=12&ID=345&x=1" the value runs from
                    ' position 15 up to the '&' at 18, giving 345.
                    ampersandPos = InStr(equalPos, CalledValueString, "&")

                    If ampersandPos > 0 Then
                        masterRecordID = DBVal(Mid(CalledValueString, equalPos + 1, ampersandPos - equalPos - 1))
                    Else
                        masterRecordID = DBVal(Mid(CalledValueString, equalPos + 1))
                    End If
                Else
                    ' A "RelForm" string with no '=' has no record ID to look up.
                    IsFinalizedMasterForm = False
                    Exit Sub
                End If

                gotCode = False
                curFormTypeID = 0

                ' The climb starts at the form that was opened; curFormTypeID then moves to each
                ' form found along the chain.
                gotCode = False
                curFormTypeID = FormTypeID

                Using rs As ADORecordSet = DataHub.rssqlCommon1
                    With rs
                        ' Each pass moves one step up the chain. The loop ends once the current
                        ' table has no tblBelrovioColumn row named Code whose type is int or null.
                        Do While (Not gotCode)
                            If .State = ADORecordSetStates.adStateOpen Then .Close()

                            ' If no master row exists, specialTableName keeps its value from the
                            ' previous pass, which is empty on the first pass.
                            .Source = "select TableName from tblBelrovioTableFormRelationship where formtypeID=" & curFormTypeID & " and IsMaster=1 "
                            .Open()
                            If .RecordCount > 0 Then
                                specialTableName = .Fields("TableName").ToString
                            End If
                            .Close()

                            ' A non-master row for that table names the form that uses the table
                            ' as a detail. -1 marks that no such form exists.
                            .Source = "select FormTypeID from tblBelrovioTableFormRelationship where tablename='" & Replace(specialTableName, "'", "''") & "' and " & _
                            "  IsMaster=0"
                            .Open()
                            If .RecordCount > 0 Then
                                curFormTypeID = DBVal(.Fields("FormTypeID").ToString)
                            Else
                                curFormTypeID = -1
                            End If
                            .Close()

                            If curFormTypeID = -1 Then
                                ' With no detail form, the table name itself is cut at "detail",
                                ' compared without case. The cut is made at the second occurrence
                                ' if there is one, otherwise at the first. "OrderDetail" becomes
                                ' "Order" and "DetailADetailB" becomes "DetailA".
                                ampersandPos = InStr(1, UCase(specialTableName), UCase("detail"))
                                If ampersandPos > 0 Then
                                    equalPos = InStr(ampersandPos + 1, UCase(specialTableName), UCase("detail"))
                                    If equalPos > 0 Then
                                        moreString = Microsoft.VisualBasic.Left(specialTableName, equalPos - 1)
                                    Else
                                        moreString = Microsoft.VisualBasic.Left(specialTableName, ampersandPos - 1)
                                    End If
                                Else
                                    IsFinalizedMasterForm = False
                                    Exit Sub
                                End If
                                ' A name that starts with "detail" leaves nothing before the cut,
                                ' so there is no parent table to try.
                                If moreString = "" Then IsFinalizedMasterForm = False : Exit Sub
                                ' The cut name is used only if sysobjects shows a database object
                                ' by that name.
                                .Source = "select ID from sysobjects where name='" & Replace(moreString, "'", "''") & "'"
                                .Open()
                                If .RecordCount = 0 Then
                                    .Close()
                                    IsFinalizedMasterForm = False
                                    Exit Sub
                                End If
                                .Close()
                                specialTableName = moreString

                                ' The parent table's master form becomes the form for the next
                                ' pass, or -1 when none is registered.
                                .Source = "select FormTypeID from tblBelrovioTableFormRelationship where tablename='" & Replace(specialTableName, "'", "''") & "' and " & _
                                "  IsMaster=1"
                                .Open()
                                If .RecordCount > 0 Then
                                    curFormTypeID = DBVal(.Fields("FormTypeID").ToString)
                                Else
                                    curFormTypeID = -1
                                End If
                                .Close()
                            Else
                                .Source = "select TableName from tblBelrovioTableFormRelationship where formtypeID=" & _
                                    curFormTypeID & " and IsMaster=1 "
                                .Open()
                                If .RecordCount > 0 Then
                                    specialTableName = .Fields("TableName").ToString
                                End If
                                .Close()
                            End If


                            ' A missing Code row sets gotCode and stops the climb. A present one
                            ' sends the loop round again from curFormTypeID.
                            .Source = "select ID from tblBelrovioColumn where tableName='" & Replace(specialTableName, "'", "''") & _
                                "'  and name='Code' and isnull(type,'int') = 'int'"
                            .Open()
                            If .RecordCount <= 0 Then
                                .Close()
                                gotCode = True
                            Else
                                .Close()
                                gotCode = False
                            End If
                        Loop
                        ' The table name is joined into the SQL without quote doubling, so it must
                        ' be a plain identifier taken from the relationship table.
                        If specialTableName = "" Then IsFinalizedMasterForm = False : Exit Sub
                        .Source = "select Code from " & specialTableName & " where ID=" & masterRecordID
                        .Open()
                        If .RecordCount > 0 Then
                            If .Fields("Code").ToString = "" Then
                                .Close()
                                IsFinalizedMasterForm = False
                                Exit Sub
                            Else
                                IsFinalizedMasterForm = True
                                .Close()
                            End If
                        Else
                            .Close()
                            IsFinalizedMasterForm = False
                            Exit Sub
                        End If
                    End With
                End Using
                Exit Sub
            End If
        End If
        ' Reached only when CalledValueString is empty or has no "RelForm".
        IsFinalizedMasterForm = False

    End Sub
    ''' <summary>
    ''' Opens the form by table name. It picks the lowest form type ID among system-built master
    ''' forms for that table, where a null IsSystemBuilt counts as system-built. It returns False
    ''' when no such form exists.
    ''' </summary>
    Public Function NonformView(ByVal TableName As String, ByVal IDWhereClause As String, ByVal CalledValueString As String) As Boolean
        Dim FormTypeID As Integer
        Dim tableHub As DataEnvironment = New DataEnvironment(UserSession.ConnectionString)

        With tableHub
            ' The name is matched with LIKE, so '%' or '_' inside TableName act as wildcards after
            ' the quotes are doubled.
            .rssqlCommand3.Open("Select Min(FormTypeID) as FormTypeID from tblBelrovioTableFormRelationship Where FormTypeID in " & _
                            "(Select ID from tblBelrovioFormType Where IsNull(IsSystemBuilt, 1)=1)" & _
                            " and IsMaster = 1 and TableName like '" & Replace(TableName, "'", "''") & "'")
            ' Min always returns one row, which holds NULL when nothing matches, so the
            ' empty-string test is what detects the no-match case.
            If .rssqlCommand3.RecordCount > 0 AndAlso .rssqlCommand3.Fields("FormTypeID").ToString <> "" Then
                FormTypeID = DBVal(.rssqlCommand3.Fields("FormTypeID").ToString)
                .rssqlCommand3.Close()
                Return NonformView(FormTypeID, IDWhereClause, CalledValueString)
            End If
            .rssqlCommand3.Close()
        End With

        Return False
    End Function

    ''' <summary>
    ''' Runs the whole open sequence for one form type and one record and returns the result of
    ''' GotoEditMode. A False return means it stopped on a missing table, a failed counter check or
    ''' a denied permission. State is reset and connections are rebuilt on every call, so repeated
    ''' calls on one instance start fresh.
    ''' </summary>
    Public Function NonformView(ByVal FormTypeID As Integer, ByVal IDWhereClause As String, ByVal CalledValueString As String) As Boolean

        ' Clears any related-form link left from an earlier run before the new form loads.
        RelForm = ""
        RelControlID = "-1"

        DataHub = New DataEnvironment(ConnectionString)
        ' Builds a second connection to the Master catalog of the same server. It keeps the text
        ' before ";Initial Catalog" and from ";Data Source=" to the end. "Provider=P;Initial
        ' Catalog=Sales;Data Source=S1" becomes "Provider=P;Initial Catalog=Master;Data
        ' Source=S1". Both keys must be present with Initial Catalog first; otherwise IndexOf
        ' returns -1 and Substring throws.
        DataHubLicence = New DataEnvironment(ConnectionString.Substring(0, ConnectionString.IndexOf(";Initial Catalog")) & ";Initial Catalog=Master" & ConnectionString.Substring(ConnectionString.IndexOf(";Data Source="), ConnectionString.Length - ConnectionString.IndexOf(";Data Source=")))
        FillUserSession()
        CheckERPDataBase()

        Dim Result As Boolean
        ' These are set before Initialize and set again after the permission check further down.
        FormID = FormTypeID
        CurWhereClause = IDWhereClause
        CurInvokedValueStr = CalledValueString

        Initialize()

        Dim ComponentIsReady As Boolean
        ComponentIsReady = False
        ' The counter checks below run only on databases that contain a tblSPORegisteration
        ' object.
        Using rs As ADORecordSet = DataHub.rssqlCommon1
            With rs
                .Open("Select * from sysobjects Where name='tblSPORegisteration'")
                If .RecordCount = 1 Then
                    ComponentIsReady = True
                End If
                .Close()
            End With
        End Using

        If ComponentIsReady Then
            ' A run needs a sysculture row in Master whose ID is 'FA-IR' or whose numeric ID is at
            ' or below its numeric Code. Each successful open adds one to every other row's ID.
            ' With ID 7 and Code 10 the form opens and ID becomes 8; once ID passes 10 the select
            ' finds nothing and the form refuses to open.
            Using rs As ADORecordSet = DataHubLicence.rssqlCommon1
                With rs
                    .Open("Select * from sysobjects Where name='sysculture'")
                    If .RecordCount = 0 Then
                        FarsiMessageBox("خطا", "شما به استفاده از این نرم افزار مجاز نیستید. با شرکت نمونه افزار تماس بگیرید. تلفن: 5550100")
                        .Close()
                        Return False
                    End If
                    .Close()
                    .Open("Select * from sysculture Where ID = 'FA-IR' or convert(int,ID) <= convert(int,Code)")
                    If .RecordCount = 0 Then
                        FarsiMessageBox("خطا", "شما به استفاده از این نرم افزار مجاز نیستید. با شرکت نمونه افزار تماس بگیرید. تلفن: 5550100")
                        .Close()
                        Return False
                    End If
                    .Close()
                    ' The update is issued through Open on the recordset, so it runs as soon as
                    ' the check has passed.
                    .Open("Update sysculture set ID = convert(int,ID) + 1 where ID <> 'FA-IR'")
                End With
            End Using
            Using rs As ADORecordSet = DataHub.rssqlCommon1
                With rs
                    ' The same counting rule is applied to the tblAccountClass row with Code
                    ' '1000' in the form's own database. ID -1 is exempt and never incremented.
                    .Open("Select * from tblAccountClass Where Code='1000' and (ID = -1 or ID <= convert(int,Code))")
                    If .RecordCount = 0 Then
                        FarsiMessageBox("خطا", "شما به استفاده از این نرم افزار مجاز نیستید. با شرکت نمونه افزار تماس بگیرید. تلفن: 5550100")
                        .Close()
                        Return False
                    End If
                    .Close()
                    .Open("Update tblAccountClass set ID = ID + 1 where ID <> -1 and Code = '1000'")
                End With
            End Using
        End If

        ' The picture box stays hidden unless tblBelrovioFormType marks the form with HasImage; a
        ' null counts as false.
        picture.Visible = False
        HasImage = False

        With DataHub.rssqlDynamic
            If .State = ADORecordSetStates.adStateOpen Then
                .Close()
            End If
            .Source = "select isnull(HasImage,0) as HasImage from tblBelrovioFormType where ID=" & FormID
            .Open()
            If .RecordCount > 0 Then
                If .Fields("HasImage").ToString = "True" Then
                    picture.Visible = True
                    HasImage = True
                End If
            End If
            .Close()
        End With


        'set the TableName , FormDesc globals
        Using rs As ADORecordSet = DataHub.rssqlCommon1
            With rs
                ' At this point TableName is just the first relationship row of any kind. It is
                ' replaced further down by the first master table in name order.
                .Open("Select * from tblBelrovioTableFormRelationship Where FormTypeID=" & FormID)
                If .RecordCount > 0 Then
                    TableName = .Fields("TableName").ToString
                Else
                    FarsiMessageBox("خطا", "این فرم بدون جدول است.")
                    Return False
                End If
                .Close()

                .Open("Select Name from tblBelrovioFormType Where ID=" & FormID)
                If .RecordCount > 0 Then
                    FormDesc = .Fields("Name").ToString
                End If
                .Close()
            End With
        End Using

        ' The view permission is checked only after TableName and FormDesc are loaded. A denied
        ' user gets a message and no form.
        If Not CheckUserPermission(FormID, FormActionsEnum.faView) Then
            FarsiMessageBox("خطا", "شما مجاز به انجام اين عمليات نيستيد. با نگهدارنده سيستم هماهنگ نمایید.")
            Return False
        End If

        ' These values are restored here because code run after the first assignment may have
        ' changed them.
        FormID = FormTypeID
        mode = OperationModeEnum.op_Run
        CurWhereClause = IDWhereClause
        CurInvokedValueStr = CalledValueString

        ' The master-form status and the process instance must be known before edit mode starts.
        ' ProcessInstanceID is tested further down.
        getStatusOfMasterForm(FormTypeID, IDWhereClause, CalledValueString)
        FindProcessInstanceID(FormTypeID, IDWhereClause)


        SavedByUser = True


        ' Reads the form's coding method; the previous value stays in place when the form type row
        ' is missing.
        Using rs As ADORecordSet = DataHub.rssqlDynamic
            With rs
                If .State = ADORecordSetStates.adStateOpen Then
                    .Close()
                End If
                .Source = "select CodingMethodTypeID from tblBelrovioFormType where ID=" & FormTypeID
                .Open()
                If .RecordCount > 0 Then
                    CodingMethodTypeID = DBVal(.Fields("CodingMethodTypeID").ToString)
                End If
                .Close()
            End With
        End Using

        Using rs As ADORecordSet = DataHub.rssqlCommon1
            With rs
                ' A null IsMaster counts as master. Ordering by name makes the choice stable when
                ' a form has several master tables.
                .Open("Select TableName from tblBelrovioTableFormRelationship Where FormTypeID=" & FormID & " and IsNull(IsMaster, 1)=1 Order by TableName")
                If .RecordCount > 0 Then
                    TableName = .Fields("TableName").ToString & ""
                    .Close()

                    TableSecurity = False
                    TableSecurity = False
                    ' Any nonzero SecurityTypeID turns TableSecurity on, since CBool of a digit
                    ' string is False only for "0".
                    .Open("Select Isnull(SecurityTypeID,0) as IsSecured from tblBelrovioFormType Where ID = " & FormID)
                    If .RecordCount > 0 Then
                        TableSecurity = CBool(.Fields("IsSecured").ToString)
                    End If
                    .Close()
                Else
                    .Close()
                    FarsiMessageBox("خطا", "فرم مورد نظر بدون جدول است.")
                    ' Skips all remaining loading and goes to the cleanup at the end, which
                    ' returns False.
                    GoTo fails
                End If

                ' -1 stays when the form type row is missing. An empty SystemID is converted
                ' through DBVal.
                systemID = -1

                'Now set the Form description and title
                .Open("Select Name, SystemID from tblBelrovioFormType Where ID=" & FormID)
                If .RecordCount > 0 Then
                    FormDesc = .Fields("Name").ToString
                    Text = FormDesc
                    systemID = DBVal(.Fields("SystemID").ToString & "")

                End If
                .Close()

                ' Rules is filled here and then rebuilt by FillFieldAssignments further down.
                ' Predicates starts empty until FillPredicates runs.
                Predicates = New ArrayList
                Rules = New ArrayList
                Dim rule As AssignmentStruct
                Rules.Clear()
                ' Rows are read by counting to RecordCount and calling MoveNext, so each rule
                ' keeps the table's Sequence order.
                .Open("Select * from tblBelrovioFormAssignment Where FormTypeID=" & FormID & " Order by Sequence")
                If .RecordCount > 0 Then
                    Dim index As Integer = 1
                    While index <= .RecordCount
                        rule.Equation = .Fields("Equation").ToString & ""
                        rule.Sequence = Val(.Fields("Sequence").ToString & "")
                        rule.Name = .Fields("Name").ToString & ""
                        rule.Type = DBVal(.Fields("IsStoredProcedure").ToString)
                        Rules.Add(rule)
                        .MoveNext()
                        index += 1
                    End While
                End If
                .Close()

            End With
        End Using

        ' The control-building calls must run before FillPredicates, which finds controls and
        ' buttons on the form by name.
        DoEditForms(FormID)
        ViewControls(FormID)
        FillFieldAssignments()
        FillPredicates()
        If BelrovioCWork.Count > 0 Then

        End If

        BrowserRefresh()


        ' The return value of the whole open comes from GotoEditMode, using the where clause
        ' passed in.
        Result = GotoEditMode(IDWhereClause)
        Cursor = Cursors.Default
        ' Puts the process button 4 pixels to the right of the log button.
        cmdProcess.Left = cmdLog.Left + cmdLog.Width + 4
        ' The record ID is the text after the first '=' of CurWhereClause. For "ID=345", Len 6
        ' minus position 3 keeps the right 3 characters, giving 345.
        If ProcessInstanceID > 0 Then
            MakeModelStep(ProcessInstanceID, DBVal(Microsoft.VisualBasic.Right(CurWhereClause, Len(CurWhereClause) - InStr(1, CurWhereClause, "="))), FormID)
        End If

        ' The view trace runs last, after edit mode, whether or not GotoEditMode succeeded.
        MakeTrace(FormID, CurWhereClause)
        Return Result
' Reached only through GoTo when the form has no master table. It closes the shared recordset that
' was left open and returns False.
fails:
        If DataHub.rssqlCommon1.State <> ADORecordSetStates.adStateClosed Then DataHub.rssqlCommon1.Close()
        Return False
    End Function

    ''' <summary>
    ''' Records a view event on the workflow work item for this record. Nothing is written unless
    ''' TableName has an ID column and a tblBelrovioWFWork row exists for the record and form type.
    ''' </summary>
    Private Sub MakeTrace(ByVal FormTypeID As Integer, ByVal IDWhereClause As String)
        Dim IDExists As Boolean
        Dim FormID As Integer
        Dim ID As Integer

        Using rs As ADORecordSet = DataHub.rssqlBelrovioFormSecurePositions
            With rs
                If .State = ADORecordSetStates.adStateOpen Then .Close()

                ' A trace is written only if tblBelrovioColumn lists an ID column for the current
                ' TableName.
                .Source = "select ID from tblBelrovioColumn where TableName='" & Replace(TableName, "'", "''") & "' and Name='ID'"
                .Open()
                If .RecordCount > 0 Then
                    IDExists = True
                Else
                    IDExists = False
                End If
                .Close()
                If Not IDExists Then
                    Exit Sub
                End If
                ' This local FormID hides the form field and holds the record ID taken from the
                ' text after the first '=' of CurWhereClause; "ID=345" gives 345.
                FormID = DBVal(Microsoft.VisualBasic.Right(CurWhereClause, Len(CurWhereClause) - InStr(1, CurWhereClause, "=")))
                ID = -1

                ' The work item is found by record ID and form type. ID stays -1 when there is
                ' none, and nothing more is written.
                .Source = "select ID from tblBelrovioWFWork where FormID=" & FormID & " and formtypeID=" & FormTypeID & "   "
                .Open()
                If .RecordCount > 0 Then
                    ID = DBVal(.Fields("ID").ToString)
                End If
                .Close()
            End With
        End Using

        ' Zero or negative IDs count as no work item.
        If ID > 0 Then

            ' The current time is captured once so the hour and minute passed to the update come
            ' from the same moment.
            gtcCurrentTime.SetTime(DateTime.Now)

            If DataHub.rssqlBelrovioFormSecurePositions.State = ADORecordSetStates.adStateOpen Then
                DataHub.rssqlBelrovioFormSecurePositions.Close()
            End If
            ' Event type 43 is created on first use with its description, so later runs find it
            ' already present.
            DataHub.rssqlBelrovioFormSecurePositions.Source = "select * from tblBelrovioWFEventType where id=43"
            DataHub.rssqlBelrovioFormSecurePositions.Open()

            If DataHub.rssqlBelrovioFormSecurePositions.RecordCount = 0 Then
                DataHub.rssqlBelrovioFormSecurePositions.Close()
                DataHub.rssqlBelrovioFormSecurePositions.Source = "insert into  tblBelrovioWFEventType (ID,Description) values(43,'فرم رويت شد')"
                DataHub.rssqlBelrovioFormSecurePositions.Open()
            Else
                DataHub.rssqlBelrovioFormSecurePositions.Close()
            End If

            ' The work row is read again so its current fields can be passed back to the update
            ' procedure.
            DataHub.rssqlBelrovioFormSecurePositions.Source = "Select * from tblBelrovioWFWork where ID=" & ID
            DataHub.rssqlBelrovioFormSecurePositions.Open()
            If Not (DataHub.rssqlBelrovioFormSecurePositions.RecordCount <= 0) Then
                ' Most arguments are the work row's own field values passed back unchanged. Event
                ' 43, the session's position, employee and user IDs and today's English and Farsi
                ' dates are also passed. Empty date fields are replaced with "1900/01/01". The
                ' last argument is minutes since midnight, so 14:35 gives 14*60+35 = 875.
                DataHub.spBelrovioUpdateWork(DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("ID").ToString), _
        DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("IsRead").ToString), 1, _
         DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("CurrentPositionID").ToString), _
        DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("PrevPositionID").ToString), _
        DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("PriorityID").ToString), _
        1, _
        DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("ReplyTime").ToString) _
        , DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("StatusTypeID").ToString), _
          IIf(True, "1900/01/01", ""), "", DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("FollowUpPositionID").ToString), _
          -1, -1, _
          IIf(DataHub.rssqlBelrovioFormSecurePositions.Fields("FollowUpDeadlineDate").ToString <> "", DataHub.rssqlBelrovioFormSecurePositions.Fields("FollowUpDeadlineDate").ToString, "1900/01/01"), DataHub.rssqlBelrovioFormSecurePositions.Fields("FarsiFollowUpDeadlineDate").ToString, _
          UserSession.PositionID, UserSession.EmployeeID, UserSession.ID, -1, -1, -1, -1, -1, -1, 43, datToday.EnglishDate.ToShortDateString, datToday.FarsiDate, _
          DataHub.rssqlBelrovioFormSecurePositions.Fields("Description").ToString, IIf(DataHub.rssqlBelrovioFormSecurePositions.Fields("LastReceiveDate").ToString <> "", DataHub.rssqlBelrovioFormSecurePositions.Fields("LastReceiveDate").ToString, "1900/01/01"), DataHub.rssqlBelrovioFormSecurePositions.Fields("FarsiLastReceiveDate").ToString, -1, DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("FormID").ToString), DBVal(DataHub.rssqlBelrovioFormSecurePositions.Fields("formtypeID").ToString), gtcCurrentTime.Hour * 60 + gtcCurrentTime.Minute)
            End If
            DataHub.rssqlBelrovioFormSecurePositions.Close()


        End If
    End Sub

    ''' <summary>
    ''' Rebuilds Rules from tblBelrovioFormAssignment in Sequence order. A form with no rows leaves
    ''' Rules empty, and the function always returns True.
    ''' </summary>
    Private Function FillFieldAssignments() As Boolean
        Dim rule As AssignmentStruct
        Using rs As ADORecordSet = DataHub.rssqlCommon1
            With rs
                ' Rules is replaced with a new list, so any earlier rules are dropped before the
                ' reload.
                Rules = New ArrayList
                Rules.Clear()
                ' FormID must already be set by NonformView; the rows come back in Sequence order.
                .Open("Select * from tblBelrovioFormAssignment Where FormTypeID=" & FormID & " Order by Sequence")
                If .RecordCount > 0 Then
                    Dim index As Integer = 1
                    ' The loop counts to RecordCount and calls MoveNext, so each row becomes one
                    ' rule in table order.
                    While index <= .RecordCount
                        rule.Equation = .Fields("Equation").ToString & ""
                        rule.Sequence = Val(.Fields("Sequence").ToString & "")
                        rule.Name = .Fields("Name").ToString & ""
                        rule.Type = DBVal(.Fields("IsStoredProcedure").ToString & "")
                        Rules.Add(rule)
                        .MoveNext()
                        index += 1
                    End While
                End If
                .Close()
            End With
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Builds Predicates from tblBelrovioFormConstraint in Sequence order. Only expressions that pass
    ''' VerifyPerdicate are kept, so the list can be shorter than the table. Each kept item then
    ''' gets the controls that trigger it and the controls or buttons it affects.
    ''' </summary>
    Private Function FillPredicates() As Boolean
        Dim Predic As PredicateStruct
        Predicates = New ArrayList
        Using constraintSet As ADORecordSet = DataHub.rssqlCommon1
            With constraintSet
                Dim PredicateIndex As Integer

                ' PredicateIndex counts only the kept expressions, so it always points at the last
                ' item added to Predicates even when rows are skipped.
                PredicateIndex = -1
                Predicates.Clear()
                .Open("Select * from tblBelrovioFormConstraint Where FormTypeID=" & FormID & " Order by Sequence")
                If .RecordCount > 0 Then
                    Dim index As Integer = 1
                    Dim predicateTxt As String
                    Dim ControlName As String
                    Dim ControlsCount As Integer
                    Dim SPName As String


                    While index <= .RecordCount
                        ' Expressions rejected by VerifyPerdicate are skipped completely and get
                        ' no activation or target controls.
                        If VerifyPerdicate(.Fields("Expression").ToString, FormID, False, False, False, "") Then
                            PredicateIndex += 1
                            Predic.Predicate = Trim(.Fields("Expression").ToString & "")
                            Predic.PredicateID = Val(.Fields("Sequence").ToString & "")
                            Predic.Title = .Fields("Name").ToString & ""
                            ' An expression whose first two characters are "SP", in any case, is
                            ' treated as a stored procedure name; "spCheckLimit" qualifies.
                            Predic.isStoredProcedure = UCase(Microsoft.VisualBasic.Left(Predic.Predicate, 2)) = "SP"
                            Predic.CheckOnForm = CBool(.Fields("AlwaysCheckOnForm").ToString)
                            Predic.TargetControlArray = Nothing
                            Predic.ActivationControlArray = Nothing
                            Predic.Result = False
                            Predicates.Add(Predic)
                            ' The trimmed text is read back from the list so the lookups below use
                            ' the same text that was stored.
                            predicateTxt = CType(Predicates(PredicateIndex), PredicateStruct).Predicate
                            If Not CType(Predicates(PredicateIndex), PredicateStruct).isStoredProcedure Then
                                ControlsCount = 0

                                Dim controlArray As New ArrayList(0)
                                Using RSControlName As ADORecordSet = DataHub.rssqlCommon2
                                    With RSControlName
                                        ' A control counts as a trigger when its name appears
                                        ' anywhere inside the expression text. A control named
                                        ' "Amount" also matches an expression that uses only
                                        ' "TotalAmount".
                                        .Open("select * from tblBelrovioFormControl where FormTypeID=" & FormID & " and charindex(Name, '" & Replace(predicateTxt, "'", "''") & "')>0 Order by Name Desc")
                                        ' Names on the table that have no matching control on the
                                        ' form are left out of the activation list.
                                        Do While Not .EOF
                                            ControlName = .Fields("Name").ToString & ""
                                            xCtrl = ControlWhoseName(ControlName)
                                            If Not xCtrl Is Nothing Then
                                                ControlsCount += 1

                                                controlArray.Add(xCtrl)
                                            End If
                                            .MoveNext()
                                        Loop
                                        .Close()
                                    End With
                                End Using

                                Dim activationPredicate As PredicateStruct = CType(Predicates(PredicateIndex), PredicateStruct)

                                activationPredicate.ActivationControlArray = controlArray

                                Predicates(PredicateIndex) = activationPredicate
                            Else
                                SPName = predicateTxt
                                ' A separate ADODB connection is opened so Parameters.Refresh can
                                ' read the procedure's parameter list from the server.
                                Dim tmpConn As ADODB.Connection = New ADODB.ConnectionClass
                                tmpConn.Open(Me.OLEConnectionString, "", "", -1)
                                Dim TmpCmd As ADODB.Command = New ADODB.CommandClass
                                TmpCmd.ActiveConnection = tmpConn
                                TmpCmd.CommandType = ADODB.CommandTypeEnum.adCmdStoredProc
                                TmpCmd.CommandText = predicateTxt
                                ' 300 seconds.
                                TmpCmd.CommandTimeout = 300
                                TmpCmd.Parameters.Refresh()

                                Using RSControlName As ADORecordSet = DataHub.rssqlCommon2
                                    With RSControlName
                                        If .State <> ADORecordSetStates.adStateClosed Then .Close()
                                        ' sysColumns rows for a procedure object describe its
                                        ' parameters; ordering by ColOrder keeps them in
                                        ' declaration order.
                                        .Open(" SELECT     *  FROM sysColumns  WHERE     id = object_id('" & Replace(SPName, "'", "''") & "') order by ColOrder")
                                        If .RecordCount > 0 Then
                                            ControlsCount = 0

                                            Dim controlArray As New ArrayList(0)
                                            Do While Not .EOF
                                                ' The recordset's 1-based AbsolutePosition indexes
                                                ' the refreshed parameter list. After Refresh on SQL
                                                ' Server, the return value takes index 0, so
                                                ' position 1 lines up with the first declared
                                                ' parameter.
                                                With CType(TmpCmd.Parameters(RSControlName.AbsolutePosition), ADODB.Parameter)
                                                    ' Mid from 2 drops the leading '@', so "@Amount"
                                                    ' looks for a control named Amount. A FORMMODE
                                                    ' parameter is only counted and never added as a
                                                    ' control.
                                                    xCtrl = ControlWhoseName(Mid(.Name, 2))
                                                    If Not xCtrl Is Nothing Then
                                                        controlArray.Add(xCtrl)
                                                    ElseIf UCase(.Name) = "FORMMODE" Then
                                                        ControlsCount += 1
                                                    End If
                                                End With
                                                .MoveNext()
                                            Loop

                                            Dim activationPredicate As PredicateStruct = CType(Predicates(PredicateIndex), PredicateStruct)

                                            activationPredicate.ActivationControlArray = controlArray

                                            Predicates(PredicateIndex) = activationPredicate

                                        End If

                                        If .State <> ADORecordSetStates.adStateClosed Then .Close()
                                    End With
                                End Using
                                tmpConn.Close()
                            End If

                            ' The target list below holds the controls and buttons this predicate
                            ' changes, looked up by its Sequence value.
                            ControlsCount = 0
                            Dim TargetControlStruct As AffectStruct
                            Dim targetControlArray As New ArrayList(0)

                            With DataHub.rssqlCommon2
                                ' Rows are joined on ConstraintSequence = PredicateID, which holds
                                ' the constraint's Sequence rather than its index in Predicates.
                                .Open("Select tblBelrovioControlOperationalConstraint.*, tblBelrovioFormControl.Name from tblBelrovioControlOperationalConstraint inner join tblBelrovioFormControl on ControlID=tblBelrovioFormControl.ID where ConstraintSequence = " & CType(Predicates(PredicateIndex), PredicateStruct).PredicateID & " and tblBelrovioControlOperationalConstraint.FormTypeID=" & FormID)

                                If DataHub.rssqlCommon2.RecordCount > 0 Then

                                    Do While Not DataHub.rssqlCommon2.EOF

                                        ' The structure is reset on every row so flags from the
                                        ' previous target do not carry over.
                                        TargetControlStruct.TargetControl = Nothing : TargetControlStruct.Clickability = False : TargetControlStruct.Enability = False : TargetControlStruct.Visiblity = False

                                        ' A PropertyTypeID of -1 means the row names a button
                                        ' rather than a control.
                                        If DataHub.rssqlCommon2.Fields("PropertyTypeID").ToString <> "-1" Then

                                            xCtrl = ControlWhoseName(DataHub.rssqlCommon2.Fields("Name").ToString)
                                            If Not xCtrl Is Nothing Then
                                                ControlsCount += 1

                                                ' Type 1 marks the control for enabling and type 2
                                                ' for visibility. Any other type still adds an entry
                                                ' with no target and no flag set.
                                                Select Case DBVal(DataHub.rssqlCommon2.Fields("PropertyTypeID").ToString)
                                                    Case 1
                                                        TargetControlStruct.TargetControl = xCtrl
                                                        TargetControlStruct.Enability = True
                                                    Case 2
                                                        TargetControlStruct.TargetControl = xCtrl
                                                        TargetControlStruct.Visiblity = True
                                                End Select
                                                targetControlArray.Add(TargetControlStruct)
                                            End If
                                        Else

                                            ' Buttons that cannot be found by name are skipped and
                                            ' add no entry.
                                            Dim btn As ButtonItem = ButtonWhoseName(DataHub.rssqlCommon2.Fields("Name").ToString)
                                            If Not btn Is Nothing Then
                                                ControlsCount += 1

                                                ' Event types 1 to 3 link the button to this
                                                ' predicate through its Tag.
                                                Select Case DBVal(DataHub.rssqlCommon2.Fields("EventTypeID").ToString)
                                                    Case 1, 2, 3
                                                        Dim tmp As String = btn.Tag.ToString
                                                        ' The value stored in the Tag is PredicateIndex, the
                                                        ' position in Predicates, so click handling can find
                                                        ' the entry directly.
                                                        setProperty(tmp, "ClickPredicateID", PredicateIndex.ToString)
                                                        btn.Tag = tmp
                                                        TargetControlStruct.TargetControl = xCtrl : TargetControlStruct.Clickability = True
                                                End Select
                                                targetControlArray.Add(TargetControlStruct)
                                            End If

                                        End If
                                        DataHub.rssqlCommon2.MoveNext()
                                    Loop
                                End If
                                ' Each predicate ends with its target list attached, empty when no
                                ' operational constraint rows matched.
                                Dim targetPredicate As PredicateStruct = CType(Predicates(PredicateIndex), PredicateStruct)

                                targetPredicate.TargetControlArray = targetControlArray

                                Predicates(PredicateIndex) = targetPredicate
                                .Close()
                            End With
                        End If

                        ' This MoveNext runs for rejected expressions too, so the loop always
                        ' advances one table row per pass.
                        .MoveNext()
                        index += 1
                    End While
                End If
                .Close()
            End With
        End Using

        Return True

    End Function
#End Region
End Class
End Namespace
