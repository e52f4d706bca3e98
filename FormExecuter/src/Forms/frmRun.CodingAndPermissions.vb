Imports FormExecuter.Classes.Util
Imports FormExecuter.Classes
Imports System.Security.AccessControl

Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form

#Region "Variables, Types, Enums, ..."

    'Particular****************************
    '***************************************


#End Region
    ''' <summary>
    ''' Marks the form as changed by adding one trailing asterisk to the caption, and a second call
    ''' leaves it unchanged. Then it enables every toolbar button in bti except those whose Tag
    ''' Name, compared in upper case, is CMD_SAVE, CMD_TEMP_SAVE, CMD_FINAL_SAVE or CMD_CANCEL, so
    ''' the states of those four are left as they were.
    ''' </summary>
    Private Sub formChanged()
        If Strings.Right(Me.Text, 1) <> "*" Then
            Me.Text = Me.Text & "*"
        End If
        Dim i As Integer
        i = 0
        Do While i <= bti.Count - 1
            ' The Name is read from the Tag four times, once for each excluded command. A button
            ' is enabled only when it matches none of them.
            If UCase([Property](CType(bti(i), DevComponents.DotNetBar.ButtonItem).Tag, "Name")) <> "CMD_SAVE" AndAlso UCase([Property](CType(bti(i), DevComponents.DotNetBar.ButtonItem).Tag, "Name")) <> "CMD_TEMP_SAVE" AndAlso _
            UCase([Property](CType(bti(i), DevComponents.DotNetBar.ButtonItem).Tag, "Name")) <> "CMD_FINAL_SAVE" AndAlso UCase([Property](CType(bti(i), DevComponents.DotNetBar.ButtonItem).Tag, "Name")) <> "CMD_CANCEL" Then
                CType(bti(i), DevComponents.DotNetBar.ButtonItem).Enabled = True
            End If
            i = i + 1
        Loop
    End Sub

    ''' <summary>
    ''' For each selector in slt, reads the WhereClause entry from its Tag and skips it when that
    ''' entry is blank. Otherwise it passes the clause through CheckWhereClause and gives the result
    ''' to both the list view and the tree view, so the two always filter alike.
    ''' </summary>
    Private Sub UpdateWClauseMasterPicker()
        Dim text As String
        Dim i As Integer
        i = 0
        Do While i <= slt.Count - 1
            text = [Property](CType(slt.Item(i), Control).Tag.ToString, "WhereClause")
            If Trim(text) <> "" Then
                text = CheckWhereClause(text)
                CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfList = text
                CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).WhereClauseOfTree = text
            End If
            i = i + 1
        Loop

    End Sub


    ''' <summary>
    ''' Works out the next Code for record CurID of TableName. It returns "-1" when the table has no
    ''' Code column, "0" when no coding method can be found, "-1111" when the number lock is busy,
    ''' and otherwise the new code as text. Every query runs in turn on the one
    ''' DataHub.rssqlCommand3 recordset, so each is closed before the next Source is set.
    ''' </summary>
    Public Function getCodingByCodeType( _
        ByVal TableName As String, ByVal CurID As Integer, ByVal FieldCodeType As String) As String

        Dim iMasterFormID As Integer = -1
        Dim MCode As Integer = -1
        Dim BeginDate As String = ""
        Dim EndDate As String = ""
        Dim basedOnLetterNumber As String = ""
        Dim AffectOnAcc As Boolean = False
        Dim s As String = ""

        Using rsCommand As ADORecordSet = DataHub.rssqlCommand3
        With rsCommand
            Dim CodingMethodTypeID2 As Integer
            Dim strDateField As String
            If .State = ADORecordSetStates.adStateOpen Then .Close()
            .Source = "select Type from tblBelrovioColumn where TableName='" & TableName & "' and Name='Code' "
            .Open()
            If .RecordCount = 0 Then
                .Close()
                s = "-1" 'NO Code
                Return s
            Else
                ' A Code column whose Type is blank is treated as int.
                If .Fields("Type").ToString = "" Then
                    FieldCodeType = "int"
                Else
                    FieldCodeType = .Fields("Type").ToString
                End If
                .Close()

                CodingMethodTypeID2 = -1

                ' The coding method comes from the form that is master for this table. If there is
                ' none, iMasterFormID stays -1 and the next lookup finds no row, so the method
                ' stays -1.
                .Source = "select FormTypeID from tblBelrovioTableFormRelationship where TableName='" & TableName & "'  and IsMaster=1"
                .Open()
                If .RecordCount > 0 Then
                    iMasterFormID = DBVal(.Fields("FormTypeID").ToString)
                End If
                .Close()

                .Source = "select * from tblBelrovioFormType where ID=" & iMasterFormID
                .Open()
                If .RecordCount > 0 Then
                    CodingMethodTypeID2 = DBVal(.Fields("CodingMethodTypeID").ToString)
                    AffectOnAcc = [Cbool](.Fields("AffectOnAccountingSystem").ToString)
                End If
                .Close()

                ' An explicit method (0 or more) is kept, and so is a master form that does not
                ' affect accounting. Only an accounting form with no method goes on to the guess
                ' below.
                If Not AffectOnAcc OrElse CodingMethodTypeID2 >= 0 Then

                Else
                    'friendly recognition
                    'first go to dd
                    .Source = "Select ID from tblBelrovioColumn Where TableName='" & TableName & "' and Name='DoneDate'"
                    ' The guess gives method 3 (numbering per accounting period) when the table
                    ' has a DoneDate column, and method 1 (plain running number) when it does not.
                    .Open()
                    If .RecordCount <> 0 Then
                        CodingMethodTypeID2 = 3
                    Else
                        CodingMethodTypeID2 = 1
                    End If
                    .Close()

                End If
                If CodingMethodTypeID2 < 0 Then
                    s = "0"
                    Return s
                End If
                ''end friendly recognition
                strDateField = "DoneDate"
                If .State = ADORecordSetStates.adStateOpen Then .Close()
                .Source = "select ID from tblBelrovioColumn where TableName='" & TableName & "' and Name='" & strDateField & "'"
                .Open()
                If .RecordCount = 0 Then
                    strDateField = ""
                End If
                .Close()

                If strDateField = "" Then
                    strDateField = "DocDate"
                    If .State = ADORecordSetStates.adStateOpen Then .Close()
                    .Source = "select ID from tblBelrovioColumn where TableName='" & TableName & "' and Name='" & strDateField & "'"
                    .Open()
                    If .RecordCount = 0 Then
                        strDateField = ""
                    End If
                    .Close()
                End If
                If strDateField = "" Then
                    If .State = ADORecordSetStates.adStateOpen Then .Close()
                    .Source = "select name from tblBelrovioColumn where TableName='" & TableName & "' and Name like '%Date%'"
                    .Open()
                    If .RecordCount > 0 Then
                        ' Stops at the first qualifying name. Names containing FARSI are passed
                        ' over, so a table whose only date columns are Farsi ones falls back to
                        ' DoneDate.
                        Do Until .EOF OrElse (strDateField <> "")
                            If InStr(1, UCase(.Fields("name").ToString), "FARSI") = 0 Then
                                strDateField = .Fields("name").ToString
                            End If
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                End If
                If strDateField = "" Then strDateField = "DoneDate"
                ' Any method other than 1 to 4, including 0, matches no case, so s stays empty and
                ' the empty string is returned.
                Select Case CodingMethodTypeID2
                    Case 1:
                        ' Method 1 is one more than the largest Code of all other rows. ID <>
                        ' CurID keeps the record's own code out. For example, other codes up to 41
                        ' give 42, and a table with no codes gives 0 + 1 = 1.
                        .Source = "select isnull(max(Code),0) as MCode from " & TableName & "  where ID <> " & CurID & " "
                        .Open()
                        If .RecordCount > 0 Then
                            MCode = DBVal(.Fields("mcode").ToString) + 1
                        End If
                        .Close()
                        s = MCode.ToString
                        Return s
                    Case 2:
                        ' Method 2 numbers by date. It takes the largest Code among other rows
                        ' dated on or before this record, plus one. For example, codes 1, 2 and 3
                        ' on three rising dates, with this record dated between the first and
                        ' second, give 2.
                        .Source = "select  isnull(max(code),0) as MCode from  " & _
                            TableName & "   where  ID <> " & CurID & " and  " & TableName & "." & strDateField & "<=(select " & strDateField & " from " & TableName & " where ID=" & CurID & " )  "
                        .Open()
                        If .RecordCount > 0 Then
                            MCode = DBVal(.Fields("mcode").ToString) + 1
                        End If
                        .Close()

                        ' Makes room for the inserted number by adding one to every coded row
                        ' dated after this record. In the example above, the old codes 2 and 3
                        ' become 3 and 4.
                        .Source = "Update " & TableName & " Set Code=Code+1    where   code is not null  and " & TableName & "." & strDateField & ">(select  " & strDateField & " from " & TableName & " where ID=" & CurID & " )  "
                        .Open()

                        s = MCode.ToString
                        Return s
                    Case 3:
                        ' Method 3 works like method 2 but inside one accounting period. It first
                        ' looks for the tblAciPeriodSpec row whose BeginDate to EndDate range
                        ' contains this record's date.
                        .Source = "select BeginDate,EndDate  from tblAciPeriodSpec where  " & _
                            "tblAciPeriodSpec.BeginDate<=(select " & strDateField & " from " & TableName & " where ID=" & CurID & ")  and  " & _
                            " (select " & strDateField & "  from " & TableName & " where ID=" & CurID & ")<=tblAciPeriodSpec.EndDate "
                        .Open()
                        If .RecordCount > 0 Then
                            BeginDate = .Fields("BeginDate").ToString
                            EndDate = .Fields("EndDate").ToString
                        End If
                        .Close()
                        ' If no period contains the date, it falls back to the period with the
                        ' latest BeginDate.
                        If BeginDate = "" Then
                            .Source = "select BeginDate,EndDate  from tblAciPeriodSpec Order by BeginDate Desc"
                            .Open()
                            If .RecordCount > 0 Then
                                BeginDate = .Fields("BeginDate").ToString
                                EndDate = .Fields("EndDate").ToString
                            End If
                            .Close()
                        End If


                        ' Largest code among other rows inside the period and not later than this
                        ' record, plus one. The period bounds go into the SQL as quoted text
                        ' produced by [CDate].
                        .Source = "select  isnull(max(code),0) as MCode from  " & _
                             TableName & "   where    ID <>" & CurID & " and  '" & [CDate](BeginDate) & "'<=" & TableName & "." & strDateField & _
                            "  and '" & [CDate](EndDate) & "'>=" & TableName & "." & strDateField & _
                            "   and  " & TableName & "." & strDateField & "<=(select " & strDateField & " from " & TableName & " where ID=" & CurID & " )  "
                        .Open()
                        If .RecordCount > 0 Then
                            MCode = DBVal(.Fields("mcode").ToString) + 1
                        End If
                        .Close()

                        ' Shifts up by one only the codes of rows later than this record within
                        ' the same period. Rows in other periods keep their numbers.
                        .Source = "Update " & TableName & " Set Code=Code+1    where   code is not null   and     '" & [CDate](BeginDate) & "'<=" & TableName & "." & strDateField & _
                            "  and '" & [CDate](EndDate) & "'>=" & TableName & "." & strDateField & _
                            "     and " & TableName & "." & strDateField & ">(select " & strDateField & " from " & TableName & " where ID=" & CurID & " )  "
                        .Open()

                        s = MCode.ToString
                        Return s
                    Case 4:
                        ' Method 4 lets stored procedures allocate the number while the master
                        ' form is locked for this record and user. A non-zero lock result means
                        ' someone else is allocating, so the user gets an error message and the
                        ' lock is not released here.
                        If DataHub.spBelrovioLockForm(iMasterFormID, CurID, UserSession.ID) <> 0 Then
                            FarsiMessageBox("خطا", "در حال حاضر فرد دیگری در حال تخصیص شماره می باشد.")
                            s = "-1111"
                        Else
                            ' Unlocks right after coding. The result is whatever
                            ' basedOnLetterNumber holds after spBelrovioCodding.
                            DataHub.spBelrovioCodding(CurID, iMasterFormID, basedOnLetterNumber)
                            DataHub.spBelrovioUnlockForm(iMasterFormID, CurID, UserSession.ID)
                            s = basedOnLetterNumber
                        End If

                End Select
            End If
        End With
        End Using
        Return s

    End Function

    ''' <summary>
    ''' Asks for a login through BelrovioLoginClass and stops with an error box if permission is
    ''' refused. Otherwise it builds a SQL connection string from the OLE one, stores both on the
    ''' form, fills UserSession and opens form 22230.
    ''' </summary>
    Private Sub button1_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs)
        Dim cls As New BriveViaLx.BelrovioLoginClass()
        cls.AskPermission()
        If (Not cls.HasPermission) Then
            MessageBox.Show("Error")
            Return
        End If

        ' Each value is cut from the OLE string between its key and the next key. The offset skips
        ' the key and its equals sign: "User ID=" is 8 characters, "Password=" 9, "Initial
        ' Catalog=" 16 and "Data Source=" 12. This relies on the keys appearing in exactly this
        ' order.
        Dim userName2 As String = cls.OLEConnectionString.Substring(cls.OLEConnectionString.IndexOf("User ID") + 8, cls.OLEConnectionString.IndexOf(";Initial Catalog") - cls.OLEConnectionString.IndexOf("User ID") - 8)
        Dim password2 As String = cls.OLEConnectionString.Substring(cls.OLEConnectionString.IndexOf("Password") + 9, cls.OLEConnectionString.IndexOf(";Persist Security Info") - cls.OLEConnectionString.IndexOf("Password") - 9)
        Dim db2 As String = cls.OLEConnectionString.Substring(cls.OLEConnectionString.IndexOf("Initial Catalog") + 16, cls.OLEConnectionString.IndexOf(";Data Source") - cls.OLEConnectionString.IndexOf("Initial Catalog") - 16)
        Dim server2 As String = cls.OLEConnectionString.Substring(cls.OLEConnectionString.IndexOf("Data Source") + 12, cls.OLEConnectionString.IndexOf(";Use Procedure") - cls.OLEConnectionString.IndexOf("Data Source") - 12)
        Dim sqlConnectionString As String
        sqlConnectionString = "User ID=" + userName2 + ";Password=" + password2 + ";Initial Catalog=" + db2 + ";Data Source=" + server2 + ";Packet Size=4096;"
        Me.ConnectionString = sqlConnectionString
        Me.OLEConnectionString = cls.OLEConnectionString
        UserSession.EmployeeID = cls.EmployeeID
        UserSession.PositionID = cls.positionID
        UserSession.ID = cls.UserID
        NonformClearShow(22230, "")

    End Sub

    ''' <summary>
    ''' Returns the name of the first column whose name contains FormID in the master table of this
    ''' form. It returns an empty string when the form has no master table or that table has no such
    ''' column.
    ''' </summary>
    Public Function FormFormID() As String
        Dim TableName As String = ""
        Dim ColName As String = ""
        Using rsResult As ADORecordSet = DataHub.rssqlResult
        With rsResult
            If .State = ADORecordSetStates.adStateOpen Then
                .Close()
            End If
            .Open("select TableName from tblBelrovioTableFormRelationship where IsMaster=1 and FormTypeID=" & Me.FormID)
            If .RecordCount > 0 Then
                TableName = .Fields("TableName").ToString
            End If
            .Close()
            .Open("select name from tblBelrovioColumn where TableName like '" & TableName & "' and Name like '%FormID%'")
            If .RecordCount > 0 Then
                ColName = .Fields("name").ToString
            End If
            .Close()
        End With
        End Using
        Return ColName
    End Function

    ''' <summary>
    ''' A form is editable only if the user has edit permission for it. For a saved record,
    ''' spBelrovioCanFormBeEdited must also not return 0.
    ''' </summary>
    Private Function FormEditable(ByVal userPositionID As Integer) As Boolean
        Dim StartPos As Integer
        Dim CurID As Integer
        'First Check Whether CanEdited or not
        'Generate FormID
        If CheckUserPermission(Me.FormID, FormActionsEnum.faEdit) Then
            ' The record ID is the text after the first equals sign of CurWhereClause. For
            ' example, "ID=125" gives StartPos 3 and Right(…, 6 - 3) = "125". With no equals sign,
            ' the whole clause is passed to DBVal.
            StartPos = InStr(1, Me.CurWhereClause, "=")
            CurID = 0
            CurID = DBVal(Strings.Right(Me.CurWhereClause, Len(Me.CurWhereClause) - StartPos))
            ' When CurID is 0 or less, as for an unsaved record or an unparsed clause, the
            ' database check is skipped and edit permission alone decides.
            If CurID > 0 Then
                If DataHub.spBelrovioCanFormBeEdited(userPositionID, CurID, Me.FormID) = 0 Then 'FormID in DB
                    Return False
                End If
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' On an ERP database, permission is granted in this order: an admin role, full access to the
    ''' form's system through any role, or any role whose access type for this form covers FormRole.
    ''' Otherwise a single stored procedure is asked.
    ''' </summary>
    Public Function CheckUserPermission(ByVal FormID As Integer, ByVal FormRole As FormActionsEnum) As Boolean
        Dim sysid As Integer = 0
        If isERPDB Then
            Dim roleID As Integer
            Dim hasp As Boolean = False

            Using rsSecure As ADORecordSet = DataHub.rssqlBelrovioFormSecurePositions
            With rsSecure
                If .State = ADORecordSetStates.adStateOpen Then .Close()
                .Source = "select RoleID from tblUserRole where UserID=" & UserSession.ID & " and RoleID in (Select ID from tblRole Where IsAdmin=1) "
                .Open()
                If .RecordCount > 0 Then
                    .Close()
                    Return True
                End If
                .Close()
                If .State = ADORecordSetStates.adStateOpen Then .Close()
                .Source = "select * from tblBelrovioFormType where ID=" & FormID
                .Open()
                If .RecordCount > 0 Then
                    sysid = DBVal(.Fields("SystemID").ToString)
                End If
                .Close()

                If .State = ADORecordSetStates.adStateOpen Then .Close()
                ' sysid stays 0 when the form type row is missing, so this only matches a system
                ' whose Id is 0.
                .Source = "select * from tblBelrovioSystem where Id in (select systemid from  tblRoleSystems where   IsFullAccess=1 and RoleID in (select RoleID from tblUserRole where UserID=" & UserSession.ID & ")) and id=" & sysid
                .Open()
                If .RecordCount > 0 Then
                    .Close()
                    Return True
                End If
                .Close()
                If .State = ADORecordSetStates.adStateOpen Then .Close()
                .Source = "select * from tblRoleForms where FormTypeID=" & FormID & " and " & _
                    " RoleID in (select RoleID from tblUserRole where UserID=" & UserSession.ID & ") "
                .Open()
                If .RecordCount > 0 Then
                    ' Walks the user's role rows for this form and stops at the first access type
                    ' that CheckOverlapedRoles accepts.
                    Do Until .EOF OrElse hasp
                        roleID = DBVal(.Fields("AccessTypeID").ToString)
                        hasp = CheckOverlapedRoles(roleID, FormRole)
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            End Using


            Return hasp
        Else
            ' The permission key joins form and action as FormID * 100 + FormRole. For example,
            ' form 35 with role value 2 gives 3502, which assumes role values stay below 100.
            Return DataHub.spBelrovioHasPermission(UserSession.ID, FormID * 100 + FormRole) = 1
        End If
    End Function

    ''' <summary>
    ''' Asks spBelrovioAccessTypeRole whether the access type includes the requested action, and
    ''' only a result of 1 counts as yes.
    ''' </summary>
    Public Function CheckOverlapedRoles(ByVal FormAccessTypeID As Integer, ByVal FormRole As FormActionsEnum) As Boolean
        Dim i As Integer
        i = DataHub.spBelrovioAccessTypeRole(FormAccessTypeID, FormRole)
        Return (i = 1)
    End Function

    ''' <summary>
    ''' Finds the master form behind a picker's source and, when needed, builds a position filter in
    ''' PickerWhereClause. A FormTypeIDPicker that is already set, or -1 from an earlier failure,
    ''' makes the method only clear the filter and return.
    ''' </summary>
    Public Sub getPickerFormTypeInfo(ByVal MajorView As String)
        'Called by Main && From Nav ---> CheckWhereClause
        Dim s As String = ""
        Dim tblName As String = ""
        Dim i, j As Integer
        Dim masterFormExists As Boolean = False

        If Me.FormTypeIDPicker <> 0 Then
            Me.PickerWhereClause = ""
            Exit Sub
        End If

        tblName = ""
        Using rsCommon As ADORecordSet = DataHub.rssqlCommon1
        With rsCommon
            ' A source whose name starts with "tbl" is taken as the table itself. Anything else is
            ' treated as a view, and its table is read from the view text in syscomments, using
            ' only the first row returned.
            If Strings.Left(MajorView, 3) = "tbl" Then
                tblName = MajorView
            Else
                .Open("SELECT * FROM syscomments WHERE (text LIKE '%CREATE VIEW%') AND (id IN (SELECT id FROM sysobjects WHERE xtype = 'v' AND name like '" & MajorView & "' ))")
                If .RecordCount > 0 Then
                    s = .Fields("Text").ToString
                    .Close()
                    ' Searches for FROM as a whole word. The character before it (s(i - 2), since
                    ' InStr is 1-based) and the character after it (s(i + 3)) must both be
                    ' delimiters, so a name such as FromDate is skipped and the search moves on.
                    i = InStr(1, UCase(s), "FROM")
                    Do While (i > 0 AndAlso tblName = "")
                        masterFormExists = True
                        If i > 1 Then
                            If Not IsDelimiter(s(i - 2)) Then
                                masterFormExists = False
                            End If
                        Else
                            masterFormExists = False
                        End If

                        If i + 4 <= Len(s) Then
                            If Not IsDelimiter(s(i + 3)) Then
                                masterFormExists = False
                            End If
                        Else
                            masterFormExists = False
                        End If
                        If masterFormExists Then
                            ' Skips the delimiters after FROM, then reads up to the next
                            ' delimiter. "FROM  dbo.tblX WHERE" gives "dbo.tblX", and that becomes
                            ' "tblX" after dbo. is removed and trailing delimiters are trimmed.
                            j = i + 4
                            Do While (j <= Len(s)) AndAlso IsDelimiter(s(j - 1))
                                j = CInt(j + 1)
                            Loop
                            i = j
                            Do While ((j <= Len(s)) AndAlso Not IsDelimiter(s(j - 1)))
                                If j <= Len(s) Then
                                    j = CInt(j + 1)
                                End If
                            Loop
                            tblName = Trim(Mid(s, i, j - i))
                            tblName = Replace(tblName, "dbo.", "")
                            Do While (Len(tblName) > 0 AndAlso IsDelimiter(tblName(Len(tblName) - 1)))
                                tblName = Strings.Left(tblName, Len(tblName) - 1)
                            Loop
                        Else
                            i = InStr(i + 1, UCase(s), "FROM")
                        End If
                    Loop
                Else
                    ' A view with no CREATE VIEW text marks the picker as having no master form
                    ' (-1), and PickerWhereClause is left untouched.
                    .Close()
                    Me.FormTypeIDPicker = -1
                    Exit Sub
                End If
            End If

            ' Searching for Masterform based on table name

            .Open("Select * from tblBelrovioTableFormRelationship Where IsNull(IsMaster, 1)=1 and TableName like '" & tblName & "' Order by FormTypeID")
            If .RecordCount > 0 Then
                Me.FormTypeIDPicker = DBVal(.Fields("FormTypeID").ToString)
            Else
                Me.FormTypeIDPicker = -1
            End If
            .Close()


            If Me.FormTypeIDPicker <> -1 Then
                ' System parameter 67 selects the security mode. A value of 2 defers to the master
                ' form's own SecurityTypeID, and a missing row counts as 0.
                .Open("select * from tblBelrovioSystemParameters where ID=67")
                If .RecordCount > 0 Then
                    j = DBVal(.Fields("Value").ToString)
                Else
                    j = 0
                End If
                .Close()
                'enum   'whether security is position based or not
                '{
                '   Role,
                '    Position
                '}
                If j = 2 Then
                    .Open("Select * from tblBelrovioFormType Where ID = " & Me.FormTypeIDPicker)
                    If .RecordCount > 0 Then j = DBVal(.Fields("SecurityTypeID").ToString)
                    .Close()
                End If

                ' Only mode 1 adds a filter. It keeps rows listed in tblBelrovioAllowablePosition
                ' for the user's position, matching formid to the source's id column, so MajorView
                ' must be usable as a table alias in the picker's query.
                If j = 1 Then
                    Me.PickerWhereClause = "  exists (select * from tblBelrovioAllowablePosition where formid=" & MajorView & ".id and formtypeid=" & Me.FormTypeIDPicker & " and PositionID=" & UserSession.PositionID & ") "
                Else
                    Me.PickerWhereClause = ""
                End If
            End If
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Space, carriage return, tab and line feed are the only characters that count as delimiters
    ''' when parsing view text.
    ''' </summary>
    Public Function IsDelimiter(ByVal inCh As Char) As Boolean
        Try
            Select Case inCh
                Case " "c, ControlChars.Cr, ControlChars.Tab
                    Return True
            End Select
            'It Can be possible that you want to let 
            'End Of Line be a delimiter as well
            Return inCh = ControlChars.Lf
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Decides whether button Index is the number allocation command. It must be an OperationTypeID
    ''' 12 command (CallSp in OperationTypes), its form name must contain "نامه", and its caption
    ''' must contain "تخصيص".
    ''' </summary>
    Public Function IsCmdAllocateNumber(ByVal Index As Integer) As Boolean
        Dim FormName As String = ""
        Dim cmdName As String = ""
        Dim systemID As Integer = -1
        Dim cmdButton As DevComponents.DotNetBar.ButtonItem = CType(bti(Index), DevComponents.DotNetBar.ButtonItem)
        If DBVal([Property](cmdButton.Tag, "OperationTypeID")) <> 12 Then
            Return False
        End If
        cmdName = cmdButton.Text
        Using rsSecure As ADORecordSet = DataHub.rssqlBelrovioFormSecurePositions
        With rsSecure
            If .State <> ADORecordSetStates.adStateClosed Then .Close()
            .Open("select Name, systemID from tblBelrovioFormType where Id=" & FormID)
            If .RecordCount > 0 Then
                FormName = .Fields("Name").ToString
                systemID = DBVal(.Fields("systemID").ToString)
            End If
            .Close()
            ' When the form row gives a system ID, the form must also belong to system 12 or 5.
            If systemID <> -1 Then
                If ((systemID = 12 OrElse systemID = 5) AndAlso InStr(1, FormName, "نامه") > 0) AndAlso InStr(1, cmdName, "تخصيص") > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
            ' Reached only when no form row was found or its SystemID reads as -1. With no row,
            ' FormName is empty and the result is False.
            If InStr(1, FormName, "نامه") > 0 AndAlso InStr(1, cmdName, "تخصيص") > 0 Then
                Return True
            Else
                Return False
            End If

        End With
        End Using

    End Function

    ''' <summary>
    ''' The first text control bound to AssignCode, matched without regard to case, decides the
    ''' result: True when its trimmed text is non-empty. With no such control the result is False.
    ''' </summary>
    Private Function CheckAssignCodeValue() As Boolean
        Dim i As Integer
        Dim ColumnName As String = "AssignCode"
        i = 0
        Do While i <= txt.Count - 1
            If LCase([Property](CType(txt(i), Control).Tag, "ColumnName")) = LCase(ColumnName) Then
                Return Trim(CType(txt(i), Control).Text) <> ""
            End If
            i = i + 1
        Loop
        Return False
    End Function

    Private Function IsAllControlsEmpty() As Boolean
        Return False
    End Function

