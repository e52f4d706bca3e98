Imports FormExecuter.Classes
Imports FormExecuter.Classes.Util
Imports DevComponents.DotNetBar.Rendering

Namespace Forms

    Partial Public Class frmRun
        Inherits DevComponents.DotNetBar.Office2007Form

#Region "Color Scheme Definitions"
#End Region

        Public Function CallInventoryExitForm(ByVal cmd_index As Integer) As Boolean
            Dim PKID As String = ""
            Dim sValue2 As String = ""
            Dim sValue3 As String = ""
            Dim sValue4 As String = ""
            Dim HasValue As Boolean = False
            Dim ExitFormTypeID As Integer
            Dim ExitID As Integer = -1
            Dim ctrl As System.Windows.Forms.Control

            ' Does nothing and returns False unless the toolbar button at cmd_index is enabled.
            ' The record's own ID is read from the control bound to the ID column, and Val must
            ' give a positive number, so an empty or non-numeric ID also ends in False.
            If CType(bti(cmd_index), DevComponents.DotNetBar.ButtonItem).Enabled Then
                ctrl = ControlWhoseColumnName("ID")
                HasValue = getValueOfControl(ctrl, PKID, sValue2, sValue3, sValue4)
                If HasValue AndAlso Val(PKID) > 0 Then
                    ' Looks up the exit sheet that belongs to this record: its FormTypeID must
                    ' equal this form's FormID, and its FormID must equal the record's ID. If
                    ' several rows match, only the first one is used.
                    DataHub.rssqlCommon1.Source = "Select ID from tblInvExit Where FormTypeID=" & FormID & " and FormID=" & CLng(Val(PKID))
                    DataHub.rssqlCommon1.Open()
                    If DataHub.rssqlCommon1.RecordCount = 0 Then
                        DataHub.rssqlCommon1.Close()
                        FarsiMessageBox("خطا", "برگه خروج وجود ندارد.")
                        Return False
                    End If
                    ExitID = DBVal(DataHub.rssqlCommon1.Fields("ID").ToString)
                    DataHub.rssqlCommon1.Close()

                    ' Finds the form type registered as the master form for tblInvExit, so the
                    ' exit sheet opens in its own form. If no such form exists, an error box is
                    ' shown and the function returns False.
                    DataHub.rssqlCommon1.Source = "Select FormTypeID from tblBelrovioTableFormRelationship Where TableName='tblInvExit' and IsMaster=1"
                    DataHub.rssqlCommon1.Open()
                    If DataHub.rssqlCommon1.RecordCount = 0 Then
                        DataHub.rssqlCommon1.Close()
                        FarsiMessageBox("خطا", "فرم برگ خروج انبار ساخته نشده است.")
                        Return False
                    End If
                    ExitFormTypeID = DBVal(DataHub.rssqlCommon1.Fields("FormTypeID").ToString)
                    DataHub.rssqlCommon1.Close()

                    ' Opens the exit sheet filtered to its single row. True is returned only on
                    ' this path, after both lookups have found a row.
                    Util.NonformView(ExitFormTypeID, "ID=" & ExitID, "")
                    Return True
                End If
            End If

            Return False
        End Function

