Imports FormExecuter.Classes
Imports FormExecuter.Classes.DataLayout
Imports FormExecuter.Classes.Util
Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form

#Region "Methods"


#Region "BelrovioCWork_CreateRelFormType"

    ''' <summary>
    ''' Gathers the current record's primary key values from this form's controls and, when the user
    ''' agrees, creates a record of the related form type, links it to this form and opens it. If
    ''' the user declines, it opens the related form empty, passing a query string of values to
    ''' prefill. Its queries share the DataHub recordsets rssqlCommon1, rssqlCommon2, rssqlDynamic
    ''' and rssqlResult, so each one is closed before its Source is set again.
    ''' </summary>
    Private Sub BelrovioCWork_CreateRelFormType(ByVal Index As Integer, ByVal RelatedformTypeID As Integer)
        Dim tmpVals, tmpVals2 As String
        tmpVals = "" : tmpVals2 = ""
        Dim tmpTableName, tmpReferenceTable, tmpDependentTable, tmpForeignKey, _
            tmpForeignValue, tmpRelatedControlIDval2, tmpColName, tmpRelColName, tmpFormDesc, tmpColumnType, tmpColID As String
        Dim tmpRelFormTypeID, tmpIsPrimaryKey, tmpIsIdentity, tmpIsNullable, tmpIsBrowser, tmpFormControlID, tmpRelatedControlIDVal As Integer
        Dim tmpQueryString, tmpDefaultValue, tmpPrimaryKeyControlValue As String
        tmpQueryString = "" : tmpDefaultValue = "" : tmpPrimaryKeyControlValue = ""
        tmpRelFormTypeID = RelatedformTypeID
        Dim tmpWhereClause, tmpRelatedNumFarsi As String
        tmpWhereClause = ""
        Dim tmpRetVal As Boolean
        Dim tmpNumFarsi, tmpColumnName, tmpColumnValue, tmpDisplayValue As String
        ' Builds tmpWhereClause from the primary key controls only. With key controls A (numeric,
        ' 5) and B (text, 'x'), it becomes "A=5 and B='x' and " before the trailing " and " is cut
        ' at the end.
        For Each itm As Control In Me.Controls
            Classes.Err.Clear()
            ' Controls for which getValueOfControl returns False carry no usable column value and
            ' are skipped before their Tag is read.
            tmpRetVal = getValueOfControl(itm, tmpColumnName, tmpColumnValue, tmpNumFarsi, tmpDisplayValue)
            If tmpRetVal = False Then
                Continue For
            End If
            ' Column metadata comes from Tag properties, and DBVal turns the flag strings into
            ' integers, so a flag that is missing or empty does not count as 1.
            tmpColName = [Property](itm.Tag, "ColumnName")
            tmpColumnType = [Property](itm.Tag, "Type")
            tmpIsPrimaryKey = DBVal([Property](itm.Tag, "IsPrimaryKey"))
            tmpIsIdentity = DBVal([Property](itm.Tag, "IsIdentity"))
            tmpIsNullable = DBVal([Property](itm.Tag, "IsNullable"))
            tmpDefaultValue = DBVal([Property](itm.Tag, "DefaultValue")).ToString
            tmpIsBrowser = DBVal([Property](itm.Tag, "IsBrowser"))
            ' A barcode textbox may hold "barcode - title", as txt_KeyDown writes it, so the text
            ' is cut back to the part before " - ". If the value starts with a quote, as in '123 -
            ' Pen', the separator is found at position 5, Left gives '123 and the appended quote
            ' makes it '123'.
            If tmpColName = "Barcode" AndAlso Strings.Left(itm.Name, 3) = "txt" Then
                If InStr(1, tmpColumnValue, " - ") > 0 Then
                    tmpColumnValue = Trim(Strings.Left(tmpColumnValue, InStr(1, tmpColumnValue, " - "))) & "'"
                End If
            End If
            ' Browser controls and controls without a column name never add to the where clause.
            If tmpColName = "" OrElse (tmpIsBrowser = 1) Then Continue For
            If tmpIsPrimaryKey <> 1 Then Continue For
            ' An int column named Code is kept out of the where clause. A non-numeric key uses
            ' tmpColumnValue and a numeric key uses the value returned in tmpColumnName.
            If Not (tmpColName = "Code" AndAlso tmpColumnType = "int") Then
                If Not IsNumericDBType(tmpColumnType) Then
                    tmpWhereClause = tmpWhereClause & tmpColName & "=" & tmpColumnValue & " and "
                Else
                    tmpWhereClause = tmpWhereClause & tmpColName & "=" & tmpColumnName & " and "
                End If
            End If
            If IsNumericDBType(tmpColumnType) Then
                tmpRelatedNumFarsi = DBVal(tmpColumnName).ToString
            Else
                tmpRelatedNumFarsi = tmpColumnValue
            End If
        Next

        ' Removes the last " and " when it is present, so "A=5 and " becomes "A=5". If there is no
        ' key control, the clause stays empty.
        tmpWhereClause = If(Strings.Right(tmpWhereClause, 5) = " and ", Strings.Left(tmpWhereClause, Len(tmpWhereClause) - 5), tmpWhereClause)
        If Strings.Right(tmpVals, 3) = "=-1" Then
            If Strings.Left(tmpVals, 1) = "$" AndAlso InStr(1, tmpVals, "=") > 2 Then
                RelControlID = Mid(tmpVals, 2, InStr(1, tmpVals, "=") - 2)
                DataHub.rssqlCommon1.Source = "Select foreignKey from tblBelrovioRelatedTables Where ReferenceTable in (Select TableName from tblBelrovioTableFormRelationship Where IsMaster=1 and FormTypeID=" & tmpRelFormTypeID & ") and ReferenceKey in " & _
                    "(Select Name From tblBelrovioColumn Where ID in (Select RelatedColumnID from tblBelrovioFormControl Where ID=" & RelControlID & ")) and DependentTable='" & TableName & "'"
                DataHub.rssqlCommon1.Open()
                If DataHub.rssqlCommon1.RecordCount <> 0 Then
                    tmpForeignKey = DataHub.rssqlCommon1.Fields("foreignKey").ToString()
                    DataHub.rssqlCommon2.Source = "Select " & tmpForeignKey & " from " & TableName & " Where " & tmpWhereClause
                    DataHub.rssqlCommon2.Open()
                    If DataHub.rssqlCommon2.RecordCount <> 0 Then
                        If Not IsNull(DataHub.rssqlCommon2.Fields(tmpForeignKey).ToString()) Then
                            tmpForeignValue = IIf(IsNull(DataHub.rssqlCommon2.Fields(tmpForeignKey).ToString()), "", DataHub.rssqlCommon2.Fields(tmpForeignKey).ToString())
                            tmpVals = "$" & RelControlID & "=" & tmpForeignValue
                        End If
                    End If
                    DataHub.rssqlCommon2.Close()
                End If
                DataHub.rssqlCommon1.Close()
            End If
        End If

        ' In edit mode the current row exists, so values can be read from TableName with
        ' tmpWhereClause and copied into the query string for the related form. In other modes
        ' tmpQueryString stays empty.
        If formMode = Util.FormStatus.Edit Then


            ' Looks up the master table of the related form type. Without one nothing can be
            ' linked, so the method ends here.
            DataHub.rssqlCommon1.Source = "Select * from tblBelrovioTableFormRelationship Where IsMaster=1 and FormTypeID=" & tmpRelFormTypeID
            DataHub.rssqlCommon1.Open()
            ' Closes the shared recordset before Exit Sub so the next caller finds it closed.
            If DataHub.rssqlCommon1.RecordCount = 0 Then DataHub.rssqlCommon1.Close() : Exit Sub
            tmpTableName = DataHub.rssqlCommon1.Fields("TableName").ToString()
            DataHub.rssqlCommon1.Close()


            If tmpVals2 <> "" Then
                DataHub.rssqlCommon1.Source = "Select * from " & tmpTableName & " Where " & tmpVals2
                DataHub.rssqlCommon1.Open()
                If DataHub.rssqlCommon1.RecordCount <> 0 Then
                    DataHub.rssqlCommon1.Close()
                    NonformView(tmpRelFormTypeID, tmpVals2, tmpVals)
                End If
            Else
                ' tmpReferenceTable is the related form's master table; it stays empty when no
                ' master row exists.
                DataHub.rssqlCommon1.Source = "Select TableName from tblBelrovioTableFormRelationship Where FormTypeID=" & tmpRelFormTypeID & _
                    " and IsMaster=1"
                DataHub.rssqlCommon1.Open()
                tmpReferenceTable = ""
                If DataHub.rssqlCommon1.RecordCount <> 0 Then
                    tmpReferenceTable = DataHub.rssqlCommon1.Fields("TableName").ToString()
                End If
                DataHub.rssqlCommon1.Close()
                ' The related control ID defaults to "-1". It is taken from tmpVals only when the
                ' text has the shape "$<id>=...". For "$42=7", Mid from position 2 with length
                ' InStr("=")-2 = 2 gives "42".
                tmpRelatedControlIDval2 = "-1"
                If Strings.Left(tmpVals, 1) = "$" AndAlso InStr(1, tmpVals, "=") > 2 Then
                    tmpRelatedControlIDval2 = Mid(tmpVals, 2, InStr(1, tmpVals, "=") - 2)
                End If
                tmpDependentTable = ""
                DataHub.rssqlCommon1.Source = "Select foreignKey from tblBelrovioRelatedTables Where ReferenceTable='" & tmpReferenceTable & "' and DependentTable='" & TableName & "' and ReferenceKey in (Select Name from tblBelrovioColumn Where ID in " & _
                    "(Select RelatedColumnID from tblBelrovioFormControl Where ID=" & tmpRelatedControlIDval2 & "))"
                DataHub.rssqlCommon1.Open()
                If DataHub.rssqlCommon1.RecordCount <> 0 Then
                    tmpDependentTable = DataHub.rssqlCommon1.Fields("foreignKey").ToString()
                End If
                DataHub.rssqlCommon1.Close()
                ' Either lookup may return several rows. Only the first row's foreignKey is used,
                ' as tmpDependentTable, which holds a column name despite its name.
                If tmpDependentTable = "" Then
                    DataHub.rssqlCommon1.Source = "Select foreignKey from tblBelrovioRelatedTables Where ReferenceTable='" & tmpReferenceTable & "' and DependentTable='" & TableName & "'"
                    DataHub.rssqlCommon1.Open()
                    If DataHub.rssqlCommon1.RecordCount <> 0 Then
                        tmpDependentTable = DataHub.rssqlCommon1.Fields("foreignKey").ToString()
                    End If
                    DataHub.rssqlCommon1.Close()
                End If
                ' Finds the control on the related form that is bound to the referenced key column
                ' of that foreign key. Controls named BROWSER_voidject and controls with
                ' ControlTypeID 1001 are excluded. It stays -1 if nothing matches.
                tmpRelatedControlIDval = -1
                DataHub.rssqlCommon1.Source = "Select ID from tblBelrovioFormControl Where Name!='BROWSER_voidject' and ControlTypeID!=1001 and FormTypeID=" & tmpRelFormTypeID & " and RelatedColumnID in (Select ID from tblBelrovioColumn Where TableName='" & tmpReferenceTable & "' and Name in (Select ReferenceKey From tblBelrovioRelatedTables Where ReferenceTable='" & tmpReferenceTable & " ' and DependentTable='" & TableName & "' and foreignKey='" & tmpDependentTable & "'))"
                DataHub.rssqlCommon1.Open()
                If DataHub.rssqlCommon1.RecordCount <> 0 Then
                    tmpRelatedControlIDval = DBVal(DataHub.rssqlCommon1.Fields("ID").ToString())
                End If
                DataHub.rssqlCommon1.Close()
                ' The header of the query string names this table, the related control, the
                ' foreign key column to update and the where clause of the current row, between
                ' "&RelForm" markers, followed by tmpVals. The three loops below append
                ' "$<ControlID>=<value>" pairs.
                tmpQueryString = "&RelForm&TableName=" & TableName & "&RelControlID=" & tmpRelatedControlIDval & "&UpdatedCol=" & tmpDependentTable & "&WhereClause=" & tmpWhereClause & "&RelForm" & tmpVals
                ' The prefill loops need the related master table. When it is empty, only the
                ' header is passed.
                If tmpReferenceTable <> "" Then
                    ' First mapping: a column of this table and a column of the related table that
                    ' are foreign keys to the same referenced key. The value is read from this row
                    ' and sent to the related form's control bound to the matching column, taking
                    ' the lowest control ID.
                    DataHub.rssqlCommon1.Source = "Select a.foreignKey as ColName,b.foreignKey as RelColName," & _
                        "(Select min(ID) from tblBelrovioFormControl Where Name!='BROWSER_voidject' and ControlTypeID!=1001 and FormTypeID=" & tmpRelFormTypeID & " and RelatedColumnID in (Select ID from tblBelrovioColumn Where Name=b.foreignKey and TableName='" & tmpReferenceTable & "')) as ColID from tblBelrovioRelatedTables a, tblBelrovioRelatedTables b Where " & _
                        "a.ReferenceTable=b.ReferenceTable and a.ReferenceKey=b.ReferenceKey and a.DependentTable='" & TableName & "' and b.DependentTable='" & tmpReferenceTable & "'"
                    DataHub.rssqlCommon1.Open()
                    If DataHub.rssqlCommon1.RecordCount <> 0 Then
                        ' rssqlCommon1 holds the mapping rows while it is being iterated, so the
                        ' row read uses rssqlCommon2 and the type lookup uses rssqlDynamic.
                        ' Reusing rssqlCommon1 inside the loop would lose the loop's position.
                        Do While Not DataHub.rssqlCommon1.EOF()
                            tmpColName = DataHub.rssqlCommon1.Fields("ColName").ToString()
                            tmpRelColName = DataHub.rssqlCommon1.Fields("RelColName").ToString()
                            tmpColID = DBVal(DataHub.rssqlCommon1.Fields("ColID").ToString()).ToString()
                            DataHub.rssqlCommon2.Source = "Select " & tmpColName & " From " & TableName & " Where " & tmpWhereClause
                            DataHub.rssqlCommon2.Open()
                            If DataHub.rssqlCommon2.RecordCount <> 0 Then
                                ' A column that is missing from the row, or an empty recordset,
                                ' adds no pair for that mapping.
                                tmpColumnValue = IIf(IsNull(DataHub.rssqlCommon2.Fields(tmpColName).ToString()), "", DataHub.rssqlCommon2.Fields(tmpColName).ToString())
                                DataHub.rssqlDynamic.Source = "Select Type from tblBelrovioColumn Where ID in (Select RelatedColumnID from tblBelrovioFormControl Where ID=" & tmpColID & ")"
                                DataHub.rssqlDynamic.Open()
                                ' The type defaults to "int" when no column type is found for the
                                ' control, so the value is then passed without quotes.
                                tmpColumnType = "int"
                                If DataHub.rssqlDynamic.RecordCount <> 0 Then
                                    tmpColumnType = DataHub.rssqlDynamic.Fields("Type").ToString()
                                End If
                                DataHub.rssqlDynamic.Close()
                                ' Numeric values are appended bare, e.g. "$12=5", and other values
                                ' are quoted, e.g. "$13='abc'".
                                If IsNumericDBType(tmpColumnType) Then
                                    tmpQueryString = tmpQueryString & "$" & tmpColID & "=" & tmpColumnValue
                                Else
                                    tmpQueryString = tmpQueryString & "$" & tmpColID & "='" & tmpColumnValue & "'"
                                End If
                            End If
                            DataHub.rssqlCommon2.Close()
                            DataHub.rssqlCommon1.MoveNext()
                        Loop
                    End If
                    DataHub.rssqlCommon1.Close()
                    ' Second mapping: columns with the same name in both tables, apart from
                    ' identity and audit columns such as ID, Code, CreatorID and CreateDate, so
                    ' those are not copied into the new record.
                    DataHub.rssqlCommon1.Source = "Select a.Name as ColName,b.Name as RelColName," & _
                        "(Select min(ID) from tblBelrovioFormControl Where Name!='BROWSER_voidject' and ControlTypeID!=1001 and FormTypeID=" & tmpRelFormTypeID & " and RelatedColumnID in (Select ID from tblBelrovioColumn Where Name=b.Name and TableName='" & tmpReferenceTable & "')) as ColID from tblBelrovioColumn a, tblBelrovioColumn b Where " & _
                        "a.TableName='" & TableName & "' and b.TableName='" & tmpReferenceTable & "' and " & _
                        "a.Name=b.Name and a.Name not in ('ID','Code','CreatorID','CreateDate','FarsiCreateDate','AssignCode')"
                    DataHub.rssqlCommon1.Open()
                    If DataHub.rssqlCommon1.RecordCount <> 0 Then
                        Do While Not DataHub.rssqlCommon1.EOF()
                            tmpColName = DataHub.rssqlCommon1.Fields("ColName").ToString()
                            tmpRelColName = DataHub.rssqlCommon1.Fields("RelColName").ToString()
                            tmpColID = DBVal(DataHub.rssqlCommon1.Fields("ColID").ToString()).ToString()
                            DataHub.rssqlCommon2.Source = "Select " & tmpColName & " From " & TableName & " Where " & tmpWhereClause
                            DataHub.rssqlCommon2.Open()
                            If DataHub.rssqlCommon2.RecordCount <> 0 Then
                                tmpColumnValue = IIf(IsNull(DataHub.rssqlCommon2.Fields(tmpColName).ToString()), "", DataHub.rssqlCommon2.Fields(tmpColName).ToString())
                                DataHub.rssqlDynamic.Source = "Select Type from tblBelrovioColumn Where ID in (Select RelatedColumnID from tblBelrovioFormControl Where ID=" & tmpColID & ")"
                                DataHub.rssqlDynamic.Open()
                                tmpColumnType = "int"
                                If DataHub.rssqlDynamic.RecordCount <> 0 Then
                                    tmpColumnType = DataHub.rssqlDynamic.Fields("Type").ToString()
                                End If
                                DataHub.rssqlDynamic.Close()
                                If IsNumericDBType(tmpColumnType) Then
                                    tmpQueryString = tmpQueryString & "$" & tmpColID & "=" & tmpColumnValue
                                Else
                                    tmpQueryString = tmpQueryString & "$" & tmpColID & "='" & tmpColumnValue & "'"
                                End If
                            End If
                            DataHub.rssqlCommon2.Close()
                            DataHub.rssqlCommon1.MoveNext()
                        Loop
                    End If
                    DataHub.rssqlCommon1.Close()

                    ' Third mapping: columns of this table that the related table references
                    ' through its own foreign keys. The value of the referenced key is sent to the
                    ' control bound to that foreign key.
                    DataHub.rssqlCommon1.Source = "Select a.ReferenceKey as ColName,a.foreignKey as RelColName," & _
                        "(Select min(ID) from tblBelrovioFormControl Where Name!='BROWSER_voidject' and ControlTypeID!=1001 and FormTypeID=" & tmpRelFormTypeID & " and RelatedColumnID in (Select ID from tblBelrovioColumn Where Name=a.foreignKey and TableName='" & tmpReferenceTable & "')) as ColID from tblBelrovioRelatedTables a Where " & _
                        "a.ReferenceTable='" & TableName & "' and a.DependentTable='" & tmpReferenceTable & "' "
                    DataHub.rssqlCommon1.Open()
                    If DataHub.rssqlCommon1.RecordCount <> 0 Then
                        Do While Not DataHub.rssqlCommon1.EOF()
                            tmpColName = DataHub.rssqlCommon1.Fields("ColName").ToString()
                            tmpRelColName = DataHub.rssqlCommon1.Fields("RelColName").ToString()
                            tmpColID = DBVal(DataHub.rssqlCommon1.Fields("ColID").ToString()).ToString()
                            DataHub.rssqlCommon2.Source = "Select " & tmpColName & " From " & TableName & " Where " & tmpWhereClause
                            DataHub.rssqlCommon2.Open()
                            If DataHub.rssqlCommon2.RecordCount <> 0 Then
                                tmpColumnValue = IIf(IsNull(DataHub.rssqlCommon2.Fields(tmpColName).ToString()), "", DataHub.rssqlCommon2.Fields(tmpColName).ToString())
                                DataHub.rssqlDynamic.Source = "Select Type from tblBelrovioColumn Where ID in (Select RelatedColumnID from tblBelrovioFormControl Where ID=" & tmpColID & ")"
                                DataHub.rssqlDynamic.Open()
                                tmpColumnType = "int"
                                If DataHub.rssqlDynamic.RecordCount <> 0 Then
                                    tmpColumnType = DataHub.rssqlDynamic.Fields("Type").ToString()
                                End If
                                DataHub.rssqlDynamic.Close()
                                If IsNumericDBType(tmpColumnType) Then
                                    tmpQueryString = tmpQueryString & "$" & tmpColID & "=" & tmpColumnValue
                                Else
                                    tmpQueryString = tmpQueryString & "$" & tmpColID & "='" & tmpColumnValue & "'"
                                End If
                            End If
                            DataHub.rssqlCommon2.Close()
                            DataHub.rssqlCommon1.MoveNext()
                        Loop
                    End If
                    DataHub.rssqlCommon1.Close()
                End If
                tmpFormDesc = ""


                ' The form type's name appears in the confirmation and error text. It stays empty
                ' if the type row is missing.
                DataHub.rssqlResult.Source = "Select isnull(Name,'') as FormDesc From tblBelrovioFormType Where ID=" & tmpRelFormTypeID
                DataHub.rssqlResult.Open()
                If DataHub.rssqlResult.RecordCount <> 0 Then
                    tmpFormDesc = DataHub.rssqlResult.Fields("FormDesc").ToString()
                End If
                DataHub.rssqlResult.Close()

                ' A Yes answer creates and opens the related record. Any other answer opens the
                ' related form empty through NonformClearShow, prefilled from tmpQueryString.
                If Confirm("ايجاد فرم " & tmpFormDesc, "آيا فرم " & tmpFormDesc & " به‌طور خودكار ثبت شود؟") = enumYesNo.Yes Then
                    ' getPrimaryKeyControl fills tmpPrimaryKeyControlValue with this record's key,
                    ' and Val converts it to a number for the mapping procedure and the link row.
                    getPrimaryKeyControl(tmpPrimaryKeyControlValue)
                    ' The date control is reset to today before its English and Farsi dates are
                    ' passed, so the new record gets the current date.
                    Me.datToday.EnglishDate = Date.Today.Date
                    ' spBelrovioMapForm returns the ID of the created related form, and a value of
                    ' zero or less is taken as failure.
                    tmpFormControlID = DataHub.spBelrovioMapForm(Val(tmpPrimaryKeyControlValue), FormID, tmpRelFormTypeID, UserSession.ID, UserSession.EmployeeID, _
                            UserSession.PositionID, Me.datToday.EnglishDate, Me.datToday.FarsiDate, "")
                    If tmpFormControlID > 0 Then
                        ' Records the link between the base form (type FormID, this record's key)
                        ' and the new related form (its type and ID).
                        DataHub.rssqlResult.Source = "Insert Into tblBelrovioRelatedForms (BaseformTypeID,BaseformID,RelatedformTypeID,RelatedformID) Values(" & FormID & "," & Val(tmpPrimaryKeyControlValue) & "," & tmpRelFormTypeID & "," & tmpFormControlID & ")"
                        DataHub.rssqlResult.Open()
                        ' Called with the new form's ID, its type and the user's position and ID,
                        ' before the form is opened.
                        Call DataLayout.SearchLegalPos(tmpFormControlID, tmpRelFormTypeID, UserSession.PositionID, UserSession.ID, 1, UserSession.ID, Me.datToday.EnglishDate.ToShortDateString, Me.datToday.FarsiDate, -1, "1900/01/01", "")
                        ' The new record is opened by its ID, with empty extra values.
                        tmpWhereClause = "ID=" & tmpFormControlID
                        tmpVals = ""
                        NonformView(tmpRelFormTypeID, tmpWhereClause, tmpVals)
                    Else
                        FarsiMessageBox("خطا", "در حین انجام عمل ثبت خودکار فرم " & tmpFormDesc & " اشكال وجود دارد.")
                    End If
                Else : Call NonformClearShow(tmpRelFormTypeID, tmpQueryString)
                End If


            End If
        Else
            ' Outside edit mode the same confirmation runs. Without a confirmed record,
            ' NonformClearShow receives the still-empty tmpQueryString.
            tmpFormDesc = ""


            DataHub.rssqlResult.Source = "Select isnull(Name,'') as FormDesc From tblBelrovioFormType Where ID=" & tmpRelFormTypeID
            DataHub.rssqlResult.Open()
            If DataHub.rssqlResult.RecordCount <> 0 Then
                tmpFormDesc = DataHub.rssqlResult.Fields("FormDesc").ToString()
            End If
            DataHub.rssqlResult.Close()

            If Confirm("ايجاد فرم " & tmpFormDesc, "آيا فرم " & tmpFormDesc & " به‌طور خودكار ثبت شود؟") = enumYesNo.Yes Then
                getPrimaryKeyControl(tmpPrimaryKeyControlValue)
                Me.datToday.EnglishDate = Date.Today.Date
                tmpFormControlID = DataHub.spBelrovioMapForm(Val(tmpPrimaryKeyControlValue), FormID, tmpRelFormTypeID, UserSession.ID, UserSession.EmployeeID, _
                        UserSession.PositionID, Me.datToday.EnglishDate, Me.datToday.FarsiDate, "")
                If tmpFormControlID > 0 Then
                    DataHub.rssqlResult.Source = "Insert Into tblBelrovioRelatedForms (BaseformTypeID,BaseformID,RelatedformTypeID,RelatedformID) Values(" & FormID & "," & Val(tmpPrimaryKeyControlValue) & "," & tmpRelFormTypeID & "," & tmpFormControlID & ")"
                    DataHub.rssqlResult.Open()
                    Call DataLayout.SearchLegalPos(tmpFormControlID, tmpRelFormTypeID, UserSession.PositionID, UserSession.ID, 1, UserSession.ID, Me.datToday.EnglishDate.ToShortDateString, Me.datToday.FarsiDate, -1, "1900/01/01", "")
                    tmpWhereClause = "ID=" & tmpFormControlID
                    tmpVals = ""
                    NonformView(tmpRelFormTypeID, tmpWhereClause, tmpVals)
                Else
                    FarsiMessageBox("خطا", "در حین انجام عمل ثبت خودکار فرم " & tmpFormDesc & " اشكال وجود دارد.")
                End If
            Else : Call NonformClearShow(tmpRelFormTypeID, tmpQueryString)
            End If


        End If

    End Sub


#End Region

#End Region

#Region "ClassDeclaration"


#End Region

#Region "Events"


#Region "BelrovioReport_DblClick"

    ''' <summary>
    ''' Before a report control goes into editing, a record in Add mode is saved first, so report
    ''' rows can refer to an existing record. Setting Cancel to True stops the double-click action.
    ''' </summary>
    Private Sub BelrovioReport_DblClick(ByVal Index As Integer, ByRef Cancel As Boolean)
        ' Design mode ignores the double-click, and CopyToControls at the end is skipped as well.
        If mode = OperationModeEnum.op_Design Then Exit Sub
        ' Browser-type report controls skip the save logic but still reach CopyToControls.
        If [Property](CType(Me.BelrovioReport(Index), AxBelrovioReport.AxBelrovioReport1).Tag, "IsBrowser") <> "1" Then
            If formMode = Util.FormStatus.Add Then
                Dim RowID As Integer
                Dim SaveFlag As Boolean
                SaveFlag = False
                ' Searches the toolbar buttons for the first one whose Tag OperationTypeID is 5,
                ' 6, 17 or 18. Exit For leaves RowID on that button. With three buttons and a
                ' match at index 1, RowID stays 1 and Save uses bti(1).
                For RowID = 0 To bti.Count - 1
                    If DBVal([Property](CType(bti(RowID), DevComponents.DotNetBar.ButtonItem).Tag, "OperationTypeID")) = 5 OrElse DBVal([Property](CType(bti(RowID), DevComponents.DotNetBar.ButtonItem).Tag, "OperationTypeID")) = 6 OrElse _
                        DBVal([Property](CType(bti(RowID), DevComponents.DotNetBar.ButtonItem).Tag, "OperationTypeID")) = 17 OrElse DBVal([Property](CType(bti(RowID), DevComponents.DotNetBar.ButtonItem).Tag, "OperationTypeID")) = 18 Then
                        SaveFlag = True : Exit For
                    End If
                Next RowID

                ' With no matching button the record cannot be saved here, so the action is
                ' cancelled.
                If SaveFlag = True Then
                    ' After a successful save the form switches to edit mode on CurWhereClause and
                    ' SavedByUser is cleared. A failed save cancels the action.
                    If Save(CType(bti(RowID), DevComponents.DotNetBar.ButtonItem)) Then Call GotoEditMode(CurWhereClause) : SavedByUser = False : Cancel = False Else Cancel = True
                Else
                    Cancel = True
                End If
            Else
                If formMode = Util.FormStatus.Add Then Cancel = True
            End If
        End If
        ' Runs on every path after the design-mode check, whether or not the action was cancelled.
        CopyToControls()
    End Sub


#End Region

#Region "txt_KeyDown"

    ''' <summary>
    ''' F4 on an enabled, editable textbox without Alt, in an ERP database, opens the predefined
    ''' descriptions picker. Any other case goes to BarcodePart, where F3 on a barcode textbox opens
    ''' a goods picker.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim currentTxt As DevComponents.DotNetBar.Controls.TextBoxX = CType(sender, DevComponents.DotNetBar.Controls.TextBoxX)
        ' Every failed condition jumps to BarcodePart instead of leaving, so an F3 press still
        ' reaches the barcode check.
        If Not currentTxt.Enabled OrElse currentTxt.ReadOnly OrElse e.KeyCode <> Keys.F4 OrElse e.Alt = True Then GoTo BarcodePart
        If Not isERPDB Then GoTo BarcodePart
        ' The Using block disposes the dialog after ShowDialog returns. Exit Sub inside it still
        ' disposes it.
        Using frmDesc As New frmPredefinedDescriptions
            With frmDesc
                .OLEConnectionString = Me.ConnectionString
                .FormTypeID = Me.FormID
                .UserID = UserSession.ID
                .ShowDialog()
                ' A cancelled or empty choice leaves the text as it was.
                If .SelDesc Is Nothing Then Exit Sub
                If .SelDesc = "" Then Exit Sub
                currentTxt.Text = .SelDesc
            End With
        End Using
        ' Stops here after the description dialog, so an F4 press never runs the barcode code.
        Exit Sub
BarcodePart:
        ' Only the F3 key on an enabled, editable control whose Tag Name is "BARCODE" (in any
        ' letter case) goes on.
        If UCase([Property](currentTxt.Tag, "Name")) <> "BARCODE" OrElse Not currentTxt.Enabled OrElse currentTxt.ReadOnly OrElse e.KeyCode <> Keys.F3 Then Exit Sub
        'Read F3 Comming from this control 
        Dim MyObjDef As Type = Type.GetTypeFromProgID("comGoodPicker.comGoodPicker1")
        ' GetTypeFromProgID returns Nothing when the COM class is not registered, and then the key
        ' press is ignored.
        If MyObjDef Is Nothing Then Exit Sub
        Dim MyObject As Object = Activator.CreateInstance(MyObjDef)
        Dim comGood As comGoodPicker.comGoodPicker1
        comGood = CType(MyObject, comGoodPicker.comGoodPicker1)
        ' The picker gets the session's connection string and the user, position and employee IDs,
        ' narrowed to Short.
        comGood.OLEConnectionString = UserSession.OLEConnectionString
        comGood.UserID = CType(UserSession.ID, Short)
        comGood.PositionID = CType(UserSession.PositionID, Short)
        comGood.EmployeeID = CType(UserSession.EmployeeID, Short)
        comGood.Clearshow()
        If comGood.GoodBarcode = "" Then Exit Sub
        ' Writes "barcode - title". BelrovioCWork_CreateRelFormType later cuts such text back to
        ' the barcode before the " - " separator.
        currentTxt.Text = comGood.GoodBarcode & " - " & comGood.GoodTitle
    End Sub


#End Region

#Region "txt_KeyPress"

    ''' <summary>
    ''' Filters typed characters by the textbox's Tag: read-only boxes are not filtered,
    ''' ActiveX-backed boxes allow only control keys, and numeric column types allow digits, control
    ''' keys and '.'.
    ''' </summary>
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim currentTxt As DevComponents.DotNetBar.Controls.TextBoxX = CType(sender, DevComponents.DotNetBar.Controls.TextBoxX)
        Dim KeyAscii As Char : KeyAscii = e.KeyChar
        If currentTxt.ReadOnly Then Exit Sub

        'Check for active X , pre-defined description and other

        Dim tmpActiveX As String = [Property](currentTxt.Tag, "ActiveXName")
        Dim isNumeric As Boolean = True
        ' For a textbox with an ActiveX name set, every printable character is swallowed, e.g.
        ' typing "a" or "5" changes nothing, while Backspace, being a control character, still
        ' passes.
        If tmpActiveX <> "" Then
            If Char.IsControl(KeyAscii) = False Then e.Handled = True
        Else
            ' Non-numeric types are not filtered at all, so any character can be typed there.
            isNumeric = IsNumericDBType([Property](currentTxt.Tag, "type"))
            If isNumeric = True Then
                ' In a numeric field "7" and "." pass and "a" is swallowed. The period is allowed
                ' for decimal values.
                If (Char.IsDigit(KeyAscii) = False AndAlso Char.IsControl(KeyAscii) = False) AndAlso KeyAscii <> CChar(".") Then e.Handled = True

            End If
        End If
    End Sub


#End Region

#End Region


End Class
End Namespace