#Region "Invoking Document for AciTrans & InvEnter "
    ''' <summary>
    ''' Opens the accounting document linked to the current record. The button must be enabled, and
    ''' the ID column's control must hold a positive ID. A tblACITrans row for this form type and
    ''' record must exist, and a master form must exist for tblACITrans.
    ''' </summary>
    Private Function InvokeAccJournal(ByVal cmd_index As Integer) As Boolean
        Dim ID As String = ""
        Dim TransID As Integer = 0
        Dim ColName As String = ""
        Dim sTable As String = ""
        Dim WHEREclause As String = ""
        Dim Succeed As Boolean = False
        Dim cmb As System.Windows.Forms.Control
        Dim AccFormID As Integer

        If Not CType(bti(cmd_index), DevComponents.DotNetBar.ButtonItem).Enabled Then Return False
        cmb = Me.ControlWhoseColumnName("ID")
        Succeed = getValueOfControl(cmb, ID, WHEREclause, ColName, sTable)
        If Not Succeed OrElse Not (Val(ID) > 0) Then Return False
        With Me.DataHub.rssqlCommon1
            ' The same shared rssqlCommon1 recordset holds each query in turn, so every branch
            ' closes it before leaving.
            .Source = "Select ID from tblACITrans Where FormTypeID=" & Me.FormID & " and FormID=" & Val(ID)
            Me.DataHub.rssqlCommon1.Open()
            If Me.DataHub.rssqlCommon1.RecordCount = 0 Then
                Me.DataHub.rssqlCommon1.Close()
                FarsiMessageBox("خطا", "سند حسابداری وجود ندارد.")
                Return False
            Else
                TransID = DBVal(Me.DataHub.rssqlCommon1.Fields("ID").ToString)
                Me.DataHub.rssqlCommon1.Close()
                Me.DataHub.rssqlCommon1.Source = "Select FormTypeID from tblBelrovioTableFormRelationship Where TableName='tblACITrans' and IsMaster=1"
                Me.DataHub.rssqlCommon1.Open()
                If Me.DataHub.rssqlCommon1.RecordCount = 0 Then
                    Me.DataHub.rssqlCommon1.Close()
                    FarsiMessageBox("خطا", "فرم سند حسابداری ساخته نشده است.")
                    Return False
                Else
                    AccFormID = DBVal(Me.DataHub.rssqlCommon1.Fields("FormTypeID").ToString)
                    Me.DataHub.rssqlCommon1.Close()
                    ' Opens the accounting form in view mode, filtered to the found transaction
                    ' ID.
                    FormExecuter.Classes.Util.NonformView(AccFormID, "ID=" & TransID, "")
                    Return True
                End If
            End If

        End With
        Return False
    End Function

    ''' <summary>
    ''' Does the same as InvokeAccJournal for the warehouse receipt: it looks up tblInvEnter by form
    ''' type and record ID, finds the master form for tblInvEnter, and opens that receipt in view
    ''' mode.
    ''' </summary>
    Public Function CallInvEnter(ByVal cmd_index As Integer) As Boolean
        Dim ID As String = ""
        Dim ColName As String = ""
        Dim sTable As String = ""
        Dim WHEREClause As String = ""
        Dim TransID As Integer = -1
        Dim EnterFormID As Integer
        Dim Succeed As Boolean = False
        Dim cmb As System.Windows.Forms.Control

        If Not CType(bti(cmd_index), DevComponents.DotNetBar.ButtonItem).Enabled Then Return False
        cmb = Me.ControlWhoseColumnName("ID")
        Succeed = getValueOfControl(cmb, ID, WHEREClause, ColName, sTable)
        ' Gives up quietly, with no message, when the ID cannot be read or is not positive. This
        ' is the usual case for an unsaved record.
        If Not Succeed OrElse Not (Val(ID) > 0) Then Return False
        With Me.DataHub.rssqlCommon1
            .Source = "Select ID from tblInvEnter Where FormTypeID=" & Me.FormID & " and FormID=" & Val(ID)
            Me.DataHub.rssqlCommon1.Open()
            If Me.DataHub.rssqlCommon1.RecordCount = 0 Then
                Me.DataHub.rssqlCommon1.Close()
                FarsiMessageBox("خطا", "برگه رسید انبار وجود ندارد.")
                Return False
            Else
                TransID = DBVal(Me.DataHub.rssqlCommon1.Fields("ID").ToString)
                Me.DataHub.rssqlCommon1.Close()
                Me.DataHub.rssqlCommon1.Source = "Select FormTypeID from tblBelrovioTableFormRelationship Where TableName='tblInvEnter' and IsMaster=1"
                Me.DataHub.rssqlCommon1.Open()
                If Me.DataHub.rssqlCommon1.RecordCount = 0 Then
                    Me.DataHub.rssqlCommon1.Close()
                    FarsiMessageBox("خطا", "فرم برگ رسید انبار ساخته نشده است.")
                    Return False
                Else
                    EnterFormID = DBVal(Me.DataHub.rssqlCommon1.Fields("FormTypeID").ToString)
                    Me.DataHub.rssqlCommon1.Close()
                    FormExecuter.Classes.Util.NonformView(EnterFormID, "ID=" & TransID, "")
                    Return True
                End If
            End If

        End With
        Return False
    End Function
#End Region

End Class
End Namespace