#Region "Color Scheme Selecter"
        ''' <summary>
        ''' Grows or shrinks frameMain by the same amount the window changed. For example, with
        ''' OldHeight 600, a new height of 630 is ignored, while 660 adds 60 to frameMain.Height and
        ''' stores 660 as the new baseline.
        ''' </summary>
        Private Sub frmRun_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' Control Resize
            If Not ResizeEnable Then Exit Sub

            ' Windows of 200 pixels or less in either direction are ignored, and
            ' OldHeight/OldWidth keep their old values.
            If Me.Height <= 200 OrElse Me.Width <= 200 Then Exit Sub
            ' Changes under 50 pixels on both axes are skipped without updating the baseline.
            ' Small steps therefore add up until one axis has moved 50 pixels, and then the whole
            ' difference is applied at once.
            If Math.Abs(Me.Height - OldHeight) < 50 AndAlso Math.Abs(Me.Width - OldWidth) < 50 Then Exit Sub

            Me.frameMain.Height = Me.frameMain.Height + Me.Height - OldHeight
            Me.frameMain.Width = Me.frameMain.Width + Me.Width - OldWidth
            OldHeight = Me.Height
            OldWidth = Me.Width
        End Sub

#End Region

#Region "private definitions"

        ''' <summary>
        ''' Fills default values for the CreatorID and CreateDate controls of the given form type.
        ''' Each UPDATE only touches rows whose column is still NULL, so running it again never
        ''' overwrites a value already set.
        ''' </summary>
        Private Sub DoEditForms(ByVal FormTypeID As Integer)
            Using rs As ADORecordSet = DataHub.rssqlCommon1
                With rs
                    ' The shared recordset may still be open from an earlier query, and it must be
                    ' closed before Open is called again.
                    If .State <> ADORecordSetStates.adStateClosed Then .Close()
                    ' Account Account Creator ID = Logged in user ID in new mode
                    .Open("Update tblBelrovioFormControl set DefaultExpression='#-1' Where FormTypeID= " & FormTypeID & " and DefaultExpression is NUll and Name='CreatorID'")
                    ' PropertyString holds &Key=Value pairs, which are read elsewhere through
                    ' [Property]. This sets the views and the enabled state that the CreatorID
                    ' picker uses.
                    .Open("Update tblBelrovioFormControl set PropertyString='&MajorView=vwUserMajor&MinorView=vwUserMinor&MajorView=vwUser&MinorView=vwUserMinor&Enabled=غيرفعال' Where FormTypeID= " & FormTypeID & " and PropertyString is NUll and Name='CreatorID'")
                    ' Account Creation Date = Today
                    .Open("Update tblBelrovioFormControl set DefaultExpression='#-4' Where FormTypeID= " & FormTypeID & " and DefaultExpression is NUll and Name='CreateDate'")
                End With
            End Using
        End Sub


        ''' <summary>
        ''' Refreshes the save buttons after any text edit. The only exception is when
        ''' CodingMethodTypeID is 5, the edited control is bound to the CODE column and isTempSave
        ''' is set; in that case the button state is left as it is.
        ''' </summary>
        Private Sub txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CodingMethodTypeID <> 5 Then
                EnableDisableSaveButtons()
            ElseIf Not (UCase([Property](CType(sender, System.Windows.Forms.Control).Tag, "ColumnName")) = "CODE" AndAlso isTempSave) Then
                EnableDisableSaveButtons()
            End If
        End Sub

        ''' <summary>
        ''' When a text box gets focus, the keyboard language is switched according to the control's
        ''' LanguageID property. A value of 4 gives English, and any other value, including 5 or a
        ''' missing one, gives Farsi.
        ''' </summary>
        Private Sub txt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Dim sd As DevComponents.DotNetBar.Controls.TextBoxX
            Dim inLID As Integer
            sd = CType(sender, DevComponents.DotNetBar.Controls.TextBoxX)

            inLID = DBVal([Property](sd.Tag, "LanguageID"))
            If inLID = 5 Then
                LanguageSelector.Farsi()
            ElseIf inLID = 4 Then
                LanguageSelector.English()
            Else
                LanguageSelector.Farsi()
            End If

            ' Selects the whole text, so typing replaces the current value instead of adding to
            ' it.
            sd.SelectionStart = 0
            sd.SelectionLength = Len(sd.Text)
            If mode = OperationModeEnum.op_Design Then
                SelectControl(sd)
            End If

        End Sub

        Private Sub SelectControl(ByVal Ctrl As System.Windows.Forms.Control)
        End Sub

        ''' <summary>
        ''' Loads session-wide data in three queries on one shared recordset: the user's full name,
        ''' the list of control type IDs, and the install directory. Each query closes the recordset
        ''' before the next one opens it.
        ''' </summary>
        Private Sub Initialize()
            Using rs As ADORecordSet = DataHub.rssqlCommon2
                With rs
                    ' getting logged in user title name
                    If .State <> ADORecordSetStates.adStateClosed Then .Close()
                    .Open("select FullName from tblUser Where ID=" & UserSession.ID)
                    If .RecordCount > 0 Then
                        ' UserName is left unchanged when the user ID has no row in tblUser.
                        UserSession.UserName = .Fields("FullName").ToString
                    End If
                    .Close()

                    ' ControlTypeIDArray_Count is reset here and increased once per added ID, so
                    ' it stays equal to ControlTypeIDArray.Count. The IDs are stored as strings.
                    ControlTypeIDArray_Count = 0
                    ControlTypeIDArray = New System.Collections.ArrayList(ControlTypeIDArray_Count)


                    ' Getting table of available controls
                    .Open("select * from tblBelrovioControlType")
                    If .RecordCount > 0 Then
                        While Not .EOF
                            ControlTypeIDArray_Count += 1
                            ControlTypeIDArray.Add(.Fields("ID").ToString)
                            .MoveNext()
                        End While
                    End If
                    .Close()

                    ' getting installation directory
                    .Source = "Select Isnull(BasePath,'') as BasePath from vwBelrovioBasePath"
                    .Open()
                    If .RecordCount <> 0 Then
                        InstallDirectory = .Fields("BasePath").ToString
                    Else
                        InstallDirectory = ""
                    End If
                    .Close()
                End With
            End Using
        End Sub

        Private Sub buttonSilverScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            DevComponents.DotNetBar.RibbonPredefinedColorSchemes.ChangeOffice2007ColorTable(Me, eOffice2007ColorScheme.Silver)
        End Sub

        Private Sub buttonBlueScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            DevComponents.DotNetBar.RibbonPredefinedColorSchemes.ChangeOffice2007ColorTable(Me, eOffice2007ColorScheme.Blue)
        End Sub

        ''' <summary>
        ''' Records that the user really picked a color. Without this flag, closing the picker would
        ''' undo the choice in colorPickerCustomScheme_ExpandChange.
        ''' </summary>
        Private Sub colorPickerCustomScheme_SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs)
            m_ColorSelected = True
            DevComponents.DotNetBar.RibbonPredefinedColorSchemes.ChangeOffice2007ColorTable(Me, m_BaseColorScheme, colorPickerCustomScheme.SelectedColor)
        End Sub

        ''' <summary>
        ''' Hovering over a color applies it at once on top of the remembered base scheme, as a live
        ''' preview.
        ''' </summary>
        Private Sub colorPickerCustomScheme_ColorPreview(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ColorPreviewEventArgs)
            DevComponents.DotNetBar.RibbonPredefinedColorSchemes.ChangeOffice2007ColorTable(Me, m_BaseColorScheme, e.Color)
        End Sub

        ''' <summary>
        ''' When the picker opens, the current scheme is stored as the base and the selection flag
        ''' is cleared. When it closes without a selection, the stored base scheme is applied again,
        ''' which removes any preview the hover left behind.
        ''' </summary>
        Private Sub colorPickerCustomScheme_ExpandChange(ByVal sender As Object, ByVal e As EventArgs)
            If colorPickerCustomScheme.Expanded Then
                m_ColorSelected = False
                m_BaseColorScheme = (CType(GlobalManager.Renderer, Office2007Renderer)).ColorTable.InitialColorScheme
            Else
                If Not m_ColorSelected Then
                    DevComponents.DotNetBar.RibbonPredefinedColorSchemes.ChangeOffice2007ColorTable(Me, m_BaseColorScheme)
                End If
            End If
        End Sub

        Private Sub buttonBlackScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            DevComponents.DotNetBar.RibbonPredefinedColorSchemes.ChangeOffice2007ColorTable(Me, eOffice2007ColorScheme.Black)
        End Sub

