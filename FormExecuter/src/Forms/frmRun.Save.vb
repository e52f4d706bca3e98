Imports FormExecuter.Classes

Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form

    '#########################################Save Server##########################################

    Private Function Save(ByVal btn As DevComponents.DotNetBar.ButtonItem) As Boolean
        ' i first holds the index that getIndexFromName finds for each control. It is later reused
        ' as a field counter and as an InStr position.
        Dim i As Integer = -1
        Dim ColumnName As String
        Dim strComboValue As String = ""
        Dim strNonComboValue As String = ""
        Dim xFieldType As String
        Dim int_IsIdentity, int_IsPrimaryKey, int_IsNullable, int_IsBrowser As Integer
        Dim strFarsiDate As String
        Dim xStr As String = ""
        Dim xCode As String = ""
        Dim ValsStr, ColsStr, SetStr, ThirdQuery, empoyeeLastQuery, FirstQuery, FourthQuery As String
        Dim strRes As String
        Dim xProc As Boolean
        Dim strDescription As String
        Dim IsCtrlEnabled As Boolean
        Dim intSecuredID As Integer
        Dim CurCode As String = ""
        Dim isRelForm As Boolean = False
        Dim strRelNonComboValue As String = ""
        Dim strRelComboValue As String = ""
        Dim intCDRelControlIDValue As Integer = -1
        Dim intRelControlIDValue As Integer = -1
        Dim NextDescendantID As Integer = -1
        Dim strChildTable As String = ""
        Dim xID As String = ""
        Dim strCode As String = ""
        Dim intCurrentTempID As Integer = -1
        ' Text values for the final-save and back-to-temp columns of tblBelrovioLog. They stay the
        ' literal SQL NULL unless the save is operation type 7 or 19.
        Dim NotValbyMeSign, NotValbyMeDate, NotValbyMeFarsiDate, ValbyMeSign, ValbyMeDate, ValbyMeFarsiDate As String
        Dim IDPositionBeforExec As Integer = -1
        Dim xControl As Control
        Dim intNewID As Integer
        Dim IsParentMode As String
        Dim strRelWhere As String
        ' Maps specific form types to the ClassID under which their entities appear in
        ' tblAccountDocumentObjects. Any other form keeps -1 and skips the code-change check.
        Select Case FormID
            Case 104
                IDPositionBeforExec = 9
            Case 1021965
                IDPositionBeforExec = 12
            Case 1021968
                IDPositionBeforExec = 2
            Case 1021979
                IDPositionBeforExec = 8
            Case 1021980
                IDPositionBeforExec = 5
            Case 1021987
                IDPositionBeforExec = 4
            Case 1021992
                IDPositionBeforExec = 3
            Case 1022001
                IDPositionBeforExec = 6
            Case 1022002
                IDPositionBeforExec = 11
            Case 1022003
                IDPositionBeforExec = 15
            Case 1022004
                IDPositionBeforExec = 14
        End Select

        'بررسی اینکه اگر در جدول دسته موجودیت‌ها اقدام به جابجایی یک موجودیتی که در جدولی به عنوان تفصیلی وارد شده را داشت باعث مشکل در جدول اسناد حسابداری نخواهد شد
        If IDPositionBeforExec > 0 Then 'اگر این موجودیت در ، دسته موجودیت‌ها ایجاد شده باشد
            Dim EntityID As Integer = 0
            Call getValueOfControl(ControlWhoseColumnName("ID"), strComboValue, strCode, xStr, xCode) 'شماره شناسه موجودیت انتخاب شده را بدست بیاور
            ' Convert.ToInt32 throws on non-numeric text. This runs before the Try block, so such
            ' an exception goes to the caller.
            EntityID = Convert.ToInt32(strComboValue)
            ' strComboValue is reused here to hold the code currently typed into the form.
            Call getValueOfControl(ControlWhoseColumnName("Code"), strComboValue, strCode, xStr, xCode) 'کد جدید موجودیت را بگیر
            Dim EntityCodeOld As String = "" 'کد قبلی موجودیت

            Using rssql As Classes.ADORecordSet = DataHub.rssqlCommon1
                'انتساب کد قبلی موجودیت
                If rssql.State <> ADORecordSetStates.adStateClosed Then rssql.Close()
                ' A missing row leaves EntityCodeOld as "", which differs from any non-empty new
                ' code.
                rssql.Open("Select isnull(Code,'') as Code from " & TableName & " Where ID = " & EntityID)
                If rssql.RecordCount <> 0 Then
                    EntityCodeOld = rssql.Fields("Code").ToString()
                    rssql.Close()
                Else
                    rssql.Close()
                End If

                'اگر کد قبلی با کد جدیدش اکنون متفاوت است ( تغییر وجود داشته است ) و از طرفی این موجودیت در جدول جدول اسناد حسابداری نیز استفاده شده باشد اجازه ذخیره نده و پیام این که این موجودیت در اسناد نیز استفاده شده و ذخیره میسر نمی باشد را بده
                If rssql.State <> ADORecordSetStates.adStateClosed Then rssql.Close()
                rssql.Open("Select * from tblAccountDocumentObjects Where ClassID=" & IDPositionBeforExec & " and ObjectID = " & EntityID)
                ' Saving is blocked only when both conditions hold: the entity is referenced by
                ' accounting document objects under the mapped ClassID, and its code has changed.
                ' The message says the entity is used as a detail account in accounting documents,
                ' so its code cannot be changed.
                If rssql.RecordCount <> 0 AndAlso EntityCodeOld <> strComboValue Then
                    rssql.Close()
                    FarsiMessageBox("خطا", "این موجودیت به عنوان تفصیلی در اسناد حسابداری استفاده شده است. بنابراین امکان تغییر کد آن وجود ندارد.")
                    Return False
                End If
                rssql.Close()
            End Using
        End If
        intCurrentTempID = -1
        ' Reset for this save. The flag becomes True only after a manually entered code passes the
        ' check below.
        IsFormFinalSaved = False
        strCode = ""
        ' For operation types 7 and 19 with coding method 5, the code must be typed in by hand.
        ' Both an empty value and the quoted empty value "''" are refused with "Please specify the
        ' code value".
        If DBVal([Property](btn.Tag, "OperationTypeID")) = 7 OrElse DBVal([Property](btn.Tag, "OperationTypeID")) = 19 Then
            If CodingMethodTypeID = 5 Then
                Call getValueOfControl(ControlWhoseColumnName("Code"), strComboValue, strCode, xStr, xCode)
                If strCode = "" OrElse strCode = "''" Then
                    FarsiMessageBox("خطا", "لطفاً مقدار کد را مشخص نمایید.")
                    IsFormFinalSaved = False
                    Return False
                Else
                    IsFormFinalSaved = True
                End If
            End If
        End If
        ' For operation types 6 and 18 with coding method 5, an empty code is refused when the
        ' Code column is not nullable. The message says the database Code field must allow null.
        If DBVal([Property](btn.Tag, "OperationTypeID")) = 6 OrElse DBVal([Property](btn.Tag, "OperationTypeID")) = 18 Then
            If CodingMethodTypeID = 5 Then
                If DBVal([Property](ControlWhoseColumnName("Code").Tag, "IsNullable")) <> 1 Then
                    Call getValueOfControl(ControlWhoseColumnName("Code"), strComboValue, strCode, xStr, xCode)
                    If strCode = "" OrElse strCode = "''" Then
                        FarsiMessageBox("خطا", "فیلد کد در جدول پایگاه داده باید بتواند بی مقدار باشد.")
                        Return False
                    End If
                End If
            End If
        End If

        Try
            ' A non-zero SecurityTypeID on the form type marks the table as secured. The matching
            ' SearchLegalPos call near the end of the save depends on this flag.
            TableSecurity = False

            Using rssql As Classes.ADORecordSet = DataHub.rssqlDynamic
                If rssql.State <> ADORecordSetStates.adStateClosed Then rssql.Close()
                rssql.Open("Select Isnull(SecurityTypeID,0) as IsSecured from tblBelrovioFormType Where ID = " & FormID)
                If rssql.RecordCount > 0 Then
                    TableSecurity = CBool(rssql.Fields("IsSecured").ToString())
                End If
                rssql.Close()
            End Using

            ' The fragments built per control are: ColsStr and ValsStr for the INSERT, and SetStr
            ' for the UPDATE. ThirdQuery matches the primary key for duplicate checks, FourthQuery
            ' matches all entered values to find the inserted row again, and FirstQuery is the
            ' Max(...) list of primary-key columns.
            ValsStr = ""
            ColsStr = ""
            SetStr = ""
            ThirdQuery = ""
            FourthQuery = ""
            FirstQuery = ""
            intCDRelControlIDValue = -1
            intRelControlIDValue = -1

            ' A control contributes only when its name yields an index of 0 or more and
            ' getValueOfControl returns True. Err is cleared first so that the check reads only
            ' this control's error state.
            For Each xControl In Me.Controls
                Classes.Err.Clear()
                i = getIndexFromName(xControl.Name)
                IsCtrlEnabled = xControl.Enabled
                If Classes.Err.Number = 0 AndAlso i >= 0 Then
                    ' The code treats "-1" in strComboValue and "''" in strNonComboValue as "no
                    ' value". xStr and xCode carry the values written to a matching Farsi date
                    ' column.
                    xProc = getValueOfControl(xControl, strComboValue, strNonComboValue, xStr, xCode)
                    If xProc Then
                        ColumnName = [Property](xControl.Tag, "ColumnName")
                        ' The ID value (not from an "slt" control) and the ParentID value are kept
                        ' for the tree-structure check after the loop.
                        If ColumnName = "ID" AndAlso Strings.Left(xControl.Name, 3) <> "slt" Then
                            intCDRelControlIDValue = DBVal(strComboValue)
                        ElseIf ColumnName = "ParentID" Then
                            intRelControlIDValue = DBVal(strComboValue)
                        End If
                        xFieldType = [Property](xControl.Tag, "Type")
                        int_IsPrimaryKey = DBVal([Property](xControl.Tag, "IsPrimaryKey"))
                        int_IsIdentity = DBVal([Property](xControl.Tag, "IsIdentity"))
                        int_IsNullable = DBVal([Property](xControl.Tag, "IsNullable"))
                        ' Despite its name, strFarsiDate holds the column's DefaultValue. When it
                        ' is non-empty and the control is empty, the column is left out of the
                        ' INSERT so the database default applies. It is also left out of
                        ' FourthQuery.
                        strFarsiDate = DBVal([Property](xControl.Tag, "DefaultValue")).ToString
                        int_IsBrowser = DBVal([Property](xControl.Tag, "IsBrowser"))

                        ' The value of the relationship control is kept for updating the related
                        ' form's table after an insert. Text-typed values set isRelForm so that
                        ' the quoted text is used there.
                        If [Property](xControl.Tag, "ControlID") = RelControlID AndAlso RelForm <> "" Then
                            If Util.IsNumericDBType(xFieldType) Then
                                isRelForm = False
                                strRelComboValue = DBVal(strComboValue).ToString
                            Else
                                isRelForm = True
                                strRelNonComboValue = strNonComboValue
                            End If
                        End If
                        ' Barcode text is cut at " - " and re-quoted. For "'123 - abc'", InStr
                        ' finds 5, Left gives "'123 ", Trim gives "'123", and the added quote
                        ' yields "'123'".
                        If UCase(ColumnName) = "BARCODE" AndAlso Strings.Left(xControl.Name, 3) = "txt" Then
                            If InStr(1, strNonComboValue, " - ") > 0 Then
                                strNonComboValue = Trim(Strings.Left(strNonComboValue, InStr(1, strNonComboValue, " - "))) & "'"
                            End If
                        End If
                        ' Integer Code columns mark the save as temporary. For types 7 and 19
                        ' their value becomes a subquery of the table's maximum Code plus one, or
                        ' 1 for an empty table. Being generated, they are skipped by the
                        ' primary-key match, the required-field check and FourthQuery.
                        If ColumnName = "Code" AndAlso xFieldType = "int" Then
                            isTempSave = True
                            If DBVal([Property](btn.Tag, "OperationTypeID")) = 7 OrElse DBVal([Property](btn.Tag, "OperationTypeID")) = 19 Then
                                strComboValue = "isnull((Select Max(Code)+1 From " & TableName & " ), 1)"
                                strNonComboValue = "isnull((Select Max(convert(varchar, Code))+1 From " & TableName & " ), '1')"
                            End If
                        End If

                        ' Controls without a column name, and browser controls, never reach the
                        ' SQL fragments.
                        If ColumnName <> "" AndAlso int_IsBrowser <> 1 Then
                            ' Each primary-key column adds Max(col) to FirstQuery and an equality
                            ' to ThirdQuery. CurCode takes the key's value, so with several key
                            ' controls the last one processed wins.
                            If int_IsPrimaryKey = 1 Then
                                FirstQuery = FirstQuery & "Max(" & ColumnName & ") as " & ColumnName & ", "
                                If Not (ColumnName = "Code" AndAlso xFieldType = "int") Then
                                    If Util.IsNumericDBType(xFieldType) Then
                                        ThirdQuery = ThirdQuery & ColumnName & "=" & strComboValue & " and "
                                    Else
                                        ThirdQuery = ThirdQuery & ColumnName & "=" & strNonComboValue & " and "
                                    End If

                                    ' Entity-picker columns ending in FormTypeID also match a
                                    ' sibling column. "OwnerFormTypeID" adds "OwnerFormID =
                                    ' <picker FormID>", or NULL when the picker's FormID is -1.
                                    If LCase(Strings.Right(ColumnName, 10)) = LCase("FormTypeID") AndAlso i <= ntp.Count - 1 AndAlso Strings.Left(xControl.Name, 3) = "ntp" Then
                                        'This IF is added to handle the TableVariders
                                        ThirdQuery = ThirdQuery & Strings.Left(ColumnName, Len(ColumnName) - 10) & "FormID = " & IIf(CType(ntp(i), AxBriveVia.AxBelrovioEntityPicker).FormID <> -1, CType(ntp(i), AxBriveVia.AxBelrovioEntityPicker).FormID.ToString(), "NULL") & " and "
                                    End If
                                End If
                                If Util.IsNumericDBType(xFieldType) Then
                                    CurCode = DBVal(strComboValue).ToString
                                Else
                                    CurCode = strNonComboValue
                                End If
                            End If

                            ' Identity columns are never written; the database assigns them.
                            If int_IsIdentity = 1 Then
                                'Do nothing
                            Else
                                ' VB's And binds tighter than Or, so a field counts as missing
                                ' when it is numeric with "-1" or non-numeric with "''". The
                                ' message reads "field “Description” is not specified". Focus
                                ' moves to the control, and Exit Function returns False.
                                If int_IsNullable <> 1 AndAlso strFarsiDate = "" AndAlso Not (ColumnName = "Code" AndAlso xFieldType = "int") Then
                                    'If the field must always have a value (null not allowed)
                                    If Util.IsNumericDBType(xFieldType) AndAlso strComboValue = "-1" OrElse Not Util.IsNumericDBType(xFieldType) AndAlso strNonComboValue = "''" Then
                                        strDescription = [Property](xControl.Tag, "Description")
                                        FarsiMessageBox("خطا", "فيلد " & ChrW(8221) & strDescription & ChrW(8220) & " مشخص نشده است.")
                                        xControl.Select()
                                        Exit Function
                                    End If
                                End If

                                If Util.IsNumericDBType(xFieldType) Then
                                    'The control value is of type numeric
                                    If strFarsiDate <> "" AndAlso strComboValue = "-1" Then
                                    Else
                                        ' Numeric branch. The column goes into the INSERT with its
                                        ' value, or NULL when empty and without a default.
                                        ColsStr = ColsStr & ColumnName & ", "
                                        If strComboValue <> "-1" Then
                                            ValsStr = ValsStr & strComboValue & ", "
                                        Else
                                            If strFarsiDate <> "" Then
                                                ValsStr = ValsStr & "DEFAULT" & ", "
                                            Else
                                                ValsStr = ValsStr & "NULL" & ", "
                                            End If
                                        End If
                                        If LCase(Strings.Right(ColumnName, 10)) = LCase("FormTypeID") AndAlso i <= ntp.Count - 1 AndAlso Strings.Left(xControl.Name, 3) = "ntp" Then
                                            'This IF is added to handle the TableVariders
                                            ColsStr = ColsStr & Strings.Left(ColumnName, Len(ColumnName) - 10) & "FormID, "
                                            If CType(ntp(i), AxBriveVia.AxBelrovioEntityPicker).FormID <> -1 Then
                                                ValsStr = ValsStr & CType(ntp(i), AxBriveVia.AxBelrovioEntityPicker).FormID.ToString() & ", "
                                            Else
                                                ValsStr = ValsStr & "NULL" & ", "
                                            End If

                                        End If
                                    End If

                                    ' Unlike the INSERT, the UPDATE always sets the column,
                                    ' writing NULL for "-1" even when a default exists.
                                    SetStr = SetStr & ColumnName & "=" & IIf(strComboValue <> "-1", strComboValue, "NULL") & ", "
                                    If LCase(Strings.Right(ColumnName, 10)) = LCase("FormTypeID") AndAlso i <= ntp.Count - 1 AndAlso Strings.Left(xControl.Name, 3) = "ntp" Then
                                        'This IF is added to handle the TableVariders
                                        SetStr = SetStr & Strings.Left(ColumnName, Len(ColumnName) - 10) & "FormID=" & IIf(CType(ntp(i), AxBriveVia.AxBelrovioEntityPicker).FormID <> -1, CType(ntp(i), AxBriveVia.AxBelrovioEntityPicker).FormID.ToString(), "NULL") & ", "
                                    End If
                                    ' Date controls ("dat") also fill a Farsi<Column> column when
                                    ' sysColumns shows the table has one. The numeric branch uses
                                    ' xStr for it.
                                    If LCase(Strings.Left(xControl.Name, 3)) = "dat" Then
                                        'This part of code handles the FarsiDate field
                                        Using rssql As Classes.ADORecordSet = DataHub.rssqlCommon2
                                            If rssql.State <> ADORecordSetStates.adStateClosed Then rssql.Close()
                                            rssql.Open("Select ID from sysColumns Where Name like 'Farsi" & ColumnName & "' and id=Object_id('" & TableName & "')")
                                            If rssql.RecordCount > 0 Then
                                                rssql.Close()
                                                If strFarsiDate <> "" AndAlso xStr = "-1" Then
                                                Else
                                                    ColsStr = ColsStr & "Farsi" & ColumnName & ", "
                                                    If xStr <> "-1" Then
                                                        ValsStr = ValsStr & xStr & ", "
                                                    Else
                                                        If strFarsiDate <> "" Then
                                                            ValsStr = ValsStr & "DEFAULT" & ", "
                                                        Else
                                                            ValsStr = ValsStr & "NULL" & ", "
                                                        End If
                                                    End If
                                                End If
                                                SetStr = SetStr & "Farsi" & ColumnName & "=" & IIf(xStr <> "-1", xStr, "NULL") & ", "
                                            Else
                                                rssql.Close()
                                            End If
                                        End Using
                                    End If

                                    ' Empty defaulted columns, generated integer codes and
                                    ' disabled controls other than ID stay out of FourthQuery.
                                    ' Empty values use IS NULL, because "= NULL" never matches in
                                    ' SQL.
                                    If Not (strFarsiDate <> "" AndAlso strComboValue = "-1") Then
                                        If Not (ColumnName = "Code" AndAlso xFieldType = "int" OrElse IsCtrlEnabled = False AndAlso ColumnName <> "ID") Then
                                            FourthQuery = FourthQuery & ColumnName & If(strComboValue <> "-1", "=" & strComboValue, " IS NULL") & " and "
                                            If LCase(Strings.Right(ColumnName, 10)) = LCase("FormTypeID") AndAlso i <= ntp.Count - 1 AndAlso Strings.Left(xControl.Name, 3) = "ntp" Then
                                                'this is to handle the TableVariders
                                                FourthQuery = FourthQuery & Strings.Left(ColumnName, Len(ColumnName) - 10) & "FormID" & IIf(CType(ntp(i), AxBriveVia.AxBelrovioEntityPicker).FormID <> -1, "=" & CType(ntp(i), AxBriveVia.AxBelrovioEntityPicker).FormID, " IS NULL") & " and "
                                            End If
                                        End If
                                    End If
                                Else
                                    'Same as above but for non numeric data types
                                    If strFarsiDate <> "" AndAlso strNonComboValue = "''" Then
                                    Else
                                        ' Text branch. It follows the numeric rules, with "''"
                                        ' standing for empty.
                                        ColsStr = ColsStr & ColumnName & ", "
                                        If strNonComboValue <> "''" Then
                                            ValsStr = ValsStr & strNonComboValue & ", "
                                        Else
                                            If strFarsiDate <> "" Then
                                                ValsStr = ValsStr & "DEFAULT" & ", "
                                            Else
                                                ValsStr = ValsStr & "NULL" & ", "
                                            End If
                                        End If
                                    End If
                                    SetStr = SetStr & ColumnName & "=" & IIf(strNonComboValue <> "''", strNonComboValue, "NULL") & ", "
                                    ' The text branch uses xCode, not xStr, for the Farsi date
                                    ' column.
                                    If LCase(Strings.Left(xControl.Name, 3)) = "dat" Then
                                        'This part of code handles the FarsiDate field
                                        Using rssql As Classes.ADORecordSet = DataHub.rssqlCommon2
                                            If rssql.State <> ADORecordSetStates.adStateClosed Then rssql.Close()
                                            rssql.Open("Select ID from sysColumns Where Name like 'Farsi" & ColumnName & "' and id=Object_id('" & TableName & "')")
                                            If rssql.RecordCount > 0 Then
                                                rssql.Close()
                                                If strFarsiDate <> "" AndAlso strNonComboValue = "''" Then
                                                Else
                                                    ColsStr = ColsStr & "Farsi" & ColumnName & ", "
                                                    If xCode <> "''" Then
                                                        ValsStr = ValsStr & xCode & ", "
                                                    Else
                                                        If strFarsiDate <> "" Then
                                                            ValsStr = ValsStr & "DEFAULT" & ", "
                                                        Else
                                                            ValsStr = ValsStr & "NULL" & ", "
                                                        End If
                                                    End If
                                                End If
                                                SetStr = SetStr & "Farsi" & ColumnName & "=" & IIf(xCode <> "''", xCode, "NULL") & ", "
                                            Else
                                                rssql.Close()
                                            End If
                                        End Using
                                    End If
                                    If Not (strFarsiDate <> "" AndAlso strNonComboValue = "''") Then
                                        If Not (ColumnName = "Code" AndAlso xFieldType = "int" OrElse IsCtrlEnabled = False AndAlso ColumnName <> "ID") Then
                                            FourthQuery = FourthQuery & ColumnName & If(strNonComboValue <> "''", "=" & strNonComboValue, " IS NULL") & " and "
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' An empty fragment ends the save silently, with Exit Function returning False. For
            ' example, a form without a primary-key control leaves ThirdQuery empty.
            If ColsStr = "" OrElse ValsStr = "" OrElse SetStr = "" OrElse ThirdQuery = "" OrElse FourthQuery = "" Then
                Exit Function
            End If

            ' Runs only when both ID and ParentID were read. The table checked is the first one
            ' whose name starts with the same six characters as TableName and ends in "Parent".
            If intCDRelControlIDValue <> -1 AndAlso intRelControlIDValue <> -1 Then
                strChildTable = ""
                xID = ""

                If DataHub.rssqlCommon1.State = ADORecordSetStates.adStateOpen Then DataHub.rssqlCommon1.Close()
                DataHub.rssqlCommon1.Source = "Select top 1 * from tblBelrovioColumn Where TableName like '%Parent' and TableName like '" & Strings.Left(TableName, 6) & "%' and Name <> 'NoLevel' and Name <> 'LevelNumber' and Name <> 'ChildID'"
                DataHub.rssqlCommon1.Open()
                If DataHub.rssqlCommon1.RecordCount <> 0 Then
                    strChildTable = DataHub.rssqlCommon1.Fields("TableName").ToString()
                    xID = DataHub.rssqlCommon1.Fields("Name").ToString()
                End If
                DataHub.rssqlCommon1.Close()
                If strChildTable <> "" AndAlso xID <> "" Then
                    ' The save is refused with "the tree structure breaks" in two cases. One is a
                    ' row pairing this record's ID in column xID with the chosen parent as
                    ' ChildID; the other is the record being chosen as its own parent.
                    DataHub.rssqlCommon1.Source = "Select * from " & strChildTable & " Where (" & xID & " = " & intCDRelControlIDValue & " and ChildID = " & intRelControlIDValue & ") or " & intCDRelControlIDValue & " = " & intRelControlIDValue
                    DataHub.rssqlCommon1.Open()
                    If DataHub.rssqlCommon1.RecordCount <> 0 Then
                        DataHub.rssqlCommon1.Close()
                        FarsiMessageBox("خطا در ثبت", "ساختار درختی دچار اشکال می شود.")
                        Return False
                    End If
                    DataHub.rssqlCommon1.Close()
                End If
            End If
            ' Removes the trailing separators added after each piece in the loop.
            If Strings.Right(ColsStr, 2) = ", " Then ColsStr = Strings.Left(ColsStr, Len(ColsStr) - 2)
            If Strings.Right(ValsStr, 2) = ", " Then ValsStr = Strings.Left(ValsStr, Len(ValsStr) - 2)
            If Strings.Right(SetStr, 2) = ", " Then SetStr = Strings.Left(SetStr, Len(SetStr) - 2)
            If Strings.Right(FirstQuery, 2) = ", " Then FirstQuery = Strings.Left(FirstQuery, Len(FirstQuery) - 2)
            If Strings.Right(ThirdQuery, 5) = " and " Then ThirdQuery = Strings.Left(ThirdQuery, Len(ThirdQuery) - 5)
            If Strings.Right(FourthQuery, 5) = " and " Then FourthQuery = Strings.Left(FourthQuery, Len(FourthQuery) - 5)

            ' The INSERT ... (SELECT ...) form lets values be subqueries, such as the max-plus-one
            ' Code expression.
            ValsStr = "INSERT INTO " & TableName & " (" & ColsStr & ") (SELECT " & ValsStr & ")"

            ' The UPDATE targets the record the form currently shows, through CurWhereClause.
            SetStr = "UPDATE " & TableName & " SET " & SetStr & " Where " & CurWhereClause

            ' Selects the largest key values among rows that match every entered value. After an
            ' insert, this reads back the keys of the new row.
            empoyeeLastQuery = "SELECT " & FirstQuery & " FROM " & TableName & " Where " & FourthQuery
            ' datToday supplies the Farsi date text written to the log and workflow.
            datToday.EnglishDate = Date.Today.Date

            Using rssql As Classes.ADORecordSet = DataHub.rssqlCommon1
                If rssql.State <> ADORecordSetStates.adStateClosed Then rssql.Close()
                If formMode = Util.FormStatus.Add Then
                    If rssql.State <> ADORecordSetStates.adStateClosed Then rssql.Close()
                    ' In Add mode, any existing row with the same primary key blocks the insert as
                    ' a duplicate.
                    rssql.Open("Select * from " & TableName & " Where " & ThirdQuery)
                    If rssql.RecordCount > 0 Then
                        FarsiMessageBox("خطا", "این اطلاعات قبلا وارد شده است. اطلاعات تکراری است.")
                        rssql.Close()
                        Return False
                    Else
                        rssql.Close()
                    End If
                    If rssql.State <> ADORecordSetStates.adStateClosed Then rssql.Close()
                    Try
                        rssql.Open(ValsStr)
                    Catch ex As System.SystemException
                        ' HResult is read through reflection with non-public binding. The HResult
                        ' value tested next is shown as the duplicate-entry message.
                        Dim hResult As Integer = CInt(GetType(System.Exception).InvokeMember("HResult", System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.GetProperty, Nothing, ex, Nothing))
                        If hResult = -2147217873 Then
                            FarsiMessageBox("خطا در ثبت", "این اطلاعات قبلا وارد شده است. اطلاعات تکراری است.")
                            Return False
                        End If
                        ' Database errors that wrap text between "@@" and "##" show only that
                        ' text; "...@@Stock too low##..." displays "Stock too low". This assumes
                        ' "@@" comes before "##".
                        If ex.Message.IndexOf("##") >= 0 AndAlso ex.Message.IndexOf("@@") >= 0 Then
                            FarsiMessageBox("اشکال در ثبت", ex.Message.Substring(ex.Message.IndexOf("@@") + 2, ex.Message.IndexOf("##") - ex.Message.IndexOf("@@") - 2))
                            Return False
                        End If
                        ' An exception whose HResult is 0 falls through, and the save continues.
                        If hResult <> 0 Then
                            FormError.DisplayError(Classes.Err.Number, "ثبت اطلاعات با اشکال مواجه شد.", Classes.Err.Description)
                            Return False
                        End If
                    End Try
                    rssql.Open(empoyeeLastQuery)

                    ' If the inserted row cannot be found again, the else branch switches the form
                    ' to new mode, and the save still ends with True.
                    If rssql.RecordCount > 0 Then
                        FourthQuery = ""
                        i = 0
                        While i <= rssql.Fields().Count - 1
                            ' Rebuilds FourthQuery as key=value pairs from the row read back,
                            ' quoting non-numeric types. ID 57 becomes "ID=57", and a varchar Code
                            ' A1 becomes "Code='A1'".
                            FourthQuery = FourthQuery & rssql.Fields()(i).ColumnName & "=" & If(Util.IsNumericVBDBType(Type.GetTypeCode(rssql.Fields()(i).DataType).ToString()), "", "'") & rssql.Fields(i).ToString() & IIf(Util.IsNumericVBDBType(Type.GetTypeCode(rssql.Fields()(i).DataType).ToString()), "", "'") & " and "
                            i = i + 1
                        End While
                        ' With a single primary key, CurCode becomes that key. It is later used as
                        ' the record ID in the Code update and in ChildsInsert.
                        If rssql.Fields().Count = 1 Then
                            CurCode = (If(Util.IsNumericVBDBType(Type.GetTypeCode(rssql.Fields()(0).DataType).ToString()), "", "'") & rssql.Fields(0).ToString() & IIf(Util.IsNumericVBDBType(Type.GetTypeCode(rssql.Fields()(0).DataType).ToString()), "", "'"))
                        End If
                        If Strings.Right(FourthQuery, 5) = " and " Then FourthQuery = Strings.Left(FourthQuery, Len(FourthQuery) - 5)
                        rssql.Close()

                        NotValbyMeSign = "NULL"
                        NotValbyMeDate = "NULL"
                        NotValbyMeFarsiDate = "NULL"
                        ValbyMeSign = "NULL"
                        ValbyMeDate = "NULL"
                        ValbyMeFarsiDate = "NULL"
                        ' The final-save columns of the new log row are filled only for operation
                        ' types 7 and 19, and only when a key value is known.
                        If CurCode <> "" Then
                            If DBVal([Property](btn.Tag, "OperationTypeID")) = 7 OrElse DBVal([Property](btn.Tag, "OperationTypeID")) = 19 Then
                                NotValbyMeSign = UserSession.ID.ToString
                                NotValbyMeDate = "getdate()"
                                NotValbyMeFarsiDate = "'" & datToday.FarsiDate.ToString & "'"
                            End If
                        End If
                        IsParentMode = ""
                        ' Loading the new record into the form lets getPrimaryKeyControl return
                        ' its ID.
                        GotoEditMode(FourthQuery)
                        Call getPrimaryKeyControl(IsParentMode)
                        intNewID = DBVal(IsParentMode)
                        If rssql.State <> ADORecordSetStates.adStateClosed Then rssql.Close()
                        ' Logging happens only when tblBelrovioColumn lists ID as the table's
                        ' primary key.
                        rssql.Open("Select name from tblBelrovioColumn Where TableName='" & TableName & "' and Name='ID' and IsPrimaryKey=1")
                        If rssql.RecordCount = 0 Then
                            rssql.Close()
                        Else
                            rssql.Close()
                            rssql.Open("Select LastUpdaterUserID, LastUpdateDate, FarsiLastUpdateDate from tblBelrovioLog where TableName = '" & TableName & "' and ID = " & intNewID)

                            ' Inserts a log row for a new record. If a row already exists, the
                            ' update moves the previous last-updater fields into the ByLast*
                            ' columns before overwriting them, and it always fills the final-save
                            ' fields.
                            If rssql.RecordCount = 0 Then
                                rssql.Close()
                                If rssql.State = ADORecordSetStates.adStateOpen Then rssql.Close()
                                rssql.Open("Insert Into tblBelrovioLog(TableName,ID,FormTypeID,Description,CreatorUserID,CreateDate,FarsiCreateDate," & _
                                               "LastUpdaterUserID,LastUpdateDate,FarsiLastUpdateDate,ByLastUpdaterUserID,ByLastUpdateDate," & _
                                               "FarsiByLastUpdateDate,FinalSaveUserID,FinalSaveDate,FarsiFinalSaveDate,BackToTempStateUserID,BackToTempStateDate,FarsiBackToTempStateDate) " & _
                                " Values ('" & TableName & "', " & intNewID & "," & FormID & ",'" & GenerateDescription(FormID, intNewID) & "'," & _
                                UserSession.ID & ",getdate(),'" & datToday.FarsiDate & "'," & _
                                UserSession.ID & ",getdate(),'" & datToday.FarsiDate & "',Null,Null,Null," & _
                                NotValbyMeSign & "," & NotValbyMeDate & "," & NotValbyMeFarsiDate & "," & _
                                ValbyMeSign & "," & ValbyMeDate & "," & ValbyMeFarsiDate & ")")

                            Else
                                rssql.Close()
                                rssql.Open("Update tblBelrovioLog Set Description='" & GenerateDescription(FormID, intNewID) & "', " & _
                                               "LastUpdaterUserID=" & UserSession.ID & " ," & "LastUpdateDate=GetDate(), " & _
                                               "FarsiLastUpdateDate='" & datToday.FarsiDate & "', " & _
                                               "ByLastUpdaterUserID=LastUpdaterUserID ," & "ByLastUpdateDate=LastUpdateDate, " & _
                                       "FarsiByLastUpdateDate=FarsiLastUpdateDate ,FinalSaveUserID=" & UserSession.ID & " ,FinalSaveDate=getdate(), FarsiFinalSaveDate='" & datToday.FarsiDate & "'" & _
                       " Where TableName = '" & TableName & "' and ID = " & intNewID)
                            End If
                        End If

                        ' On an ERP database with no running process instance, the workflow is
                        ' started automatically. Then the current user's open work item on the new
                        ' record is looked up, meaning status neither 3 nor 4; if none exists, -1
                        ' is kept.
                        If isERPDB AndAlso ProcessInstanceID <= 0 Then
                            DataHub.spBelrovioAutomaticallyFlowWork(intNewID, FormID, datToday.EnglishDate, datToday.FarsiDate, UserSession.PositionID, UserSession.EmployeeID, UserSession.ID, UserSession.PositionID, datToday.EnglishDate, datToday.FarsiDate)
                            If DataHub.rssqlResult.State = ADORecordSetStates.adStateOpen Then DataHub.rssqlResult.Close()
                            DataHub.rssqlResult.Source = "Select ID from tblBelrovioWFWork Where FormID=" & intNewID & " and FormTypeID=" & FormID & " and CurrentPositionID=" & UserSession.PositionID & " and StatusTypeID!=3 " & _
                          " and StatusTypeID!=4"

                            DataHub.rssqlResult.Open()
                            If DataHub.rssqlResult.RecordCount > 0 Then
                                intCurrentTempID = DBVal(DataHub.rssqlResult.Fields("ID").ToString)
                            Else
                                intCurrentTempID = -1
                            End If
                            DataHub.rssqlResult.Close()
                        End If

                        'Begin----set code value for record thet saved -----
                        If DBVal([Property](btn.Tag, "OperationTypeID")) = 7 OrElse DBVal([Property](btn.Tag, "OperationTypeID")) = 19 Then
                            ' A manually typed code is used as varchar with its quotes removed, so
                            ' "'A-5'" becomes set code='A-5'. Otherwise getCodingByCodeType builds
                            ' the code from the record ID.
                            If strCode <> "" Then
                                strRes = Replace(strCode, "'", "")
                                FieldCodeType = "varchar"
                            Else
                                strRes = getCodingByCodeType(TableName, Val(CurCode), FieldCodeType)
                            End If
                            ' An empty result or "-1111" sets the code to NULL instead.
                            If Trim(strRes) <> "" AndAlso Trim(strRes) <> "-1111" Then
                                Using rsCode As Classes.ADORecordSet = DataHub.rssqlCommon1
                                    If rsCode.State = ADORecordSetStates.adStateOpen Then rsCode.Close()
                                    If Util.IsNumericDBType(FieldCodeType) = True Then
                                        rsCode.Source = "Update " & TableName & " set code=" & strRes & " where ID=" & CurCode & " "
                                    Else
                                        rsCode.Source = "Update " & TableName & " set code='" & strRes & "' where ID=" & CurCode & " "
                                    End If
                                    rsCode.Open()
                                End Using
                            Else
                                rssql.Source = "Update " & TableName & " set code=null where ID=" & CurCode & " "
                                rssql.Open()
                            End If
                        End If
                        ' Tables with a ParentID column have their descendant records maintained
                        ' by ChildsInsert. The True argument here marks an insert; the edit path
                        ' passes False.
                        rssql.Source = "select * from tblBelrovioColumn where   TableName='" & TableName & "' and  Name='ParentID'"
                        rssql.Open()
                        If rssql.RecordCount > 0 Then
                            rssql.Close()
                            Call ChildsInsert(TableName, DBVal(CurCode), intRelControlIDValue, NextDescendantID, True)
                        Else
                            rssql.Close()
                        End If
                        ' Reloads the record so the form shows the code written just above.
                        Call GotoEditMode(FourthQuery)
                        If RelForm = "" OrElse DBVal(RelControlID) = -1 Then 'If there is no relationship with other forms or if there is the relationship but the relationship control has not been set for the pair then nothing needs to be updated
                        Else
                            ' When the relationship value is numeric and was never set (-1), the
                            ' value of this form's ID control is used instead.
                            If Not isRelForm AndAlso DBVal(strRelComboValue) = -1 Then
                                xCtrl = ControlWhoseColumnName("ID")
                                If Not xCtrl Is Nothing Then
                                    strRelComboValue = DBVal(ControlValue(DBVal([Property](xCtrl.Tag, "ControlID")))).ToString()
                                End If
                            End If
                            ' Writes this record's value into UpdatedCol of the related form's
                            ' table, on the row chosen by that form's WhereClause.
                            DataHub.rssqlCommon1.Source = "Update " & [Property](RelForm, "TableName") & " SET " & [Property](RelForm, "UpdatedCol") & " = " & IIf(isRelForm, strRelNonComboValue, strRelComboValue) & _
                                               " Where " & [Property](RelForm, "WhereClause")
                            DataHub.rssqlCommon1.Open()
                        End If
                        If RelForm = "" Then

                        Else
                            Dim formTypeId As Integer = -1
                            DataHub.rssqlCommon1.Source = "select FormTypeID from tblBelrovioTableFormRelationship where TableName='" & [Property](RelForm, "TableName") & "' and IsMaster=1"
                            DataHub.rssqlCommon1.Open()
                            If DataHub.rssqlCommon1.RecordCount > 0 Then
                                formTypeId = DBVal(DataHub.rssqlCommon1.Fields("FormTypeID").ToString)
                            End If
                            DataHub.rssqlCommon1.Close()

                            ' Reads the related record ID from the text after the first "ID=". For
                            ' "ID=42", InStr gives 1 and Right(5-1-2) gives "42". The same parsing
                            ' of FourthQuery yields this record's ID, which works only when a
                            ' number alone follows that "ID=".
                            strRelWhere = [Property](RelForm, "WhereClause")
                            i = InStr(1, strRelWhere, "ID=")
                            Dim intRFormID As Integer
                            intRFormID = DBVal(Strings.Right(strRelWhere, Len(strRelWhere) - i - 2))
                            Dim intBaseFormID As Integer
                            intBaseFormID = FormID

                            i = InStr(1, FourthQuery, "ID=")
                            Dim intBaseFormID1 As Integer
                            intBaseFormID1 = DBVal(Strings.Right(FourthQuery, Len(FourthQuery) - i - 2))

                            ' Links the two records. The base side is the master form type of the
                            ' related table together with the related record ID; the other side is
                            ' this form type with the new record ID.
                            DataHub.rssqlCommon1.Source = "insert into tblBelrovioRelatedForms(BaseformTypeID,BaseformID,RelatedformTypeID,RelatedformID)values(" & formTypeId & "," & intRFormID & "," & intBaseFormID & "," & intBaseFormID1 & ")"

                            DataHub.rssqlCommon1.Open()

                            DataLayout.SearchLegalPos(intBaseFormID1, intBaseFormID, UserSession.PositionID, UserSession.ID, 1, UserSession.ID, datToday.EnglishDate.ToShortDateString, datToday.FarsiDate, -1, "1900/01/01", "")

                            Call HandleRelFormKG(formTypeId, intRFormID, intBaseFormID, intBaseFormID1)
                        End If
                        ' For secured form types, the value of the ID control is passed to
                        ' SearchLegalPos with the current user's position.
                        If TableSecurity = True Then
                            xCtrl = ControlWhoseColumnName("ID")
                            If Not xCtrl Is Nothing Then
                                intSecuredID = DBVal(ControlValue(DBVal([Property](xCtrl.Tag, "ControlID"))))
                                DataLayout.SearchLegalPos(intSecuredID, FormID, UserSession.PositionID, UserSession.ID, 1, UserSession.ID, datToday.EnglishDate.ToShortDateString, datToday.FarsiDate, -1, "1900/01/01", "")
                            End If
                        End If

                    Else
                        rssql.Close()
                        Call GotoNewMode()
                    End If
                ElseIf formMode = Util.FormStatus.Edit Then
                    'First we check the relation of each object against other objects with respect to the primary key constraint
                    If rssql.State = ADORecordSetStates.adStateOpen Then rssql.Close()
                    ' Matches rows by the new key or by the current record. The record itself
                    ' gives 1 row, so 2 or more means another record already has the key being
                    ' saved.
                    rssql.Open("Select * from " & TableName & " Where (" & ThirdQuery & ") or (" & CurWhereClause & ")")
                    If rssql.RecordCount > 1 Then
                        FarsiMessageBox("خطا", "این اطلاعات قبلا وارد شده است. اطلاعات تکراری است.")
                        rssql.Close()
                        Return False
                    Else
                        rssql.Close()
                        Try
                            ' Runs the UPDATE with the same error handling as the INSERT in Add
                            ' mode.
                            rssql.Open(SetStr)
                        Catch ex As System.SystemException
                            Dim hResult As Integer = CInt(GetType(System.Exception).InvokeMember("HResult", System.Reflection.BindingFlags.DeclaredOnly Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.GetProperty, Nothing, ex, Nothing))
                            If hResult = -2147217873 Then
                                FarsiMessageBox("خطا در ثبت", "این اطلاعات قبلا وارد شده است. اطلاعات تکراری است.")
                                Return False
                            End If
                            If ex.Message.IndexOf("##") >= 0 AndAlso ex.Message.IndexOf("@@") >= 0 Then
                                FarsiMessageBox("اشکال در ثبت", ex.Message.Substring(ex.Message.IndexOf("@@") + 2, ex.Message.IndexOf("##") - ex.Message.IndexOf("@@") - 2))
                                Return False
                            End If
                            If hResult <> 0 Then
                                FormError.DisplayError(Classes.Err.Number, "ثبت اطلاعات با اشکال مواجه شد.", Classes.Err.Description)
                                Return False
                            End If
                        End Try

                        NotValbyMeSign = "NULL"
                        NotValbyMeDate = "NULL"
                        NotValbyMeFarsiDate = "NULL"
                        ValbyMeSign = "NULL"
                        ValbyMeDate = "NULL"
                        ValbyMeFarsiDate = "NULL"

                        'This part of code similarly handles the primary key values in the log table for tables with 1 primary key
                        If NumOfPrimaryKeys = 1 Then
                            If CurCode <> "" Then
                                If DBVal([Property](btn.Tag, "OperationTypeID")) = 7 OrElse DBVal([Property](btn.Tag, "OperationTypeID")) = 19 Then
                                    NotValbyMeSign = UserSession.ID.ToString
                                    NotValbyMeDate = "getdate()"
                                    NotValbyMeFarsiDate = "'" & datToday.FarsiDate & "'"
                                End If
                            End If
                        End If

                        If rssql.State = ADORecordSetStates.adStateOpen Then rssql.Close()
                        rssql.Open("Select ID from tblBelrovioColumn Where TableName='" & TableName & "' and Name='ID' and IsPrimaryKey=1")
                        If rssql.RecordCount = 0 Then
                            rssql.Close()
                        Else
                            rssql.Close()
                            IsParentMode = ""
                            Call getPrimaryKeyControl(IsParentMode)
                            ' CurID is taken from the primary-key control for the log row.
                            CurID = DBVal(IsParentMode)

                            rssql.Open("Select LastUpdaterUserID, LastUpdateDate, FarsiLastUpdateDate from tblBelrovioLog where TableName = '" & TableName & "' and ID = " & CurID)
                            If rssql.RecordCount = 0 Then
                                rssql.Close()
                                rssql.Source = "Insert Into tblBelrovioLog(TableName,ID,FormTypeID,Description,CreatorUserID,CreateDate,FarsiCreateDate," & _
                                               "LastUpdaterUserID,LastUpdateDate,FarsiLastUpdateDate,ByLastUpdaterUserID,ByLastUpdateDate," & _
                                               "FarsiByLastUpdateDate, FinalSaveUserID,FinalSaveDate,FarsiFinalSaveDate,BackToTempStateUserID,BackToTempStateDate,FarsiBackToTempStateDate) " & _
                                               " Values ('" & TableName & "', " & CurID & "," & FormID & ",'" & GenerateDescription(FormID, CurID) & "'," & _
                                UserSession.ID & ",GetDate(),'" & datToday.FarsiDate & "'," & _
                                UserSession.ID & ",GetDate(),'" & datToday.FarsiDate & "',Null,Null,Null," & _
                                NotValbyMeSign & "," & NotValbyMeDate & "," & NotValbyMeFarsiDate & "," & _
                                ValbyMeSign & "," & ValbyMeDate & "," & ValbyMeFarsiDate & ")"
                                rssql.Open()
                            Else
                                rssql.Close()
                                rssql.Open("Update tblBelrovioLog Set Description='" & GenerateDescription(FormID, CurID) & "', " & _
                                               "LastUpdaterUserID=" & UserSession.ID & " ," & "LastUpdateDate=GetDate(), " & _
                                               "FarsiLastUpdateDate='" & datToday.FarsiDate & "' ," & _
                                               "ByLastUpdaterUserID=LastUpdaterUserID, ByLastUpdateDate=LastUpdateDate ," & _
                                               "FarsiByLastUpdateDate=FarsiLastUpdateDate, " & _
                                               "FinalSaveUserID=" & UserSession.ID & " ,FinalSaveDate=getdate() " & _
                                               " ,FarsiFinalSaveDate='" & datToday.FarsiDate & "'" & _
                                               " Where TableName = '" & TableName & "' and ID = " & _
                                               CurID)
                            End If
                        End If

                        'Begin----set code value for record thet saved -----
                        If DBVal([Property](btn.Tag, "OperationTypeID")) = 7 OrElse DBVal([Property](btn.Tag, "OperationTypeID")) = 19 Then
                            If strCode <> "" Then
                                strRes = Replace(strCode, "'", "")
                                FieldCodeType = "varchar"
                            Else
                                strRes = getCodingByCodeType(TableName, Val(CurCode), FieldCodeType)
                            End If
                            If Trim(strRes) <> "" AndAlso Trim(strRes) <> "-1111" Then
                                Using rsCode As Classes.ADORecordSet = DataHub.rssqlCommon1
                                    If rsCode.State = ADORecordSetStates.adStateOpen Then rsCode.Close()
                                    If Util.IsNumericDBType(FieldCodeType) = True Then
                                        rsCode.Source = "Update " & TableName & " Set code=" & strRes & " where ID=" & CurCode & " "
                                    Else
                                        rsCode.Source = "Update " & TableName & " Set code='" & strRes & "' where ID=" & CurCode & " "
                                    End If
                                    rsCode.Open()
                                End Using
                            Else
                                rssql.Source = "Update " & TableName & " Set code=null where ID=" & CurCode & " "
                                rssql.Open()
                            End If
                        End If
                        rssql.Source = "select * from tblBelrovioColumn where   TableName='" & TableName & "' and  Name='ParentID'"
                        rssql.Open()
                        If rssql.RecordCount > 0 Then
                            rssql.Close()
                            Call ChildsInsert(TableName, DBVal(CurCode), intRelControlIDValue, NextDescendantID, False)
                        Else
                            rssql.Close()
                        End If
                        ' Reloads using the key values entered on the form, unlike Add mode, which
                        ' reloads from keys read back from the database.
                        Call GotoEditMode(ThirdQuery)
                    End If
                End If
                ' Closes the shared recordset before the log, browser and event steps below.
                If DataHub.rssqlCommon1.State = ADORecordSetStates.adStateOpen Then DataHub.rssqlCommon1.Close()
            End Using
            ' Both modes reach these steps, which run only after a successful insert or update.
            UpdateLogTable()

            Call BrowserRefresh()
            RaiseEvent InformationSaved(Me, System.EventArgs.Empty)

            xCtrl = Nothing
            Return True

        Catch ex As System.Exception
            xCtrl = Nothing
            FarsiMessageBox("ثبت اطلاعات با اشکال مواجه شد.", ex.Message)
            Return False
        End Try
    End Function
End Class
End Namespace
