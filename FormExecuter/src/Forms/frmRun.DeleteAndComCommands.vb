Imports ADORecordSetStates = FormExecuter.Classes.ADORecordSetStates
Imports System.Data.SqlClient

Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form
#Region " Variables "
    Private Event FormDeleted As EventHandler
#End Region

    ''' <summary>
    ''' Deletes the current record of TableName selected by CurWhereClause, then updates its log row
    ''' and removes its related-form links. Results come back through the ByRef pair: True with
    ''' ErrNumber 0 and an empty ErrDesc, or False with ErrNumber -1 after any exception. In that
    ''' case ErrDesc holds a readable text for a foreign-key conflict, the text between "@@" and
    ''' "##" in the exception message, or an empty string.
    ''' </summary>
    Private Function DeleteRecord(ByRef ErrNumber As Integer, ByRef ErrDesc As String) As Boolean
        Try

            ' Err is cleared before the shared recordset is reused, so no earlier error state
            ' carries into this delete.
            FormExecuter.Classes.Err.Clear()
            ' Every block in this file borrows the single shared recordset DataHub.rssqlCommon1,
            ' so each one first closes whatever an earlier statement left open.
            Using rs As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
                With rs
                    ' This parses as (State = adStateClosed) = False, so Close runs whenever the
                    ' recordset is in any state other than closed.
                    If .State = ADORecordSetStates.adStateClosed = False Then .Close()
                    FormExecuter.Classes.Err.Clear()
                    ' The delete runs first; if the server rejects it, for example for a REFERENCE
                    ' constraint, control jumps to the Catch and none of the log or link cleanup
                    ' below runs.
                    .Open("Delete " & TableName & " Where " & CurWhereClause)
                    Dim DeletedID As String
                    DeletedID = ""
                    ' DeletedID is filled ByRef from the form's primary-key control and is
                    ' concatenated unquoted into the statements below, so it has to hold a numeric
                    ' key.
                    getPrimaryKeyControl(DeletedID)


                    'Log Delete Record That has Some ID
                    If .State = ADORecordSetStates.adStateClosed = False Then .Close()
                    ' Log and link cleanup only applies to tables whose metadata in
                    ' tblBelrovioColumn marks a column named ID as primary key; for any other
                    ' table the Else branch just closes the recordset.
                    .Open("Select * from tblBelrovioColumn Where TableName='" & Replace(TableName, "'", "''") & "' and Name='ID' and IsPrimaryKey=1")
                    If .RecordCount <> 0 Then
                        .Close()
                        ' An existing log row is stamped with the deleting user, the server date
                        ' and the Farsi date rather than removed, so the log still holds an entry
                        ' for the deleted record.
                        .Open("Select * from tblBelrovioLog where TableName = '" & Replace(TableName, "'", "''") & "' and ID = " & DeletedID)
                        If .RecordCount > 0 Then
                            .Close()
                            ' Text values are embedded with single quotes doubled, which is SQL
                            ' string-literal escaping; the numeric user ID and DeletedID go in as
                            ' they are.
                            .Source = "Update tblBelrovioLog Set DeleterUserID=" & FormExecuter.Classes.UserSession.ID & " ,DeleteDate=GetDate() ,FarsiDeleteDate='" & Replace(datToday.FarsiDate, "'", "''") & "' Where TableName = '" & Replace(TableName, "'", "''") & "' and ID = " & DeletedID
                            .Open()
                        Else
                            .Close()
                        End If
                        ' Links are removed in both directions: rows where this record is the
                        ' reference form and rows where it is the related form, both matched by
                        ' FormID as the form type.
                        .Source = "delete from  tblBelrovioRelatedForms where (ReferenceFormTypeID=" & FormID & " and ReferenceFormID=" & DeletedID & " ) or (RelatedFormTypeID=" & FormID & " and RelatedFormID=" & DeletedID & " ) "
                        .Open()
                        If isERPDB Then
                            ' The key is parsed again from CurWhereClause: "ID=125" becomes "125"
                            ' and Val gives 125. Val stops at the first non-numeric text, so
                            ' "ID=125 and X=1" also gives 125. A clause written as "ID = 125" is
                            ' left unchanged by Replace, so Val returns 0.
                            Dim DeletedID_Int As Integer = Val(Replace(CurWhereClause, "ID=", ""))
                            ' DoExtendedRelatedForms is called once per dependent table, each with
                            ' False as the last argument, before the direct deletes that follow.
                            DoExtendedRelatedForms(FormID, DeletedID_Int, TableName, "tblInventoryReceipt", False)
                            DoExtendedRelatedForms(FormID, DeletedID_Int, TableName, "tblInventoryDispatch", False)
                            DoExtendedRelatedForms(FormID, DeletedID_Int, TableName, "tblACITrans", False)
                            DoExtendedRelatedForms(FormID, DeletedID_Int, TableName, "tblBDGTrans", False)
                            ' Accounting rows are deleted children first: detail-detail rows, then
                            ' detail rows, then the tblACITrans headers matched by FormTypeID and
                            ' FormID. Each child row is gone before the row it points to.
                            .Open("Delete tblACITransDetailDetail Where TransID in (Select ID from tblACITrans Where FormTypeID=" & FormID & " and FormID=" & Val(Replace(CurWhereClause, "ID=", "")) & ")")
                            .Open("Delete tblACITransDetail Where TransID in (Select ID from tblACITrans Where FormTypeID=" & FormID & " and FormID=" & Val(Replace(CurWhereClause, "ID=", "")) & ")")
                            .Open("Delete tblACITrans Where FormTypeID=" & FormID & " and FormID=" & Val(Replace(CurWhereClause, "ID=", "")))
                            ' Receipt and dispatch details are chosen by EnterID and ExitID among
                            ' the IDs that tblInvEnter and tblInvExit hold for this form, before
                            ' the header rows are deleted.
                            .Open("Delete tblInventoryReceiptDetail Where EnterID in (Select ID from tblInvEnter Where FormTypeID=" & FormID & " and FormID=" & Val(Replace(CurWhereClause, "ID=", "")) & ")")
                            .Open("Delete tblInventoryReceipt Where FormTypeID=" & FormID & " and FormID=" & Val(Replace(CurWhereClause, "ID=", "")))
                            .Open("Delete tblInventoryDispatchDetail Where ExitID in (Select ID from tblInvExit Where FormTypeID=" & FormID & " and FormID=" & Val(Replace(CurWhereClause, "ID=", "")) & ")")
                            .Open("Delete tblInventoryDispatch Where FormTypeID=" & FormID & " and FormID=" & Val(Replace(CurWhereClause, "ID=", "")))
                        End If
                    Else
                        .Close()
                    End If


                End With
            End Using
            ' Listeners are notified only on this success path, after every statement in the Try
            ' has run.
            RaiseEvent FormDeleted(Me, EventArgs.Empty)

            ErrNumber = 0
            ErrDesc = ""
            Return True
        Catch ex As Exception
            ErrNumber = -1
            ErrDesc = ex.Message
            ' For a SQL Server foreign-key conflict the dependent table name is cut out of the
            ' message text. With '...table "dbo.tblX", column ...', Start is the position of
            ' "dbo." and Lenth is the position of the following ", column", which is Start+9. Mid
            ' then begins at Start+4 and takes 9-5 = 4 characters, giving tblX without its closing
            ' quote.
            If InStr(ErrDesc, "DELETE statement conflicted with the REFERENCE constraint") > 0 AndAlso InStr(ErrDesc, "dbo.") > 0 Then
                Dim DependentTable As String = ""
                Dim Start As Integer = InStr(ErrDesc, "dbo.")
                Dim Lenth As Integer = InStr(Start, ErrDesc, ", column")
                DependentTable = Mid(ErrDesc, Start + 4, Lenth - Start - 5)


                Using rs As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
                    With rs
                        If .State = ADORecordSetStates.adStateClosed = False Then .Close()
                        ' The friendly message is used only if the dependent table is registered
                        ' in tblBelrovioTable; otherwise ErrDesc keeps the raw exception text.
                        .Open("Select * from tblBelrovioTable Where Name='" & Replace(DependentTable, "'", "''") & "'")
                        If .RecordCount > 0 Then
                            ErrDesc = "برخی از اطلاعات فرم " & .Fields("Description") & " به این رکورد اطلاعاتی وابسته است. بنابراین امکان حذف این رکورد وجود ندارد."
                        End If
                        .Close()
                    End With
                End Using
            Else
                ' Messages carrying the markers "@@" and "##" yield only the text between them:
                ' "x@@Not allowed##y" gives "Not allowed". This expects "@@" to come before "##".
                If ex.Message.IndexOf("##") >= 0 AndAlso ex.Message.IndexOf("@@") >= 0 Then
                    ErrDesc = ex.Message.Substring(ex.Message.IndexOf("@@") + 2, ex.Message.IndexOf("##") - ex.Message.IndexOf("@@") - 2)
                Else
                    ' Any other exception leaves ErrDesc empty, so callers see only ErrNumber -1.
                    ErrDesc = ""
                End If
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keeps an ancestor table in step with TableName's ParentID hierarchy: for record ID, one row
    ''' per ancestor holding (ancestor, ID, distance). It returns without changes unless TableName
    ''' has a ParentID column and a matching related table is found. IsNewState selects between
    ''' adding rows and rebuilding them after a parent change, with OldParentID as the parent before
    ''' the edit.
    ''' </summary>
    Private Sub ChildsInsert(ByVal TableName As String, ByVal ID As Integer, ByVal ParentID As Integer, ByVal OldParentID As Integer, ByVal IsNewState As Boolean)
        Dim ParentIDColumn As String = ""
        Dim ChildIDColumn As String = ""
        Dim LevelColumn As String = ""
        Dim RelatedTable As String = ""
        Dim SelectParentID As Integer = -1
        Dim SelectChildID As Integer = -1
        Dim TmpParentID As Integer = -1
        TmpParentID = OldParentID

        Using rs As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
            With rs
                If .State = ADORecordSetStates.adStateOpen Then .Close()

                ' Tables without a ParentID column in tblBelrovioColumn have no hierarchy, and the
                ' Else branch leaves the method.
                .Source = "select * from tblBelrovioColumn where   TableName='" & Replace(TableName, "'", "''") & "' and  Name='ParentID'"
                .Open()
                If .RecordCount > 0 Then
                    .Close()
                    ' Candidates are tables whose name contains the first half of TableName and
                    ' that reference TableName.ID at least twice, once for the parent column and
                    ' once for the child column. With integer division, "tblAccount" (length 10)
                    ' gives "tblAc". The first candidate whose name contains "PARENT" in any case
                    ' is used.
                    .Source = "select * from tblBelrovioTable where Name like '%" & Replace(Strings.Left(TableName, Len(TableName) \ 2), "'", "''") & "%' and (Select count(*) from tblBelrovioRelatedTables Where ReferenceTable='" & Replace(TableName, "'", "''") & "' and DependentTable=tblBelrovioTable.Name and ReferenceKey='ID')>=2"
                    .Open()
                    If .RecordCount > 0 Then
                        While Not .EOF
                            If InStr(1, UCase(.Fields("Name").ToString), "PARENT") > 0 Then
                                RelatedTable = .Fields("name").ToString
                                Exit While
                            End If
                            .MoveNext()
                        End While
                    End If
                    .Close()
                Else
                    .Close()
                    Exit Sub
                End If
            End With
        End Using

        If RelatedTable = "" Then Exit Sub
        Using rs As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
            With rs
                If .State = ADORecordSetStates.adStateOpen Then .Close()
                .Source = "select * from tblBelrovioColumn where TableName='" & Replace(RelatedTable, "'", "''") & "' "
                .Open()
                If .RecordCount > 0 Then
                    While Not .EOF
                        ' Column roles come from names: CHILDID is the child column, any name
                        ' containing LEVEL is the level column, and any other column except ID is
                        ' the parent column. When several columns qualify, the last one read wins.
                        If UCase(.Fields("name").ToString) <> "ID" AndAlso Not (UCase(.Fields("name").ToString) = "CHILDID" OrElse InStr(1, UCase(.Fields("name").ToString), "LEVEL") <> 0) Then ParentIDColumn = .Fields("name").ToString
                        If UCase(.Fields("name").ToString) = "CHILDID" Then ChildIDColumn = .Fields("name").ToString
                        If InStr(1, UCase(.Fields("name").ToString), "LEVEL") Then LevelColumn = .Fields("name").ToString
                        .MoveNext()
                    End While
                End If
                .Close()

                ' For a new record, SelectParentID stays at ID as the child and SelectChildID
                ' counts the distance from 1. Each step records (ancestor, ID, distance) and then
                ' climbs to the ancestor's own ParentID, with NULL read as 0. For ID 50 under 20
                ' under 5 (root), this inserts (20,50,1) and (5,50,2) and stops when ParentID
                ' becomes 0.
                If IsNewState Then
                    SelectChildID = 1
                    SelectParentID = ID

                    While ParentID > 0
                        If .State = ADORecordSetStates.adStateClosed = False Then .Close()
                        .Open("select * from  " & RelatedTable & "  where  " & ParentIDColumn & "=" & ParentID & " and " & ChildIDColumn & "=" & SelectParentID & " ")
                        ' The pair is inserted only when it isn't already present, so repeated
                        ' calls for a new record add no duplicate rows.
                        If .RecordCount > 0 Then .Close() Else .Close() : .Source = "insert into " & RelatedTable & "(" & ParentIDColumn & "," & ChildIDColumn & "," & LevelColumn & ")values(" & ParentID & "," & SelectParentID & "," & SelectChildID & " )" : .Open()
                        .Source = "select isnull(ParentID,0) as ParentID from " & TableName & "  where ID=" & ParentID
                        .Open()
                        If .RecordCount > 0 Then
                            ParentID = DBVal(.Fields("ParentID").ToString())
                        End If
                        .Close()
                        SelectChildID = SelectChildID + 1
                    End While
                Else
                    SelectChildID = 1
                    SelectParentID = ID
                    ' On edit, nothing is rebuilt when the parent is unchanged; TmpParentID holds
                    ' OldParentID.
                    If ParentID = TmpParentID Then Exit Sub

                    ' The first delete removes every row linking one of ID's ancestors to one of
                    ' ID's descendants, which are the paths through ID that the old parent
                    ' created. The second delete removes ID's own ancestor rows.
                    .Open("Delete " & RelatedTable & " Where (" & ParentIDColumn & " in  (select " & ParentIDColumn & " From " & RelatedTable & " where " & ChildIDColumn & " = " & ID & "))  and (  " & ChildIDColumn & " in  (select " & ChildIDColumn & " From " & RelatedTable & "   where " & ParentIDColumn & "= " & ID & "))")
                    .Open(" Delete " & RelatedTable & " where " & ChildIDColumn & "= " & ID)

                    ' ID's ancestor rows are rebuilt from the new parent upward, with the same
                    ' walk as for a new record but without the existence check, because the old
                    ' rows were just deleted.
                    Dim PID As Integer = ParentID
                    SelectChildID = 1
                    While PID > 0
                        If .State = ADORecordSetStates.adStateClosed = False Then .Close()
                        .Open("insert into " & RelatedTable & "(" & ParentIDColumn & "," & ChildIDColumn & "," & LevelColumn & ")values(" & PID & "," & ID & "," & SelectChildID & " )")
                        .Source = "select isnull(ParentID,0) as ParentID from " & TableName & "  where ID=" & PID
                        .Open()
                        If .RecordCount > 0 Then
                            PID = DBVal(.Fields("ParentID").ToString())
                        End If
                        .Close()
                        SelectChildID = SelectChildID + 1
                    End While
                    ' The subtree is relinked: for each new ancestor row TA of ID and each
                    ' descendant row TB of ID, a row (TA's ancestor, TB's child) is inserted. Its
                    ' level is TB's level plus the level of any row whose parent and child columns
                    ' both equal TA's ancestor, or 0 when no such row exists.
                    .Open("Insert into " & RelatedTable & "  select TA." & ParentIDColumn & ", TB." & ChildIDColumn & ", (TB." & LevelColumn & "  + isnull((select isnull(" & LevelColumn & ",0) from " & RelatedTable & " where " & ChildIDColumn & "=" & ParentIDColumn & " and " & ParentIDColumn & "=TA." & ParentIDColumn & "),0)) from " & RelatedTable & " as TA,  " & RelatedTable & " as TB  where TA." & ChildIDColumn & " = " & ID & " and TB." & ParentIDColumn & " = " & ID & "                ")
                End If


            End With
        End Using
    End Sub

    ''' <summary>
    ''' Runs the action configured on toolbar button cmd_index, reading its settings from the button
    ''' Tag through [Property]. OptionformType, DLLName and RunFunc choose a COM ProgID and whether
    ''' ClearShow or View is called on it. ActiveXName can also open another form: the generator
    ''' ProgID opens it through NonformClearShow or NonformView, and any other name gets ClearShow.
    ''' Exceptions raised by the COM calls are swallowed by empty Catch blocks.
    ''' </summary>
    Private Sub CallComObject(ByVal cmd_index As Integer)
        Dim cmd As Object
        Dim cmdName As String
        Dim cmd2 As String
        Dim cmd3 As String
        Dim sRecordset As String = ""
        Dim strPerface As String = ""
        Dim GroupID As Integer = 0
        Dim strMenu As String = ""
        Dim procCall As String
        Dim ParamsCollection As String
        Dim InVisibility As String
        Dim GrantVisible As String
        Dim Finalizationinstruction As String
        Dim GrantEnable As String
        Dim GrantDelete As String
        Dim Caption As String
        Dim SP As String
        Dim CN As String
        Dim FID As String
        Dim OPTDLL As String
        Dim ToolBarButtonID As Integer
        Dim MenuSelectIndex As Integer
        Dim MenuID As Integer
        Dim MenuIDCollection As String
        Dim ViewCaption As String
        Dim LogTableCollection As String
        Dim ChildCollection As String
        Dim ReportCollection As String
        Dim SimString As String
        Dim ClassTypeID As Integer
        Dim ColumnID As String
        Dim CommentString As String
        Dim IsLockedMode As Boolean
        Dim MenuRoot As String
        Dim MenuParentID As Integer
        Dim Res As String


        Dim GrantEdit As String
        Dim GrantViewDetail As String
        Dim strSQL As String = ""
        Dim FormCaption As String
        Dim KeyValue As String = ""
        Using rs As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
            With rs
                If .State = ADORecordSetStates.adStateOpen Then .Close()
                .Open("select Name from tblBelrovioFormType where Id=" & Me.FormID)
                If .RecordCount > 0 Then FormCaption = .Fields("Name").ToString
                .Close()
            End With
        End Using
        ' A disabled button does nothing, though the form-type name lookup above has already run
        ' by then.
        If Not CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Enabled Then Exit Sub
        cmdName = [Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "ActiveXName")
        cmd2 = [Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "ActiveX_Name")
        cmd3 = [Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "ActiveX_ID")
        ' OPTDLL becomes the component ProgID: optactivex and optdll both take DLLName, while
        ' optform and any other value leave it empty.
        Select Case LCase([Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "OptionformType"))
            Case "optform"
                OPTDLL = ""
            Case "optactivex"
                OPTDLL = [Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "DLLName")
            Case "optdll"
                OPTDLL = [Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "DLLName")
            Case Else
                OPTDLL = ""
        End Select

        ' A RunFunc with no DLL falls back to the generator ProgID.
        If OPTDLL = "" AndAlso UCase([Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "RunFunc")) <> "" Then
            OPTDLL = "comformGenerator.comformExe.ocx"
        End If

        ' This branch is taken when RunFunc is set and either the ProgID is the generator's or
        ' RunFunc is something other than ClearShow or View. Only the generator ProgID does
        ' anything inside it, so a non-generator DLL with RunFunc "Print" ends here without any
        ' call.
        If OPTDLL <> "" AndAlso UCase([Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "RunFunc")) <> "" AndAlso (UCase(OPTDLL) = UCase("comformGenerator.comformExe.ocx") OrElse (UCase([Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "RunFunc")) <> UCase("ClearShow") AndAlso UCase([Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "RunFunc")) <> UCase("View"))) Then
            If UCase(OPTDLL) = UCase("comformGenerator.comformExe.ocx") AndAlso UCase([Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "RunFunc")) <> "" Then
                Select Case LCase([Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "RunFunc"))
                    Case "clearshow"
                        If FormExecuter.Classes.Util.CreateComObject(cmd, OPTDLL) Then
                            FormExecuter.Classes.Util.SetControlUserProperties(cmd)
                            Try
                                CallByName(cmd, "ClearShow", CallType.Method)
                            Catch
                            End Try
                        End If
                    ' View runs only when getPrimaryKeyControl returns True, and receives the key
                    ' value it filled in.
                    Case "view"
                        If getPrimaryKeyControl(KeyValue) Then
                            If FormExecuter.Classes.Util.CreateComObject(cmd, OPTDLL) Then
                                FormExecuter.Classes.Util.SetControlUserProperties(cmd)
                                Try
                                    CallByName(cmd, "View", CallType.Method, KeyValue)
                                Catch
                                End Try
                            End If
                        End If
                    Case Else
                        If FormExecuter.Classes.Util.CreateComObject(cmd, OPTDLL) Then
                            Select Case LCase([Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "RunFunc"))
                                Case "clearshow"
                                    FormExecuter.Classes.Util.SetControlUserProperties(cmd)
                                    Try
                                        CallByName(cmd, "ClearShow", CallType.Method)
                                    Catch
                                    End Try
                                Case "view"
                                    If getPrimaryKeyControl(KeyValue) Then FormExecuter.Classes.Util.SetControlUserProperties(cmd)
                                    Try
                                        CallByName(cmd, "View", CallType.Method, KeyValue)
                                    Catch
                                    End Try
                            End Select
                        End If
                End Select
            End If
        Else
            ' Non-generator components with RunFunc ClearShow or View are created by ProgID here.
            If UCase(OPTDLL) <> UCase("comformGenerator.comformExe.ocx") AndAlso UCase([Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "RunFunc")) <> "" Then
                If FormExecuter.Classes.Util.CreateComObject(cmd, OPTDLL) Then
                    Select Case LCase([Property](CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag, "RunFunc"))
                        Case "clearshow"
                            FormExecuter.Classes.Util.SetControlUserProperties(cmd)
                            Try
                                CallByName(cmd, "ClearShow", CallType.Method)
                            Catch
                            End Try
                        Case "view"
                            If getPrimaryKeyControl(KeyValue) Then FormExecuter.Classes.Util.SetControlUserProperties(cmd)
                            Try
                                CallByName(cmd, "View", CallType.Method, KeyValue)
                            Catch
                            End Try
                    End Select
                End If

            End If
            ' ActiveXName is handled separately from RunFunc and runs after any RunFunc call in
            ' this branch.
            If cmdName <> "" Then
                If UCase(cmdName) = UCase("comformGenerator.comformExe.ocx") Then
                    ' Res is the Tag string, in which InvokedValueString and IDWhereClause are
                    ' rewritten with the values GetParamterValueStr resolves. Colons then become
                    ' ampersands, so "A=1:B=2" becomes "A=1&B=2".
                    Res = CType(bti.Item(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag.ToString()
                    setProperty(Res, "InvokedValueString", GetParamterValueStr([Property](Res, "InvokedValueString"), "string"))
                    setProperty(Res, "IDWhereClause", GetParamterValueStr([Property](Res, "IDWhereClause"), "string"))
                    Dim InvokedValueString As String = Replace([Property](Res, "InvokedValueString"), ":", "&")
                    Dim IDWhereClause As String = [Property](Res, "IDWhereClause")
                    Dim TypeID As Integer = DBVal([Property](Res, "FormTypeID"))
                    Dim strMasterTable As String = ""
                    DataHub.rssqlCommon1.Close()
                    ' The target form type's master table is the one flagged IsMaster=1; without
                    ' one, nothing is opened.
                    DataHub.rssqlCommon1.Source = "Select TableName from tblBelrovioTableFormRelationship Where FormTypeID=" & TypeID & " and IsMaster=1"

                    DataHub.rssqlCommon1.Open()
                    strMasterTable = ""
                    If DataHub.rssqlCommon1.RecordCount <> 0 Then
                        strMasterTable = DataHub.rssqlCommon1.Fields("TableName").ToString
                    End If
                    DataHub.rssqlCommon1.Close()

                    If strMasterTable <> "" Then
                        Using rs As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
                            With rs
                                If .State = ADORecordSetStates.adStateOpen Then .Close()
                                ' The target opens with NonformClearShow and the invoked values
                                ' when no master row matches IDWhereClause, and with NonformView
                                ' on that clause when one does.
                                .Open("select * from " & strMasterTable & " where " & IDWhereClause)
                                If .RecordCount <= 0 Then
                                    .Close()
                                    FormExecuter.Classes.Util.NonformClearShow(TypeID, InvokedValueString)
                                Else
                                    .Close()
                                    FormExecuter.Classes.Util.NonformView(TypeID, IDWhereClause, InvokedValueString)
                                End If
                            End With
                        End Using
                    Else
                        Exit Sub
                    End If
                Else
                    ' Any other ActiveXName is treated as a ProgID, and ClearShow is called on the
                    ' created object.
                    If FormExecuter.Classes.Util.CreateComObject(cmd, cmdName) Then
                        FormExecuter.Classes.Util.SetControlUserProperties(cmd)
                        Try
                            CallByName(cmd, "ClearShow", CallType.Method)
                        Catch
                        End Try
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs a stored procedure by name, binding each declared parameter to the form control with
    ''' the same name, then copies output values back into the controls. Returns True on success; on
    ''' an exception it shows the message and returns False.
    ''' </summary>
    Private Function CallSPA(ByVal SP_expression As String) As Boolean
        ' An empty expression leaves through Exit Function, so the result is the Boolean default
        ' False and nothing runs.
        If SP_expression = "" Then Exit Function
        Try
            Dim SPName As String = ""
            Dim Parameters As String = ""
            ' Only SPName is used from here on; parameter values come from controls matched by
            ' name.
            DecodeSP(SP_expression, SPName, Parameters)
            Dim ParameterNames As New ArrayList
            Dim ParameterDirections As New ArrayList
            Dim ParameterTypes As New ArrayList
            Dim ParameterSizes As New ArrayList

            ' The four lists are parallel and follow the procedure's declared order, so index i
            ' refers to the same parameter in each and in ParamsCollection.
            GetStoredProcedureParametersA(SPName, ParameterNames, ParameterDirections, ParameterTypes, ParameterSizes)
            Dim ParamsCollection As New ArrayList
            Dim i As Integer
            For i = 0 To ParameterNames.Count - 1
                Dim ctl1 As System.Windows.Forms.Control = ControlWhoseName(ParameterNames(i).ToString())
                If Not ctl1 Is Nothing Then
                    ' Controls named with "dat" are date controls and pass EnglishDate, or DBNull
                    ' when empty. Other controls pass ControlValue for the ControlID in their Tag,
                    ' and a parameter with no matching control gets DBNull.
                    If Strings.Left(ctl1.Name, 3) <> "dat" Then
                        ParamsCollection.Add(ControlValue(DBVal([Property](ctl1.Tag, "ControlID"))))
                    Else
                        If DirectCast(ctl1, AxBriveVia.AxBelrovioDate).IsNull() = False Then
                            ParamsCollection.Add(DirectCast(ctl1, AxBriveVia.AxBelrovioDate).EnglishDate)
                        Else
                            ParamsCollection.Add(DBNull.Value)
                        End If
                    End If
                Else
                    ParamsCollection.Add(DBNull.Value)
                End If
            Next
            ' Output values are read back from ParamsCollection at the same index, so
            ' RunStoredProcedureA must write them into the list.
            RunStoredProcedureA(SPName, ParamsCollection)
            For i = 0 To ParameterNames.Count - 1
                ' Input-only parameters are skipped, so both the copy-back and the MESSAGE check
                ' below apply only to Output and InputOutput parameters.
                If CType(ParameterDirections(i), ParameterDirection) <> ParameterDirection.InputOutput AndAlso CType(ParameterDirections(i), ParameterDirection) <> ParameterDirection.Output Then Continue For
                If Not ControlWhoseName(ParameterNames(i).ToString()) Is Nothing Then
                    ' For "cur" controls the value is copied and a result of "-1" is shown as
                    ' empty. "slt" controls are updated only in Add or Edit mode, and every other
                    ' control is always updated.
                    If Strings.Left(ControlWhoseName(ParameterNames(i).ToString()).Name, 3) = "cur" Then
                        CopyToControls("NO_FIELD", ParamsCollection(i).ToString(), ParameterNames(i).ToString())
                        If ControlWhoseName(ParameterNames(i).ToString()).Text = "-1" Then
                            ControlWhoseName(ParameterNames(i).ToString()).Text = ""
                        End If
                    ElseIf Strings.Left(ControlWhoseName(ParameterNames(i).ToString()).Name, 3) = "slt" Then

                        If (formMode = FormExecuter.Classes.Util.FormStatus.Add OrElse formMode = FormExecuter.Classes.Util.FormStatus.Edit) Then
                            CopyToControls("NO_FIELD", ParamsCollection(i).ToString(), ParameterNames(i).ToString())
                        End If

                    Else
                        CopyToControls("NO_FIELD", ParamsCollection(i).ToString(), ParameterNames(i).ToString())
                    End If
                End If
                ' An output parameter named MESSAGE, in any case, is shown to the user when its
                ' value isn't blank.
                If FormExecuter.Classes.Util.UCase(ParameterNames(i).ToString()) = "MESSAGE" Then
                    Dim strMessage As String = ParamsCollection(i).ToString()
                    If FormExecuter.Classes.Util.Trim(strMessage) <> "" Then
                        FormExecuter.Classes.Util.FarsiMessageBox("توجه", strMessage)
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            FarsiMessageBox("خطا", ex.Message)
            Return False
        End Try

    End Function

    Private Function DecodeSPA(ByVal inSPQuery As String, ByRef spName As String, ByRef Parameters As String) As Boolean
        If inSPQuery.IndexOf(" ") + 1 > 0 Then
            spName = inSPQuery.Substring(0, inSPQuery.IndexOf(" ")).Trim()
            Parameters = inSPQuery.Substring(inSPQuery.IndexOf(" ")).Trim()
        Else
            spName = inSPQuery.Trim()
            Parameters = ""
        End If
        Return True
    End Function

    ''' <summary>
    ''' Asks SQL Server for a procedure's parameters with SqlCommandBuilder.DeriveParameters and
    ''' replaces the contents of the four lists. curConnection is closed if open, reopened for the
    ''' derivation, and closed again afterwards.
    ''' </summary>
    Public Sub GetStoredProcedureParametersA(ByVal name As String, ByRef parameterNames As ArrayList, ByRef parameterDirections As ArrayList, ByRef parameterTypes As ArrayList, ByRef parameterSizes As ArrayList)
        Dim cmd As New SqlCommand()
        cmd.Connection = DataHub.curConnection
        cmd.CommandText = name
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 300
        If DataHub.curConnection.State <> ConnectionState.Closed Then DataHub.curConnection.Close()
        DataHub.curConnection.Open()
        SqlCommandBuilder.DeriveParameters(cmd)
        parameterNames.Clear()
        parameterDirections.Clear()
        parameterTypes.Clear()
        parameterSizes.Clear()
        Dim i As Integer
        ' The loop starts at 1 because DeriveParameters puts the return value at index 0, and
        ' Substring(1) strips the leading "@" so names match control names.
        For i = 1 To cmd.Parameters.Count - 1
            parameterNames.Add(CType(cmd.Parameters(i).ParameterName.Substring(1), String))
            parameterDirections.Add(cmd.Parameters(i).Direction)
            parameterTypes.Add(cmd.Parameters(i).SqlDbType)
            parameterSizes.Add(cmd.Parameters(i).Size)
        Next
        DataHub.curConnection.Close()
    End Sub
End Class
End Namespace