#End Region

#Region "Toolbar Buttons"

        ''' <summary>
        ''' Each toolbar handler passes its command index to bti_Click(Integer). An index of -1
        ''' means the form has no such command, so the click is ignored.
        ''' </summary>
        Private Sub btiNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CMD_NEW_Index = -1 Then Exit Sub
            bti_Click(CMD_NEW_Index)
        End Sub

        Private Sub btiEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CMD_EDIT_Index = -1 Then Exit Sub
            bti_Click(CMD_EDIT_Index)
        End Sub

        Private Sub btiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CMD_DELETE_Index = -1 Then Exit Sub
            bti_Click(CMD_DELETE_Index)
        End Sub

        Private Sub btiTmpSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CMD_TEMP_SAVE_Index = -1 Then Exit Sub
            bti_Click(CMD_TEMP_SAVE_Index)
        End Sub

        Private Sub btiFinalSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CMD_FINAL_SAVE_Index = -1 Then Exit Sub
            bti_Click(CMD_FINAL_SAVE_Index)
        End Sub

        Private Sub btiSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CMD_SAVE_Index = -1 Then Exit Sub
            bti_Click(CMD_SAVE_Index)
        End Sub

        Private Sub btiBackToTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CMD_BACK_TO_TEMP_SAVE_Index = -1 Then Exit Sub
            bti_Click(CMD_BACK_TO_TEMP_SAVE_Index)
        End Sub

        Private Sub btiPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CMD_PRINT_Index = -1 Then Exit Sub
            bti_Click(CMD_PRINT_Index)
        End Sub

        Private Sub btiSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CMD_SEARCH_Index = -1 Then Exit Sub
            bti_Click(CMD_SEARCH_Index)
        End Sub

#End Region

