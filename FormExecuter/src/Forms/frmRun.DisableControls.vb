' Sets the enabled, read-only, visible and caption state of the buttons and input controls on
' frmRun. The inputs are the form mode, the temp-save state and the current user's permissions.
' DisableControls first derives Code from the value of the Code column, sets the window title, and
' then walks each control collection, reading per-control rules from the Tag string through
' [Property] and DBVal. Most collections share one lock test built from isTempSave, Code, formMode
' and FormEditable for the user's position. Later passes override earlier ones: column permissions
' from tblUserPermDetail, then EnableDisableSaveButtons and the save-button loop, and last a
' blanket lock when IsFinalizedMasterForm is set.
#Region "Imports"

Imports AxBriveVia
Imports DevComponents.DotNetBar
Imports FormExecuter.Classes
Imports FormExecuter.Classes.Util
Imports System.Data.SqlClient
#End Region

Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form

#Region "Private Procedures"

    ''' <summary>
    ''' Most collections have Enabled or ReadOnly reassigned outright rather than only narrowed, so
    ''' calling this again after formMode, isTempSave or Code change recomputes their state instead
    ''' of stacking on the previous call.
    ''' </summary>
    Private Sub DisableControls()
        Dim iIndex, cmdIndex As Integer
        Dim objControl As Control
        Dim btn As ButtonItem
        Dim cmdButton As DevComponents.DotNetBar.ButtonX
        Dim txtBox As TextBox
        Dim txlBox As TextBox
        Dim selector As AxBelrovioSelector
        Dim picker As AxBelrovioPickerPanel
        Dim report As AxBelrovioReport.AxBelrovioReport1
        Dim reportX As Global.BelrovioReportX.BelrovioReport1
        Dim dateCtl As AxBelrovioDate
        Dim combo As ComboBox
        Dim timeCtl As AxBelrovioTime
        Dim durationCtl As AxBelrovioDuration
        Dim currencyCtl As AxBelrovioCurrency
        Dim checkBox As DevComponents.DotNetBar.Controls.CheckBoxX
        Dim checkSelect As DevComponents.DotNetBar.Controls.CheckBoxX
        Dim workTextBox As DevComponents.DotNetBar.Controls.TextBoxX
        Dim columnName As String
        Dim rss As ADORecordSet

        If cmdLog.Visible Then
            ' The process button sits 4 pixels to the right of the visible log button; for
            ' example, Left 10 and Width 80 give cmdProcess.Left 94.
            cmdProcess.Left = cmdLog.Left + cmdLog.Width + 4
        Else
            If CMD_EXIT_Index <> -1 Then

            End If
        End If

        If isTempSave Then
            ' Code works here as a flag: it is reset to "" and becomes the literal "Code" only
            ' when the Code column holds a real value. The values "", "''" and "-1" all count as
            ' empty, so "-1" leaves Code as "". Without a control bound to Code it stays "". When
            ' isTempSave is False this block is skipped and Code keeps its earlier value.
            Code = ""
            objControl = ControlWhoseColumnName("Code")
            If objControl IsNot Nothing Then
                If (ControlValue(DBVal([Property](objControl.Tag, "ControlID"))) <> "" AndAlso ControlValue(DBVal([Property](objControl.Tag, "ControlID"))) <> "''") AndAlso ControlValue(DBVal([Property](objControl.Tag, "ControlID"))) <> "-1" Then
                    Code = "Code"
                End If
            End If
        End If
        ' The title is FormDesc plus a suffix chosen by mode. Add gets one suffix, Edit one of
        ' three, and View or None get no suffix.
        Select Case formMode
            Case FormStatus.Add
                Me.Text = FormDesc & " (جدید)"
            Case FormStatus.Edit
                ' In Edit mode the final-save suffix is used only when the record is temp-saved
                ' and has a Code. Otherwise FormEditable for the user's position chooses between
                ' the editable and the non-editable suffix.
                If Not (isTempSave) OrElse (Code = "") Then
                    If FormEditable(UserSession.PositionID) Then
                        Me.Text = FormDesc & " (ویرایش)"
                    Else
                        Me.Text = FormDesc & " (غیر قابل اصلاح)"
                    End If
                Else
                    Me.Text = FormDesc & " (ثبت قطعی)"
                End If
            Case Else
                Me.Text = FormDesc
        End Select

        ' These explorer-bar and toolbar items are enabled in Edit and View and disabled in Add
        ' and None.
        expBarBtiMedium.Enabled = ((formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View))
        expBarBtiWorkflow.Enabled = ((formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View))
        expBarBtiEndWorkflow.Enabled = ((formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View))
        expBarBtiResponse.Enabled = ((formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View))
        expBarBtiWorkflowHistory.Enabled = ((formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View))

        btiFormLinkGenerate.Enabled = (formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View)
        btiFormRelation.Enabled = (formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View)
        btiMedia.Enabled = (formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View)
        btiResponse.Enabled = (formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View)
        btiSecurity.Enabled = (formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View)
        btiWorkflow.Enabled = (formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View)
        btiWorkflowHistory.Enabled = (formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View)
        ' Right-to-left layout is reapplied on every call.
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes

        ' Each ButtonItem's rule is chosen by the OperationTypeID stored in its Tag. IDs that no
        ' Case lists keep whatever Enabled value they already had.
        For iIndex = 0 To bti.Count - 1
            btn = bti.Item(iIndex)
            Select Case DBVal([Property](btn.Tag, "OperationTypeID"))
                Case 1
                    ' Type 1 is enabled in every mode except Add.
                    btn.Enabled = ((formMode = FormStatus.Edit) OrElse (formMode = FormStatus.View)) OrElse (formMode = FormStatus.None)
                Case 2
                    btn.Enabled = False
                    If isTempSave AndAlso (Code <> "") Then
                        If btn.Enabled Then
                            btn.Enabled = False
                        End If
                    End If
                Case 3
                    ' Types 3, 8 and 10 are enabled only in Edit. Type 3 is then turned off again
                    ' for a temp-saved record that has a Code.
                    btn.Enabled = Interaction.IIf((formMode = FormStatus.Edit), True, False)
                    If isTempSave AndAlso (Code <> "") Then
                        If btn.Enabled Then
                            btn.Enabled = False
                        End If
                    End If
                Case 4
                    btn.Enabled = True
                Case 5
                    btn.Enabled = True
                Case 6
                    btn.Enabled = True
                    ' Setting isTempSave here persists past this button. Every later iteration and
                    ' every control loop below reads the new value, so with a non-empty Code they
                    ' take the locked branch. Example: a type-6 button at index 0 with Code "Code"
                    ' makes a type-3 button at index 1 disabled, even if isTempSave started False.
                    isTempSave = True
                    If isTempSave AndAlso (Code <> "") Then
                        If btn.Enabled Then
                            btn.Enabled = False
                        End If
                    End If
                Case 7
                    btn.Enabled = True
                    isTempSave = True
                    If isTempSave AndAlso (Code <> "") Then
                        If btn.Enabled Then
                            btn.Enabled = False
                        End If
                    End If
                Case 8
                    btn.Enabled = Interaction.IIf((formMode = FormStatus.Edit), True, False)
                Case 9
                    btn.Enabled = True
                Case 10
                    btn.Enabled = Interaction.IIf((formMode = FormStatus.Edit), True, False)
                Case 11
                    btn.Enabled = True
                Case 12
                    btn.Enabled = True
                    ' Type 12 stays enabled unless one of three states holds and
                    ' IsCmdAllocateNumber for this index is False. The states are: temp-saved with
                    ' a Code, Add mode, or Edit mode with CheckAssignCodeValue True. In View or
                    ' None it is always left enabled.
                    If isTempSave AndAlso (Code <> "") Then
                        If Not IsCmdAllocateNumber(iIndex) Then
                            btn.Enabled = False
                        End If
                    ElseIf (formMode = FormStatus.Add) Then
                        If Not IsCmdAllocateNumber(iIndex) Then
                            btn.Enabled = False
                        End If
                    ElseIf (formMode = FormStatus.Edit) AndAlso CheckAssignCodeValue() Then
                        If Not IsCmdAllocateNumber(iIndex) Then
                            btn.Enabled = False
                        End If
                    End If
                Case 13
                    ' Types 13, 15, 20 and 21 follow the Edit mode alone. Type 16 also needs a
                    ' non-empty Code, so an Edit form with Code "" disables it.
                    btn.Enabled = (formMode = FormStatus.Edit)
                Case 16

                    btn.Enabled = formMode = FormStatus.Edit
                    If btn.Enabled Then
                        If (Code <> "") Then
                            btn.Enabled = True
                        Else
                            btn.Enabled = False
                        End If
                    End If

                Case 14
                    btn.Enabled = True
                    ' Type 14 shows CANCEL_CAPTION in Edit and a fixed caption in every other
                    ' mode. It is disabled whenever Code is non-empty, whether or not isTempSave
                    ' is set.
                    If formMode = FormStatus.Edit Then
                        btn.Text = CANCEL_CAPTION
                    Else
                        btn.Text = "پاك سازی"
                    End If
                    If btn.Enabled Then
                        If (Code <> "") Then
                            btn.Enabled = False
                        End If
                    End If
                Case 15
                    btn.Enabled = formMode = FormStatus.Edit
                Case 17
                    btn.Enabled = True
                Case 18
                    btn.Enabled = True
                    isTempSave = True
                    If isTempSave AndAlso (Code <> "") Then
                        If btn.Enabled Then
                            btn.Enabled = False
                        End If
                    End If
                Case 19
                    btn.Enabled = True
                    isTempSave = True
                    If isTempSave AndAlso (Code <> "") Then
                        If btn.Enabled Then
                            btn.Enabled = False
                        End If
                    End If
                Case 20
                    btn.Enabled = (formMode = FormStatus.Edit)
                Case 21
                    btn.Enabled = (formMode = FormStatus.Edit)
            End Select
        Next iIndex
        ' Only OperationTypeIDs 11 and 12 are handled for these ButtonX buttons; the rest are
        ' unchanged until the finalized pass. TabStop follows Enabled so that keyboard tabbing
        ' skips disabled buttons. Type 12 applies the same IsCmdAllocateNumber rule as the toolbar
        ' loop, using this collection's index.
        For cmdIndex = 0 To cmd.Count - 1
            cmdButton = cmd.Item(cmdIndex)
            Select Case DBVal([Property](cmdButton.Tag, "OperationTypeID"))
                Case 11
                    cmdButton.Enabled = True
                    cmdButton.TabStop = cmdButton.Enabled
                Case 12
                    cmdButton.Enabled = True
                    cmdButton.TabStop = cmdButton.Enabled
                    If (isTempSave) AndAlso (Code <> "") Then
                        If Not (IsCmdAllocateNumber(cmdIndex)) Then
                            cmdButton.Enabled = False
                            cmdButton.TabStop = False
                        End If
                    ElseIf (formMode = FormStatus.Add) Then
                        If Not IsCmdAllocateNumber(cmdIndex) Then
                            cmdButton.Enabled = False
                            cmdButton.TabStop = False
                        End If
                    ElseIf (formMode = FormStatus.Edit) AndAlso CheckAssignCodeValue() Then
                        If Not (IsCmdAllocateNumber(cmdIndex)) Then
                            cmdButton.Enabled = False
                            cmdButton.TabStop = False
                        End If
                    End If
            End Select
        Next cmdIndex

        For iIndex = 0 To txt.Count - 1
            txtBox = txt.Item(iIndex)
            ' Text boxes are made read-only in View and None rather than disabled. Enabled depends
            ' only on the Tag's Enabled entry, so a text box with a disabled tag stays greyed out
            ' in every mode.
            txtBox.ReadOnly = (formMode = FormStatus.View) OrElse (formMode = FormStatus.None)

            txtBox.Enabled = ([Property](txtBox.Tag, "Enabled") <> DISABLED_CAPTION)
            ' This is the shared lock test used by most loops below. The empty Then branch keeps
            ' what was set above. The Else branch runs when the record is temp-saved with a Code,
            ' or when it is in Edit mode and FormEditable is False. Example: Edit mode, isTempSave
            ' False and FormEditable False lock the control; Add mode with isTempSave False never
            ' locks.
            If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
            Else
                txtBox.ReadOnly = True
            End If

            ' An integer Code column becomes read-only as soon as isTempSave is set, even while
            ' Code is still "".
            If ([Property](txtBox.Tag, "ColumnName") = "Code") AndAlso (isTempSave) AndAlso ([Property](txtBox.Tag, "Type") = "int") Then
                txtBox.ReadOnly = True
            Else
            End If
            ' The assignCode column is matched without regard to case and is read-only in every
            ' mode.
            If (LCase([Property](txtBox.Tag, "ColumnName")) = LCase("assignCode")) Then
                txtBox.ReadOnly = True
            Else
            End If
        Next iIndex

        For iIndex = 0 To txl.Count - 1
            txlBox = txl.Item(iIndex)
            ' These boxes take the same read-only, tag and lock rules as the text boxes above.
            ' Every step can only set ReadOnly to True, so the different order of checks gives the
            ' same result.
            txlBox.ReadOnly = (formMode = FormStatus.View) OrElse (formMode = FormStatus.None)
            txlBox.Enabled = ([Property](txlBox.Tag, "Enabled") <> DISABLED_CAPTION)
            If ([Property](txlBox.Tag, "ColumnName") = "Code") AndAlso (isTempSave) AndAlso ([Property](txlBox.Tag, "Type") = "int") Then
                txlBox.ReadOnly = True
            Else
            End If
            If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
            Else
                txlBox.ReadOnly = True
            End If

        Next iIndex

        For iIndex = 0 To slt.Count - 1
            selector = slt.Item(iIndex)

            ' A browser selector is the reverse of an editing selector: it is enabled only in View
            ' and None. When enabled, it is brought to the front of the z-order above overlapping
            ' controls. The lock test is not applied to browsers.
            If DBVal([Property](selector.Tag, "IsBrowser")) = 1 Then
                selector.Enabled = (formMode = FormStatus.View) OrElse (formMode = FormStatus.None)
                If selector.Enabled = True Then
                    selector.BringToFront()
                End If
            Else
                ' A non-browser selector must pass three checks in turn: its Tag must not be
                ' disabled, the mode must be Edit or Add, and the shared lock test must pass.
                selector.Enabled = ([Property](selector.Tag, "Enabled") <> DISABLED_CAPTION) OrElse ([Property](selector.Tag, "Enabled") = "")
                If selector.Enabled Then
                    selector.Enabled = (formMode = FormStatus.Edit) OrElse (formMode = FormStatus.Add)
                End If
                If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
                Else
                    selector.Enabled = False
                End If
            End If

        Next iIndex
        For iIndex = 0 To ntp.Count - 1
            ' These items follow the same three steps as non-browser selectors: tag, then Edit or
            ' Add mode, then the lock test.
            ntp.Item(iIndex).Enabled = ([Property](ntp.Item(iIndex).Tag, "Enabled") <> DISABLED_CAPTION)
            If ntp.Item(iIndex).Enabled Then
                ntp.Item(iIndex).Enabled = (formMode = FormStatus.Edit) OrElse (formMode = FormStatus.Add)
            End If
            If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
            Else
                ntp.Item(iIndex).Enabled = False
            End If
        Next iIndex

        For iIndex = 0 To ppk.Count - 1
            picker = ppk.Item(iIndex)
            ' Browser pickers are always enabled, whatever the mode or lock state. Other pickers
            ' need an enabled tag and a mode other than View or None, and must pass the lock test.
            If DBVal([Property](picker.Tag, "IsBrowser")) = 1 Then
                picker.Enabled = True
            Else
                picker.Enabled = ([Property](picker.Tag, "Enabled") <> DISABLED_CAPTION)
                If picker.Enabled Then
                    picker.Enabled = (formMode <> FormStatus.View) AndAlso (formMode <> FormStatus.None)
                End If
                If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
                Else
                    picker.Enabled = False
                End If
            End If

        Next iIndex

        For iIndex = 0 To BelrovioReport.Count - 1
            report = BelrovioReport.Item(iIndex)
            ' Browser reports are enabled. Tag.ToString is called directly, so every report must
            ' carry a non-Nothing Tag.
            If DBVal([Property](report.Tag.ToString, "IsBrowser")) = 1 Then
                report.Enabled = True
            Else
                If report.Enabled Then
                End If
            End If
        Next iIndex
        For iIndex = 0 To BelrovioReportX.Count - 1
            reportX = BelrovioReportX.Item(iIndex)
            If DBVal([Property](reportX.Tag.ToString, "IsBrowser")) = 1 Then
                reportX.Enabled = True
            Else
                If reportX.Enabled Then
                End If
            End If
        Next iIndex

        For iIndex = 0 To dat.Count - 1
            dateCtl = dat.Item(iIndex)
            ' Date controls set both Locked and Enabled. In View and None they are locked and
            ' disabled, and in the other modes they are unlocked and then gated by the tag. The
            ' lock test only clears Enabled and leaves Locked False.
            dateCtl.Locked = (formMode = FormStatus.View) OrElse (formMode = FormStatus.None)
            dateCtl.Enabled = (formMode <> FormStatus.View) AndAlso (formMode <> FormStatus.None)
            If dateCtl.Enabled Then
                dateCtl.Enabled = ([Property](dateCtl.Tag, "Enabled") <> DISABLED_CAPTION)
            End If

            If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
            Else
                dateCtl.Enabled = False
            End If
        Next iIndex

        For iIndex = 0 To cmb.Count - 1
            combo = cmb.Item(iIndex)
            ' Combos are never disabled by mode here, only by their tag and the locked state. In
            ' the locked state the style switches from DropDownList to DropDown and the combo is
            ' disabled.
            combo.DropDownStyle = ComboBoxStyle.DropDownList
            combo.Enabled = ([Property](combo.Tag, "Enabled") <> DISABLED_CAPTION)
            If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
            Else
                combo.DropDownStyle = ComboBoxStyle.DropDown
                combo.Enabled = False
            End If
        Next iIndex

        For iIndex = 0 To tim.Count - 1
            timeCtl = tim.Item(iIndex)
            ' Time, duration, currency, check and check-select controls all use one pattern. An
            ' enabled tag is required, the mode must not be View or None, and the lock test can
            ' then disable the control.
            timeCtl.Enabled = ([Property](timeCtl.Tag, "Enabled") <> DISABLED_CAPTION)
            If timeCtl.Enabled Then
                timeCtl.Enabled = (formMode <> FormStatus.View) AndAlso (formMode <> FormStatus.None)
            End If
            If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
            Else
                timeCtl.Enabled = False
            End If
        Next iIndex

        For iIndex = 0 To dur.Count - 1
            durationCtl = dur.Item(iIndex)
            durationCtl.Enabled = ([Property](durationCtl.Tag, "Enabled") <> DISABLED_CAPTION)
            If durationCtl.Enabled Then
                durationCtl.Enabled = (formMode <> FormStatus.View) AndAlso (formMode <> FormStatus.None)
            End If
            If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
            Else
                durationCtl.Enabled = False
            End If
        Next iIndex

        For iIndex = 0 To cur.Count - 1
            currencyCtl = cur.Item(iIndex)
            currencyCtl.Enabled = ([Property](currencyCtl.Tag, "Enabled") <> DISABLED_CAPTION)
            If currencyCtl.Enabled Then
                currencyCtl.Enabled = (formMode <> FormStatus.View) AndAlso (formMode <> FormStatus.None)
            End If
            If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
            Else
                currencyCtl.Enabled = False
            End If
        Next iIndex

        For iIndex = 0 To chk.Count - 1
            checkBox = chk.Item(iIndex)
            checkBox.Enabled = ([Property](checkBox.Tag, "Enabled") <> DISABLED_CAPTION)
            If checkBox.Enabled Then
                checkBox.Enabled = (formMode <> FormStatus.View) AndAlso (formMode <> FormStatus.None)
            End If
            If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
            Else
                checkBox.Enabled = False
            End If
        Next iIndex

        For iIndex = 0 To chkslt.Count - 1
            checkSelect = chkslt.Item(iIndex)
            checkSelect.Enabled = ([Property](checkSelect.Tag, "Enabled") <> DISABLED_CAPTION)
            If checkSelect.Enabled Then
                checkSelect.Enabled = (formMode <> FormStatus.View) AndAlso (formMode <> FormStatus.None)
            End If
            If ((Not (isTempSave)) OrElse (Code = "")) AndAlso ((formMode <> FormStatus.Edit) OrElse (FormEditable(UserSession.PositionID))) Then
            Else
                checkSelect.Enabled = False
            End If
        Next iIndex

        For iIndex = 0 To BelrovioCWork.Count - 1
            workTextBox = BelrovioCWork.Item(iIndex)
            ' These TextBoxX controls are shown only in Edit mode. Neither the lock test nor the
            ' finalized pass touches them.
            workTextBox.Visible = (formMode = FormStatus.Edit)
        Next iIndex

        ' The recordset comes from DataHub, and the Finally block disposes it in every mode,
        ' including when the permission block is skipped.
        rss = DataHub.rssqlBelrovioFormSecurePositions

        Try


            ' The double negative means the permission check runs only in Edit mode.
            If Not (formMode <> FormStatus.Edit) Then
                ' An open recordset is closed first so that Open starts from a closed state.
                If rss.State = ADORecordSetStates.adStateOpen Then
                    rss.Close()
                End If
                ' Any error raised by the queries is caught and ignored, so the controls keep the
                ' states set by the earlier steps.
                Try
                    ' The first query checks whether the user has any permission rows for this
                    ' table before any per-column query runs. Single quotes in TableName are
                    ' doubled so the name stays inside the SQL literal. Because LIKE is used,
                    ' wildcard characters in TableName act as patterns.
                    rss.Open("Select UserID from tblUserPermDetail Where UserID = " & UserSession.ID & " and TableName like '" & Replace(TableName, "'", "''") & "'")
                    If rss.RecordCount > 0 Then
                        rss.Close()
                        Dim element As Control
                        ' Controls holds only the form's direct children, so controls inside
                        ' containers are not checked. Each child with a non-blank ColumnName costs
                        ' one more query.
                        For Each element In Controls
                            columnName = [Property](element.Tag, "ColumnName")
                            If Trim(columnName) <> "" Then
                                rss.Open("Select UserID from tblUserPermDetail Where UserID = " & UserSession.ID & " and TableName like '" & Replace(TableName, "'", "''") & "' and NonEditableColumnName = '" & Replace(columnName, "'", "''") & "'")
                                If rss.RecordCount > 0 Then
                                    ' A matching NonEditableColumnName row disables the control
                                    ' whatever the mode and lock rules above decided, because this
                                    ' step runs after them.
                                    element.Enabled = False
                                End If
                                rss.Close()
                            End If
                        Next element
                    End If
                    rss.Close()
                Catch
                End Try
            End If
        Finally
            If rss IsNot Nothing Then
                rss.Dispose()

            End If
        End Try
        ' EnableDisableSaveButtons runs first, and the loop after it disables CMD_SAVE, CMD_TEMP_SAVE
        ' and CMD_CANCEL whatever it set. CMD_FINAL_SAVE is also disabled in Add mode. Names are
        ' compared in upper case.
        EnableDisableSaveButtons()
        For iIndex = 0 To bti.Count - 1
            btn = bti.Item(iIndex)
            If ((UCase([Property](btn.Tag, "Name")) = "CMD_SAVE") OrElse _
               (UCase([Property](btn.Tag, "Name")) = "CMD_TEMP_SAVE") OrElse _
               (UCase([Property](btn.Tag, "Name")) = "CMD_CANCEL")) Then
                btn.Enabled = False
            End If
            If (formMode = FormStatus.Add) Then
                If (UCase([Property](btn.Tag, "Name")) = "CMD_FINAL_SAVE") Then
                    btn.Enabled = False
                End If
            End If
        Next iIndex
        ' The finalized pass runs last and overrides everything above, including
        ' EnableDisableSaveButtons. Only buttons with OperationTypeID 4, 9 or 15 keep their
        ' earlier state. For example, a type-15 button stays enabled in Edit, while a type-12
        ' button is disabled even if IsCmdAllocateNumber returned True.
        If IsFinalizedMasterForm Then

            For iIndex = 0 To bti.Count - 1
                btn = bti.Item(iIndex)
                If (DBVal([Property](btn.Tag, "OperationTypeID")) <> 4) AndAlso _
               (DBVal([Property](btn.Tag, "OperationTypeID")) <> 9) AndAlso _
               (DBVal([Property](btn.Tag, "OperationTypeID")) <> 15) Then
                    btn.Enabled = False
                Else
                End If
            Next iIndex

            For cmdIndex = 0 To cmd.Count - 1
                cmdButton = cmd.Item(cmdIndex)
                If (DBVal([Property](cmdButton.Tag, "OperationTypeID")) <> 4) AndAlso _
               (DBVal([Property](cmdButton.Tag, "OperationTypeID")) <> 9) AndAlso _
               (DBVal([Property](cmdButton.Tag, "OperationTypeID")) <> 15) Then
                    cmdButton.Enabled = False
                Else
                End If
            Next cmdIndex

            For iIndex = 0 To txt.Count - 1
                txtBox = txt.Item(iIndex)
                ' Text boxes in this collection are only made read-only and keep their Enabled
                ' value. The next collection is both read-only and disabled.
                txtBox.ReadOnly = True
            Next iIndex

            For iIndex = 0 To txl.Count - 1
                txlBox = txl.Item(iIndex)
                txlBox.ReadOnly = True
                txlBox.Enabled = False

            Next iIndex

            For iIndex = 0 To slt.Count - 1
                selector = slt.Item(iIndex)
                selector.Enabled = False
            Next iIndex

            For iIndex = 0 To rdo.Count - 1
                ' This collection is changed only in the finalized pass; normal modes leave its
                ' controls as they are.
                rdo.Item(iIndex).Enabled = False
            Next iIndex

            For iIndex = 0 To ppk.Count - 1
                ppk.Item(iIndex).Enabled = False
            Next iIndex

            For iIndex = 0 To dat.Count - 1
                dateCtl = dat.Item(iIndex)
                dateCtl.Locked = True
                dateCtl.Enabled = False
            Next iIndex

            For iIndex = 0 To cmb.Count - 1
                combo = cmb.Item(iIndex)
                ' Combos get the same DropDown style and disabled state as in the shared lock
                ' branch.
                combo.DropDownStyle = ComboBoxStyle.DropDown
                combo.Enabled = False
            Next iIndex

            For iIndex = 0 To tim.Count - 1
                tim.Item(iIndex).Enabled = False
            Next iIndex

            For iIndex = 0 To dur.Count - 1
                dur.Item(iIndex).Enabled = False
            Next iIndex

            For iIndex = 0 To cur.Count - 1
                cur.Item(iIndex).Enabled = False
            Next iIndex

            For iIndex = 0 To chk.Count - 1
                chk.Item(iIndex).Enabled = False
            Next iIndex

            For iIndex = 0 To chkslt.Count - 1
                chkslt.Item(iIndex).Enabled = False
            Next iIndex
        Else
        End If
    End Sub

#End Region

End Class
End Namespace