#Region "Corporate Memory"
        ''' <summary>
        ''' Returns True as soon as a row from Query has matching ColName and RelColName, a
        ''' non-empty ColID, and a RelColName equal to Fieldd ignoring case. Query must return those
        ''' three columns, and the loop stops at the first match.
        ''' </summary>
        Private Function CheckSimilarity(ByVal Query As String, ByVal Fieldd As String) As Boolean
            Dim Found As Boolean

            Found = False
            Using rs As ADORecordSet = DataHub.rssqlBelrovioFormSecurePositions
                With rs
                    ' Only an open recordset is closed here. Any other state is passed straight to
                    ' Open.
                    If .State = ADORecordSetStates.adStateOpen Then .Close()
                    .Source = Query
                    .Open()
                    If .RecordCount > 0 Then
                        While Not .EOF AndAlso Not Found
                            If .Fields("ColName").ToString = .Fields("RelColName").ToString AndAlso .Fields("ColID").ToString <> "" AndAlso UCase(.Fields("RelColName").ToString) = UCase(Fieldd) Then
                                Found = True
                            End If
                            .MoveNext()
                        End While
                    End If
                    .Close()
                End With
            End Using
            Return Found
        End Function

#End Region

#Region "Form Relationship"
        ''' <summary>
        ''' Checks an SQL predicate by letting SQL Server parse it. Control names and session tokens
        ''' are replaced with plain values, and the result is run as a WHERE clause against
        ''' sysObjects. True means the query ran; any error goes to the Catch block, which returns
        ''' False.
        ''' </summary>
        Public Function VerifyPerdicate(ByVal Expr As String, ByVal FormTypeID As Integer, ByVal IsProcedure As Boolean, ByVal OKMessage As Boolean, ByVal WarningMessage As Boolean, ByVal FarsiError As String) As Boolean
            Dim ra As String
            Dim rb As String

            Try
                FormExecuter.Classes.Err.Clear()
                ra = Expr
                rb = Expr
                Expr = ra
                Using rs As ADORecordSet = DataHub.rssqlCommand3
                    With rs
                        ' InStr here is case-sensitive. Any expression containing "sp" in
                        ' lowercase takes the stored-procedure path, which skips control-name
                        ' replacement.
                        If InStr(1, Expr, "sp") <= 0 Then
                            ' Expression has no store procedure
                            .Open("select * from tblBelrovioFormControl where FormTypeID=" & FormTypeID & "  and charindex(Name, '" & Replace(Expr, "'", "''") & "') >0 Order by Name Desc")
                            While Not .EOF
                                Expr = Replace(Expr, .Fields("Name").ToString(), "4") ' Assign something to controls
                                .MoveNext()
                            End While
                            .Close()
                        Else
                            ' Expression contains user defined procedure
                            .Open("Select ID, Name from vwBelrovioStoredProcedures Where Name like '" & Replace(Trim(Expr), "'", "''") & "' Order by Name Desc")
                            ' If the expression is exactly the name of a known stored procedure,
                            ' it is replaced by an always-true condition that passes the parse
                            ' check.
                            If .RecordCount > 0 Then Expr = "('' = '')"
                            .Close()
                        End If
                    End With
                End Using
                ' The session tokens become literals so the test query is valid SQL. Date and time
                ' are quoted strings, while the employee, position and user IDs are numbers.
                Expr = Replace(Expr, SQL_THIS_DATE, "'" & Me.datToday.FarsiDate & "'")
                Expr = Replace(Expr, SQL_THIS_EMPLOYEE, UserSession.EmployeeID.ToString)
                Expr = Replace(Expr, SQL_THIS_POSITION, UserSession.PositionID.ToString)
                ' The time token becomes the first five characters of the current date-time
                ' string.
                Expr = Replace(Expr, SQL_THIS_TIME, "'" & Mid(Date.Now.ToString, 1, 5) & "'")
                Expr = Replace(Expr, SQL_THIS_USER, UserSession.ID.ToString)
                Using rs As ADORecordSet = DataHub.rssqlCommand3
                    With rs
                        ' TOP 1 keeps the test query cheap. Only whether Open throws matters, and
                        ' the returned rows are never read.
                        .Source = "SELECT TOP 1 id FROM sysObjects Where " & Expr
                        .Open()
                        .Close()
                    End With
                End Using
                If OKMessage Then FarsiMessageBox("موفقيت", "گزاره نوشته شده صحيح است.")
                Return True
            Catch
                ' FarsiError is passed ByVal, so the caller's text is only the fallback message
                ' when Err holds no error. Changes made here never reach the caller.
                If FormExecuter.Classes.Err.Number <> 0 Then FarsiError = FormExecuter.Classes.Err.Description
                ' SQL Server messages are translated phrase by phrase. Each Replace runs on the
                ' output of the one before, so the specific "near '4'" case must come before the
                ' general "near" case.
                FarsiError = Replace(FarsiError, "Invalid column name", "اشکال در پارامتر نامشخص")
                FarsiError = Replace(FarsiError, "Incorrect syntax near '4'", "گزاره نادرست")
                FarsiError = Replace(FarsiError, "Incorrect syntax near", "گزاره نادرست نزديك")
                FarsiError = Replace(FarsiError, "Line", "خط شماره")
                ' If the message still starts with a Latin letter a–z after translation, it is
                ' replaced by a generic Farsi message instead of showing English text.
                FarsiError = IIf(LCase(Mid(FarsiError, 1))(0) <= "z"c AndAlso LCase(Mid(FarsiError, 1))(0) >= "a"c, "اشکال در گزاره نوشته شده!", FarsiError)
                FarsiError = IIf(InStr(1, FarsiError, "the keyword") > 0, "اشکال در فرمول نوشته شده!", FarsiError)
                If WarningMessage Then FarsiMessageBox("اشکال در گزاره", FarsiError)
                ' The recordset can still be open when Open succeeded but a later step threw, so
                ' it is closed before the function returns.
                If DataHub.rssqlCommand3.State <> ADORecordSetStates.adStateClosed Then DataHub.rssqlCommand3.Close()

                Return False
            End Try
        End Function

#End Region

#Region "Work flow definitions"

        ''' <summary>
        ''' Gets the primary key through getPrimaryKeyControl. The workflow and relation buttons
        ''' below all pass through here.
        ''' </summary>
        Private Sub InitiateWorkFlow()
            Dim PKID As String

            getPrimaryKeyControl(PKID)
        End Sub

#End Region

#Region "Medium Operations"

        ''' <summary>
        ''' Returns an OLE DB connection string for a separate media database, or an empty string.
        ''' The table tblMediaServers must exist, and a row must have FromFormID ≤ FormID ≤
        ''' ToFormID, a matching FormTypeID, and both server and database names non-empty.
        ''' </summary>
        Private Function GetMediumConnectionString(ByVal FormID As Integer, ByVal FormTypeID As Integer) As String
            Dim rs As ADORecordSet

            GetMediumConnectionString = ""

            rs = DataHub.rssqlDynamic
            ' Checks sysobjects first, so databases without tblMediaServers return an empty string
            ' instead of failing on the lookup.
            rs.Open("Select * From sysobjects Where (name='tblMediaServers')")
            If rs.RecordCount <> 0 Then
                DataHub.rssqlCommon1.Open("Select isnull(MediaDataBaseName,'') as MediaDataBaseName, isnull(MediaServerName,'') as MediaServerName From tblMediaServers Where FromFormID <= " & FormID & " and " & FormID & " <= ToFormID and FormTypeID=" & FormTypeID)
                If DataHub.rssqlCommon1.RecordCount <> 0 Then
                    If DataHub.rssqlCommon1.Fields("MediaServerName").ToString <> "" AndAlso DataHub.rssqlCommon1.Fields("MediaDataBaseName").ToString <> "" Then
                        GetMediumConnectionString = "Provider=SQLOLEDB.1;Password=<password>;Persist Security Info=True;User ID=com;Initial Catalog=" & DataHub.rssqlCommon1.Fields("MediaDataBaseName").ToString & ";Data Source=" & DataHub.rssqlCommon1.Fields("MediaServerName").ToString
                    End If
                End If
                DataHub.rssqlCommon1.Close()
            End If

            rs.Close()
        End Function


#End Region

#Region "menus and special buttons"

        ''' <summary>
        ''' Opens the media component for the current record. The media connection falls back to the
        ''' form's own connection when no media server matches, and the delete, edit and new
        ''' permissions are copied from this user's rights on the form.
        ''' </summary>
        Private Sub btiMedia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                Dim PK As String
                getPrimaryKeyControl(PK)
                Dim tmpMediumConnectionString As String
                Dim Medium As BriveViaLx.BelrovioMediumClass

                Medium = New BriveViaLx.BelrovioMediumClass
                Medium.OLEConnectionString = OLEConnectionString

                ' The record's ID is passed as FormID and this form's FormID as FormTypeID,
                ' matching the parameters of GetMediumConnectionString.
                tmpMediumConnectionString = GetMediumConnectionString(DBVal(PK), FormID)
                If tmpMediumConnectionString = "" Then
                    Medium.MediumOLEConnectionString = OLEConnectionString
                Else
                    Medium.MediumOLEConnectionString = tmpMediumConnectionString
                End If
                Medium.FormTypeID = FormID
                Medium.FormID = DBVal(PK)
                Medium.UserID = UserSession.ID
                Medium.DeletePermission = CheckUserPermission(FormID, FormActionsEnum.faDelete)
                Medium.EditPermission = CheckUserPermission(FormID, FormActionsEnum.faEdit)
                Medium.NewPermission = CheckUserPermission(FormID, FormActionsEnum.faNew)
                Medium.Run()
            Catch ex As Exception
                FarsiMessageBox("خطا", ex.Message)
            End Try

        End Sub

        Private Sub btiFormRelation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                InitiateWorkFlow()
            Catch ex As Exception
                FarsiMessageBox("خطا", ex.Message)
            End Try

        End Sub

        Private Sub btiFormLinkGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                InitiateWorkFlow()
            Catch ex As Exception
                FarsiMessageBox("خطا", ex.Message)
            End Try
        End Sub

        Private Sub btiSecurity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End Sub

        Private Sub btiArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End Sub

        Private Sub btiWorkflow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                InitiateWorkFlow()
            Catch ex As Exception
                FarsiMessageBox("خطا", ex.Message)
            End Try
        End Sub

        Private Sub btiResponse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                InitiateWorkFlow()
            Catch ex As Exception
                FarsiMessageBox("خطا", ex.Message)
            End Try
        End Sub

        Private Sub btiWorkflowHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                InitiateWorkFlow()
            Catch ex As Exception
                FarsiMessageBox("خطا", ex.Message)
            End Try
        End Sub

        Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Me.Close()
        End Sub

        Private Sub frmRun_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        End Sub

        ''' <summary>
        ''' Opens a browse dialog set up like the first selector whose Tag has IsBrowser=1. If no
        ''' such selector exists, nothing happens.
        ''' </summary>
        Private Sub ShowBrowserForm()
            Try
                Dim slt_index As Integer
                Dim i As Integer
                Dim rtID As Integer
                slt_index = -1

                For i = 0 To slt.Count - 1
                    If DBVal([Property](CType(slt.Item(i), AxBriveVia.AxBelrovioSelector).Tag, "IsBrowser")) = 1 Then
                        slt_index = i
                        Exit For
                    End If
                Next

                ' slt_index stays -1 only when the loop found no browser selector.
                If slt_index = -1 Then Exit Sub

                Using frm As New frmBrowser
                    With CType(slt.Item(slt_index), AxBriveVia.AxBelrovioSelector)
                        frm.comPicker.OLEConnectionString = .OLEConnectionString
                        frm.comPicker.ViewMajor = .ViewMajor
                        frm.comPicker.ViewMinor = .ViewMinor
                        frm.comPicker.Caption = .Caption
                        frm.comPicker.userID = .userID
                        frm.comPicker.EmployeeID = .EmployeeID
                        frm.comPicker.OnlySelLeafInTree = .OnlySelLeafInTree
                    End With
                    frm.Text = CType(slt.Item(slt_index), AxBriveVia.AxBelrovioSelector).Caption
                    frm.FormTypeID = FormID
                    frm.ShowDialog()
                    ' The dialog returns the chosen record ID. Zero or a negative value means
                    ' nothing was chosen, so the form stays in its current mode.
                    rtID = frm.ID

                    If rtID <= 0 Then Exit Sub
                    GotoEditMode("ID=" & rtID)
                End Using
            Catch ex As Exception
                FarsiMessageBox("خطا", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' The currency control raises its own key event. A shift mask with bit value 2 set, which
        ''' is the Ctrl flag in ActiveX key events, together with S is turned into Ctrl+S and passed
        ''' to frmRun_KeyDown, so saving works while this control has focus.
        ''' </summary>
        Private Sub gmy_KeyDownEvent(ByVal sender As Object, ByVal e As AxBriveVia.__BelrovioCurrency_KeyDownEvent)
            Dim argsKey As System.Windows.Forms.KeyEventArgs

            If (e.shift And 2) > 0 AndAlso e.keyCode = Keys.S Then
                argsKey = New System.Windows.Forms.KeyEventArgs(Keys.S Or Keys.Control)
                frmRun_KeyDown(sender, argsKey)
            End If
        End Sub

        ''' <summary>
        ''' Keyboard shortcuts. F2 opens the browser. Ctrl+S runs Save if it is available, otherwise
        ''' Temp Save. Ctrl+Insert runs Final Save. Each save shortcut also requires the button to
        ''' be enabled and its command index to exist.
        ''' </summary>
        Private Sub frmRun_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

            If e.KeyCode = Keys.F2 Then
                ShowBrowserForm()
            End If

            If e.KeyCode = Keys.S AndAlso e.Control Then
                If btiSave.Enabled AndAlso CMD_SAVE_Index <> -1 Then
                    btiSave_Click(sender, EventArgs.Empty)
                ElseIf btiTmpSave.Enabled AndAlso CMD_TEMP_SAVE_Index <> -1 Then
                    btiTmpSave_Click(sender, EventArgs.Empty)
                End If
            End If

            If e.KeyCode = Keys.Insert AndAlso e.Control Then
                If btiFinalSave.Enabled AndAlso CMD_FINAL_SAVE_Index <> -1 Then
                    btiFinalSave_Click(sender, EventArgs.Empty)
                End If
            End If

            ' For FormID 104 only, PageUp and PageDown load the record returned by getPrevEmployee
            ' or getNextEmployee for the current ID. The earlier shortcuts have already run by the
            ' time this point is reached.
            If FormID = 104 Then
                Dim ctrl As System.Windows.Forms.Control
                Dim prpid As String
                Dim sKey As String
                Dim NewKey As Integer

                ctrl = ControlWhoseColumnName("ID")
                ' Any key other than PageUp or PageDown, or a form without an ID control, leaves
                ' the handler here.
                If ctrl Is Nothing OrElse (e.KeyCode <> Keys.Prior AndAlso e.KeyCode <> Keys.Next) Then Exit Sub

                ' sKey is passed for all three extra outputs. Only prpid is used afterwards.
                getValueOfControl(ctrl, prpid, sKey, sKey, sKey)
                NewKey = DBVal(prpid)


                If e.KeyCode = Keys.Prior Then
                    ' Moving between records is only allowed in View or Edit mode, so a record
                    ' being added is never replaced.
                    If formMode <> Util.FormStatus.View AndAlso formMode <> Util.FormStatus.Edit Then Exit Sub
                    GotoEditMode("ID=" & getPrevEmployee(NewKey).ToString)
                End If

                If e.KeyCode = Keys.Next Then
                    If formMode <> Util.FormStatus.View AndAlso formMode <> Util.FormStatus.Edit Then Exit Sub
                    GotoEditMode("ID=" & getNextEmployee(NewKey).ToString)
                End If

            End If

        End Sub

#End Region

        Private Sub btiEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If CMD_EVENT_Index = -1 Then Exit Sub
            bti_Click(CMD_EVENT_Index)
        End Sub

        ''' <summary>
        ''' Shared handler for generated buttons. The button's Name is mapped to its index, and a
        ''' name with no index is ignored.
        ''' </summary>
        Private Sub bti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Dim ctrlName As String

            ctrlName = CType(sender, DevComponents.DotNetBar.ButtonItem).Name
            Dim i As Integer
            i = getIndexFromName(ctrlName)

            If i = -1 Then Exit Sub

            bti_Click(i)
        End Sub

        Private Sub expBarBtiMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            btiMedia_Click(sender, e)
        End Sub

        Private Sub expBarBtiWorkflow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            btiWorkflow_Click(sender, e)
        End Sub

        Private Sub expBarBtiResponse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            btiResponse_Click(sender, e)
        End Sub

        Private Sub expBarBtiWorkflowHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            btiWorkflowHistory_Click(sender, e)
        End Sub

        ''' <summary>
        ''' Fills the Account fields from an ID. A positive ID is the ID of a row in TableName, and
        ''' the location and time IDs are read from that row (-1 when the row is missing). A zero or
        ''' negative ID stores the location and time in the number itself.
        ''' </summary>
        Private Sub getAccountIDLocationTime(ByVal inID As Integer)
            If inID > 0 Then
                Account.ID = inID
                Using rs As ADORecordSet = DataHub.rssqlCommon1
                    With rs
                        .Open("Select AccountLocationID, AccountTimeID from " & TableName & " Where ID=" & inID.ToString)
                        If .RecordCount > 0 Then
                            Account.LocationID = DBVal(.Fields("AccountLocationID").ToString)
                            Account.TimeID = DBVal(.Fields("AccountTimeID").ToString)
                        Else
                            Account.LocationID = -1
                            Account.TimeID = -1
                        End If
                    End With
                End Using
            Else
                Account.ID = -1
                ' Example: inID = -30025 gives LocationID 3 and TimeID 25. inID = -40000 gives
                ' LocationID 4 and TimeID -1, because a remainder of zero is stored as -1. inID =
                ' 0 gives LocationID 0 and TimeID -1.
                Account.LocationID = -inID \ 10000
                Account.TimeID = If(-inID Mod 10000 = 0, -1, -inID Mod 10000)
            End If
        End Sub

        ''' <summary>
        ''' Returns True when the view name ends in "_global", ignoring case. The three named
        ''' accounting views are also matched by that suffix.
        ''' </summary>
        Private Function isAccountingView(ByVal inVW As String) As Boolean
            If LCase(inVW) = LCase("vwAccountGeneralDetailMajor_Global") OrElse _
            LCase(inVW) = LCase("vwAccountProgramCenterMajor_Global") OrElse _
            LCase(inVW) = LCase("vwAccountProjectDesignMajor_Global") Then Return True

            Return LCase(Strings.Right(inVW, 7)) = "_global"
        End Function

        ''' <summary>
        ''' Picker panels marked IsBrowser=1 drive the form. Clearing the picker switches to New
        ''' mode, and choosing a value loads that record in Edit mode. Focus goes back to the picker
        ''' afterwards.
        ''' </summary>
        Private Sub gms_Change(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Dim gms As AxBriveVia.AxBelrovioPickerPanel
                Dim x As Integer
                Dim fltr As String

                gms = CType(sender, AxBriveVia.AxBelrovioPickerPanel)
                x = getIndexFromName(gms.Name)
                If DBVal([Property](gms.Tag, "IsBrowser")) <> 1 Then Exit Sub


                If gms.IsNull Then
                    GotoNewMode()
                    gms.Focus()
                Else
                    ' For accounting views, the Account fields are set from the picker ID before
                    ' the record is loaded, because that ID may be the negative form decoded in
                    ' getAccountIDLocationTime.
                    If isAccountingView(gms.ViewMajor) Then
                        getAccountIDLocationTime(gms.ID)
                    End If

                    fltr = "ID=" & gms.ID.ToString
                    GotoEditMode(fltr)
                    gms.Focus()
                End If
            Catch ex As Exception
                FarsiMessageBox("اشکال", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' A cell change in a browser report loads the row it identifies, using the report's
        ''' UniqueWC as the where clause. This only happens in run mode while AllowCellChange is
        ''' set.
        ''' </summary>
        Private Sub BelrovioReport_ViewCelChange(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Dim gmy As AxBelrovioReport.AxBelrovioReport1
                Dim fltr As String

                gmy = CType(sender, AxBelrovioReport.AxBelrovioReport1)

                If Not (mode = OperationModeEnum.op_Run AndAlso AllowCellChange) Then Exit Sub


                If DBVal([Property](gmy.Tag, "IsBrowser")) <> 1 Then Exit Sub


                fltr = gmy.UniqueWC

                GotoEditMode(fltr)
                gmy.Focus()
            Catch ex As Exception
                FarsiMessageBox("خطا", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Same behavior as BelrovioReport_ViewCelChange, but for the .NET report control, whose
        ''' event passes only the sender.
        ''' </summary>
        Private Sub BelrovioReportX_myViewCelChange(ByVal sender As System.Object)
            Try
                Dim gmy As Global.BelrovioReportX.BelrovioReport1
                Dim fltr As String

                gmy = CType(sender, Global.BelrovioReportX.BelrovioReport1)
                If Not (mode = OperationModeEnum.op_Run AndAlso AllowCellChange) Then Exit Sub
                If DBVal([Property](gmy.Tag, "IsBrowser")) <> 1 Then Exit Sub
                fltr = gmy.UniqueWC
                GotoEditMode(fltr)
                gmy.Focus()
            Catch ex As Exception
                FarsiMessageBox("خطا", ex.Message)
            End Try
        End Sub


        ''' <summary>
        ''' Double-clicking a report that is not a browser is allowed in every mode except Add. In
        ''' Add mode the record is first saved with a save-type button, so the click can work on a
        ''' stored record; if it cannot be saved, the click is cancelled.
        ''' </summary>
        Private Sub BelrovioReport_DblClick(ByVal sender As Object, ByVal e As AxBelrovioReport.__BelrovioReport1_DblClickEvent)
            Dim BtnIndex As Integer = -1
            Dim Saved As Boolean = False
            Dim bid As DevComponents.DotNetBar.ButtonItem
            Dim ar As AxBelrovioReport.AxBelrovioReport1

            ar = CType(sender, AxBelrovioReport.AxBelrovioReport1)

            If [Property](ar.Tag, "IsBrowser") = "1" Then Exit Sub


            If formMode = Util.FormStatus.Add Then
                Saved = False
                ' Picks the first button whose OperationTypeID is 5, 6, 17 or 18. BtnIndex keeps
                ' that button's index after Exit For.
                For BtnIndex = 0 To bti.Count - 1
                    bid = CType(bti.Item(BtnIndex), DevComponents.DotNetBar.ButtonItem)
                    If DBVal([Property](bid.Tag, "OperationTypeID")) = 5 OrElse DBVal([Property](bid.Tag, "OperationTypeID")) = 6 OrElse DBVal([Property](bid.Tag, "OperationTypeID")) = 17 OrElse DBVal([Property](bid.Tag, "OperationTypeID")) = 18 Then
                        Saved = True
                        Exit For
                    End If
                Next
                If Saved Then
                    ' After a successful save the record is loaded again in Edit mode with
                    ' CurWhereClause, and SavedByUser is reset.
                    If Save(CType(bti.Item(BtnIndex), DevComponents.DotNetBar.ButtonItem)) Then
                        GotoEditMode(CurWhereClause)
                        SavedByUser = False
                        e.cancel = False
                    Else
                        e.cancel = True
                    End If
                Else
                    e.cancel = True
                End If
            Else
                e.cancel = False
            End If

            ' Runs whether or not the double-click was cancelled.
            CopyToControls()
        End Sub

    End Class

End Namespace
