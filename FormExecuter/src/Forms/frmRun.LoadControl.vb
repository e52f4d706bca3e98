' Builds one run-time form control from a metadata record. LoadControl reads the record's control
' type and then does one of three things: it creates the matching date, selector, picker, time,
' duration, currency, report, text, combo, label, frame or check box control, or it registers a
' toolbar button for a command, or it skips the record. Each created control goes into Me.Controls
' and into a per-type list on frmRun, and its position in that list gives its name suffix. Each
' control and each command button gets a Tag of ampersand-separated key=value pairs, built from
' record fields and the Propertystring. State carries over from call to call, so a control's index
' depends on how many of its type were loaded before it. That state is the per-type lists, the
' CMD_*_Index fields, NumOfPrimaryKeys, minTabIndexControl and isTempSave.
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports FormExecuter.Classes
Imports DevComponents.DotNetBar
Imports BelrovioReportX.BelrovioReport1

Namespace Forms
Partial Public Class frmRun
    Inherits Office2007Form

    ''' <summary>
    ''' Returns False only when the ControlTypeID matches no case, or when a command has
    ''' OperationTypeID 15. Every other path returns True, including a counted primary key, a hidden
    ''' command and type 12. xControl is left Nothing for commands and skipped records, so a True
    ''' result alone does not mean a control came back.
    ''' </summary>
    Public Function LoadControl(ByVal rs As Classes.ADORecordSet, _
                                ByRef xControl As Control) As Boolean
        ' Position of the new item in its per-type list. It becomes the name suffix and, for input
        ' controls, the TabIndex. For commands it is the slot in bti that is stored in the
        ' CMD_*_Index fields.
        Dim index As Integer = 0
        ' Only set for commands, where it picks the toolbar button the record maps to.
        Dim OperationType As Integer
        ' Holds whatever DefaultValue returned. Each case converts it in its own way, treating an
        ' empty string or -1 as no default.
        Dim varDefaultValue As Object

        Dim PrimaryKey As Long
        Dim ControlID As Long
        Dim ControltypeID As Integer
        Dim Row As Integer
        Dim Col As Integer
        Dim RowSpan As Integer
        Dim ColSpan As Integer
        ' Both flags start True and each case narrows them. They end up as 0 or 1 in the Tag and
        ' decide whether ResizeControl runs.
        Dim canVaryHeight, canVaryWidth As Boolean
        ' Stays True for every case except commands.
        Dim IsBrowser As Boolean
        Dim IsCommand As Boolean = False

        ' Cleared first so a skipped or command record never passes an earlier control back
        ' through the ByRef argument.
        xControl = Nothing
        canVaryHeight = True
        canVaryWidth = True
        ' By default
        IsBrowser = True

        ' The three fields are read as text and passed through DBVal. IsPrimaryKey is then
        ' compared with 1, and ControlTypeID selects the case below.
        PrimaryKey = DBVal(rs.Fields("IsPrimaryKey").ToString())
        ControltypeID = DBVal(rs.Fields("ControlTypeID").ToString())
        ControlID = DBVal(rs.Fields("ID").ToString())

        ' If it is a primary key, don't render.
        If (Not HideExtraCommands OrElse (Not (ControltypeID = 5 AndAlso DBVal(rs.Fields("OperationTypeID").ToString()) = 11))) Then
            ' The enclosing test skips everything when HideExtraCommands is set and the record is
            ' a type 5 command with OperationTypeID 11. A primary-key record of any type other
            ' than 1001 creates nothing and only raises NumOfPrimaryKeys, so key columns stay off
            ' the form while labels for them are still drawn.
            If PrimaryKey = 1 AndAlso Not ControltypeID = 1001 Then
                NumOfPrimaryKeys = NumOfPrimaryKeys + 1
            Else
                ' Each case creates one kind of control, wires its events, adds it to Me.Controls
                ' and to its own list, and names it prefix_index from that list's count. It then
                ' applies any default and sets the canVaryHeight and canVaryWidth flags.
                Select Case ControltypeID
                    Case 1 ' CONTROL_DATE
                        ' Date control given a fixed starting location and size. Its width stays
                        ' variable, so ResizeControl runs for it later.
                        Dim dt As New AxBriveVia.AxBelrovioDate
                        AddHandler dt.Changed, AddressOf dat_Changed
                        xControl = dt
                        Controls.Add(xControl)
                        dat.Add(xControl)
                        ' Count - 1 is the slot just added. With two dates already loaded, this
                        ' one is dat(2) and is named dat_2.
                        index = dat.Count - 1
                        CType(dat(index), Control).Name = "dat_" & (index)
                        CType(dat(index), AxBriveVia.AxBelrovioDate).Enabled = True
                        CType(dat(index), Control).Location = New Point(37, 78)
                        CType(dat(index), Control).Size = New Size(97, 22)
                        ' TabIndex 0 is only a starting value. The tab step below replaces it with
                        ' index when the control is visible and enabled.
                        CType(dat(index), Control).TabIndex = 0
                        ' SetNull clears the control first, so it stays empty when no default is
                        ' given.
                        CType(dat(index), AxBriveVia.AxBelrovioDate).SetNull()
                        'set default value
                        varDefaultValue = DefaultValue(rs.Fields("DefaultExpression").ToString() & "", rs.Fields("Type").ToString() & "")
                        ' A non-empty default goes through Date.Parse under the current culture,
                        ' so text it cannot read raises a FormatException out of LoadControl.
                        If Not varDefaultValue.ToString = "" Then
                            CType(dat(index), AxBriveVia.AxBelrovioDate).EnglishDate = Date.Parse(varDefaultValue.ToString)
                        End If

                        canVaryHeight = False
                        canVaryWidth = True
                    Case 2
                        ' Selector control. It gets the session's user, position and employee, the
                        ' OLE connection string and the Description caption, and its minor and
                        ' major views come from the record's Propertystring.
                        Dim slt As New AxBriveVia.AxBelrovioSelector
                        AddHandler slt.Change, AddressOf slt_Change
                        xControl = slt
                        Controls.Add(xControl)
                        Me.slt.Add(xControl)
                        index = Me.slt.Count - 1
                        CType(Me.slt(index), Control).Name = "slt_" & (index)
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).userID = UserSession.ID
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).PositionID = UserSession.PositionID
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).EmployeeID = UserSession.EmployeeID
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).OLEConnectionString = OLEConnectionString
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).Caption = rs.Fields("Description").ToString()
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).ViewMinor = [Property](rs.Fields("Propertystring").ToString() & "", "MinorView")
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).ViewMajor = [Property](rs.Fields("Propertystring").ToString() & "", "MajorView")
                        ' OnlySelLeafInTree is True when the OnlySelLeaf property reads as a
                        ' non-zero number. A value that Val reads as 0, including empty text,
                        ' gives False.
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).OnlySelLeafInTree = Not (Val([Property](rs.Fields("Propertystring").ToString, "OnlySelLeaf")) = 0)

                        ' When HasLocationTime returns False for the major view, leaf-only
                        ' selection is forced on, overriding the OnlySelLeaf property.
                        If Not HasLocationTime(CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).ViewMajor) Then
                            CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).OnlySelLeafInTree = True
                        End If
                        ' The session identifiers are assigned a second time, after the view and
                        ' leaf settings, and before SetNull.
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).userID = UserSession.ID
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).PositionID = UserSession.PositionID
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).EmployeeID = UserSession.EmployeeID
                        CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).SetNull()
                        'set default value
                        varDefaultValue = DBVal(DefaultValue(rs.Fields("DefaultExpression").ToString, "int").ToString)
                        If varDefaultValue.ToString <> -1 Then CType(Me.slt(index), AxBriveVia.AxBelrovioSelector).ID = DBVal(varDefaultValue.ToString)
                        ' CheckExtendedWorking is called after the ID is set, so it receives the
                        ' selector in its final loaded state.
                        CheckExtendedWorking(CType(Me.slt(index), AxBriveVia.AxBelrovioSelector))
                        canVaryHeight = False
                    ' Type 12 creates nothing. xControl stays Nothing, so the Tag, tab and resize
                    ' steps are skipped, and the method still returns True.
                    Case 12
                    Case 9 'CONTROL_MAJORPICKER
                        ' Picker panel. Unlike the selector, its caption is the form's FormDesc
                        ' rather than the record's Description, and its Change event goes to
                        ' gms_Change.
                        xControl = New AxBriveVia.AxBelrovioPickerPanel
                        Me.Controls.Add(xControl)
                        ppk.Add(xControl)
                        index = ppk.Count - 1
                        CType(ppk(index), Control).Name = "ppk_" & (index)
                        CType(ppk(index), AxBriveVia.AxBelrovioPickerPanel).OLEConnectionString = OLEConnectionString
                        CType(ppk(index), AxBriveVia.AxBelrovioPickerPanel).ViewMinor = [Property](rs.Fields("Propertystring").ToString() & "", "MinorView")
                        CType(ppk(index), AxBriveVia.AxBelrovioPickerPanel).ViewMajor = [Property](rs.Fields("Propertystring").ToString() & "", "MajorView")
                        CType(ppk(index), AxBriveVia.AxBelrovioPickerPanel).EmployeeID = UserSession.EmployeeID
                        CType(ppk(index), AxBriveVia.AxBelrovioPickerPanel).Caption = FormDesc
                        CType(ppk(index), AxBriveVia.AxBelrovioPickerPanel).PositionID = UserSession.PositionID
                        AddHandler CType(ppk(index), AxBriveVia.AxBelrovioPickerPanel).Change, AddressOf gms_Change
                        CType(ppk(index), AxBriveVia.AxBelrovioPickerPanel).SetNull()
                        'set default value
                        varDefaultValue = DBVal(DefaultValue(rs.Fields("DefaultExpression").ToString & "", "int").ToString)
                        ' Same -1 rule as the selector. A result of -1 leaves the panel as cleared
                        ' by SetNull, and any other number becomes its ID before
                        ' CheckExtendedWorkingPanel runs.
                        If varDefaultValue.ToString <> -1 Then CType(ppk(index), AxBriveVia.AxBelrovioPickerPanel).ID = DBVal(varDefaultValue.ToString)
                        CheckExtendedWorkingPanel(CType(ppk(index), AxBriveVia.AxBelrovioPickerPanel))
                        canVaryHeight = True
                        canVaryWidth = True
                    Case 3
                        ' Time control with Change and Leave handlers. Clear runs before any
                        ' default is considered.
                        Dim tim As New AxBriveVia.AxBelrovioTime
                        AddHandler tim.Change, AddressOf tim_Change
                        AddHandler tim.Leave, AddressOf tim_Leave
                        xControl = tim
                        Controls.Add(xControl)
                        Me.tim.Add(xControl)
                        index = Me.tim.Count - 1
                        CType(Me.tim(index), Control).Name = "tim_" & (index)
                        CType(Me.tim(index), AxBriveVia.AxBelrovioTime).Clear()
                        'set default value
                        varDefaultValue = DefaultValue(rs.Fields("DefaultExpression").ToString & "", rs.Fields("Type").ToString & "").ToString
                        ' The default's content is not parsed. Any non-empty default sets the
                        ' control to the current hour and minute, and an empty one leaves it
                        ' cleared.
                        If Not varDefaultValue.ToString = "" Then
                            CType(Me.tim(index), AxBriveVia.AxBelrovioTime).Hour = Date.Now.Hour()
                            CType(Me.tim(index), AxBriveVia.AxBelrovioTime).Minute = Date.Now.Minute()
                        End If
                        ' Neither dimension may vary, so ResizeControl is not called for time
                        ' controls.
                        canVaryHeight = False
                        canVaryWidth = False
                    Case 10 ' TYPE_DURATION
                        Dim dur As New AxBriveVia.AxBelrovioDuration
                        AddHandler dur.Change, AddressOf dur_Change
                        AddHandler dur.Leave, AddressOf dur_Leave
                        xControl = dur
                        Controls.Add(xControl)
                        Me.dur.Add(xControl)
                        index = (Me.dur.Count - 1)
                        CType(Me.dur(index), Control).Name = "dur_" & index
                        CType(Me.dur(index), AxBriveVia.AxBelrovioDuration).SetNull()
                        ' The default passes through DBVal before the checks, and an empty string
                        ' or -1 both mean no default.
                        varDefaultValue = DBVal(DefaultValue(rs.Fields("DefaultExpression").ToString & "", rs.Fields("Type").ToString & "").ToString)
                        If Not varDefaultValue.ToString = "" AndAlso Not varDefaultValue.ToString = "-1" Then
                            ' CShort only accepts -32768 to 32767, so a larger default raises
                            ' OverflowException. For example, a default of 90 passes 90 to
                            ' SetDurationValue.
                            Dim durationValue As Short = CShort(varDefaultValue.ToString)
                            CType(Me.dur(index), AxBriveVia.AxBelrovioDuration).SetDurationValue(durationValue)
                        End If
                        canVaryHeight = False
                        canVaryWidth = False
                    Case 11 ' TYPE_CURRENCY
                        ' Currency control whose Change, Leave and KeyDownEvent handlers all use
                        ' the gmy_ handlers. Its text is blanked, then set to the raw default
                        ' string when that is non-empty.
                        Dim cur As New AxBriveVia.AxBelrovioCurrency
                        AddHandler cur.Change, AddressOf gmy_Change
                        AddHandler cur.Leave, AddressOf gmy_Leave
                        AddHandler cur.KeyDownEvent, AddressOf gmy_KeyDownEvent
                        xControl = cur
                        Controls.Add(xControl)
                        Me.cur.Add(xControl)
                        index = Me.cur.Count - 1
                        CType(Me.cur(index), Control).Name = "cur_" & (index)
                        CType(Me.cur(index), AxBriveVia.AxBelrovioCurrency).Text = ""
                        varDefaultValue = DefaultValue(rs.Fields("DefaultExpression").ToString & "", rs.Fields("Type").ToString & "").ToString
                        If (Not varDefaultValue.ToString = "") Then
                            CType(Me.cur(index), Control).Text = varDefaultValue.ToString()
                        End If
                        canVaryHeight = True
                        canVaryWidth = True
                    Case 5
                        ' Holds a newly built ButtonItem for operation types that have no
                        ' dedicated toolbar button.
                        Dim btiPtr As ButtonItem
                        IsCommand = True
                        ' Operation types 6, 7, 18 and 19, the temporary-save and final-save codes
                        ' below, set the form-wide isTempSave flag. Nothing in this method resets
                        ' it, so it stays True once any such command has been loaded.
                        If (Not (ControltypeID = 5 AndAlso DBVal(rs.Fields("OperationTypeID").ToString()) = 11 AndAlso HideExtraCommands)) Then
                            If Val(rs.Fields("OperationTypeID").ToString()) = 6 OrElse _
                                Val(rs.Fields("OperationTypeID").ToString()) = 7 OrElse _
                                Val(rs.Fields("OperationTypeID").ToString()) = 18 OrElse _
                                Val(rs.Fields("OperationTypeID").ToString()) = 19 Then
                                isTempSave = True
                            End If
                        End If
                        ' Commands never produce an xControl. These values only reach the button's
                        ' Tag, where the two size flags appear as canVaryWidth=0 and
                        ' canVaryHeight=0.
                        IsBrowser = False
                        canVaryHeight = False
                        canVaryWidth = False
                        IsCommand = True
                        OperationType = Val(rs.Fields("OperationTypeID").ToString())
                        Select Case OperationType
                            ' Known operation types reuse a predeclared toolbar button. It is made
                            ' visible and appended to bti, and its position in bti is kept in the
                            ' matching CMD_*_Index field.
                            Case 1 ' CMD_NEW
                                btiNew.Visible = True
                                bti.Add(btiNew)
                                index = bti.Count - 1
                                CMD_NEW_Index = index
                            Case 2 ' CMD_EDIT
                                btiEdit.Visible = True
                                bti.Add(btiEdit)
                                index = bti.Count - 1
                                CMD_EDIT_Index = index
                            Case 3 ' CMD_DELETE
                                btiDelete.Visible = True
                                bti.Add(btiDelete)
                                index = bti.Count - 1
                                CMD_DELETE_Index = index
                            Case 4 ' CMD_EXIT
                                btiExit.Visible = True
                                bti.Add(btiExit)
                                index = bti.Count - 1
                                CMD_EXIT_Index = index
                            ' Two operation codes share each of the save, temporary-save,
                            ' final-save and print buttons. If both codes of a pair are loaded,
                            ' the button is added to bti twice and the later one sets the index.
                            Case 5, 17 ' CMD_SAVE
                                btiSave.Visible = True
                                bti.Add(btiSave)
                                index = bti.Count - 1
                                CMD_SAVE_Index = index
                            Case 18, 6 ' CMD_TEMPORARY_SAVE
                                btiTmpSave.Visible = True
                                bti.Add(btiTmpSave)
                                index = bti.Count - 1
                                CMD_TEMP_SAVE_Index = index
                            Case 19, 7 ' CMD_FINAL_SAVE
                                btiFinalSave.Visible = True
                                bti.Add(btiFinalSave)
                                index = bti.Count - 1
                                CMD_FINAL_SAVE_Index = index
                            Case 10, 8 ' CMD_PRINT Or vbPrint stutacmdPrint
                                btiPrint.Visible = True
                                bti.Add(btiPrint)
                                index = bti.Count - 1
                                CMD_PRINT_Index = index
                            Case 9 ' CMD_SEARCH
                                btiSearch.Visible = True
                                bti.Add(btiSearch)
                                index = bti.Count - 1
                                CMD_SEARCH_Index = index
                            Case 13 ' vbAccounting
                                ' Types 13, 20, 21 and 24 each get a new ButtonItem with a fixed
                                ' caption in the other-actions group. It is handled by bti_Click
                                ' and named bti_<index> after its slot in bti.
                                btiPtr = New ButtonItem
                                btiPtr.Visible = True
                                btiPtr.Text = "سند حسابداری"
                                AddHandler btiPtr.Click, AddressOf bti_Click
                                expBarGroupItemOtherActions.SubItems.Add(btiPtr)
                                bti.Add(btiPtr)
                                index = bti.Count - 1
                                CType(bti(index), ButtonItem).Name = "bti_" & (index)
                            Case 14 'vbCancel
                                ' Cancel reuses btiExit, so btiExit sits in bti twice when both
                                ' exit and cancel records exist, each with its own index field.
                                btiExit.Visible = True
                                bti.Add(btiExit)
                                index = bti.Count - 1
                                CMD_CANCEL_Index = index
                            Case 15 'vbCustomAction
                                ' Custom actions return False after the isTempSave check, before
                                ' any button is added or any Tag is written.
                                Return False
                            Case 16 '16.vbBacktoTempSave
                                btiBackToTemp.Visible = True
                                bti.Add(btiBackToTemp)
                                index = bti.Count - 1
                                CMD_BACK_TO_TEMP_SAVE_Index = index
                            Case 20
                                btiPtr = New ButtonItem
                                btiPtr.Visible = True
                                btiPtr.Text = "برگه رسید"
                                AddHandler btiPtr.Click, AddressOf bti_Click
                                expBarGroupItemOtherActions.SubItems.Add(btiPtr)
                                bti.Add(btiPtr)
                                index = bti.Count - 1
                                CType(bti(index), ButtonItem).Name = "bti_" & (index)
                            Case 21
                                btiPtr = New ButtonItem
                                btiPtr.Visible = True
                                AddHandler btiPtr.Click, AddressOf bti_Click
                                btiPtr.Text = "برگه خروج"
                                expBarGroupItemOtherActions.SubItems.Add(btiPtr)
                                bti.Add(btiPtr)
                                index = bti.Count - 1
                                CType(bti(index), ButtonItem).Name = "bti_" & (index)
                            Case 24
                                btiPtr = New ButtonItem
                                btiPtr.Visible = True
                                AddHandler btiPtr.Click, AddressOf bti_Click
                                btiPtr.Text = "چاپ دسته ای"
                                expBarGroupItemOtherActions.SubItems.Add(btiPtr)
                                bti.Add(btiPtr)
                                index = bti.Count - 1
                                CType(bti(index), ButtonItem).Name = "bti_" & (index)
                            Case Else ' Other command
                                ' Any other operation type gets a button in the other-actions
                                ' group, captioned with the record's Description and handled by
                                ' bti_Click.
                                btiPtr = New ButtonItem
                                btiPtr.Visible = True
                                AddHandler btiPtr.Click, AddressOf bti_Click
                                btiPtr.Text = rs.Fields("Description").ToString()
                                expBarGroupItemOtherActions.SubItems.Add(btiPtr)
                                bti.Add(btiPtr)
                                index = bti.Count - 1
                                CType(bti(index), ButtonItem).Name = "bti_" & (index)
                        End Select
                        If (IsCommand) Then
                            ' The grid position fields are read with Val, which turns empty text
                            ' into 0, so they can go into the button's Tag.
                            Row = Val(rs.Fields("Row").ToString() & "")
                            Col = Val(rs.Fields("Col").ToString() & "")
                            RowSpan = Val(rs.Fields("RowSpan").ToString() & "")
                            ColSpan = Val(rs.Fields("ColSpan").ToString() & "")
                            ' Written onto the button just added, in the same layout as the
                            ' control Tag below. For example, a record with ID 7 at Row 2 and Col
                            ' 3 starts "ControlID=7&Name=...&Row=2&Col=3". Description appears
                            ' twice, first from the WorkDesc property, then from the Description
                            ' column. Math.Abs(CInt(flag)) writes 1 for True, because CInt(True)
                            ' is -1, and 0 for False.
                            CType(bti(index), ButtonItem).Tag = "ControlID=" & rs.Fields("ID").ToString() _
                            & "&Name=" & _
                            rs.Fields("Name").ToString() _
                            & "&Row=" & Row _
                            & "&Col=" & Col _
                            & "&RowSpan=" & RowSpan _
                            & "&ColSpan=" & ColSpan _
                            & "&ColumnName=" & rs.Fields("ColumnName").ToString() _
                            & "&RelatedColumnID=" & rs.Fields("RelatedColumnID").ToString() _
                            & "&Type=" & rs.Fields("Type").ToString() _
                            & "&OperationTypeID=" & rs.Fields("OperationTypeID").ToString() _
                            & "&DefaultValue=" & rs.Fields("DefaultValue").ToString() _
                            & "&IsPrimaryKey=" & rs.Fields("IsPrimaryKey").ToString() & "" _
                            & "&IsNullable=" & rs.Fields("IsNullable").ToString() & "" _
                            & "&IsIdentity=" & rs.Fields("IsIdentity").ToString() & "" _
                            & "&DefaultExpression=" & rs.Fields("DefaultExpression").ToString() _
                            & "&ParameterValuestring=" & [Property](rs.Fields("Propertystring").ToString() & "", "ParameterValuestring") _
                            & "&InvokedValueString=" & [Property](rs.Fields("Propertystring").ToString() & "", "InvokedValueString") _
                            & "&IDWhereClause=" & [Property](rs.Fields("Propertystring").ToString() & "", "IDWhereClause") _
                            & "&FormTypeID=" & [Property](rs.Fields("Propertystring").ToString() & "", "FormTypeID") _
                            & "&ID=" & [Property](rs.Fields("Propertystring").ToString() & "", "ID") _
                            & "&Enabled=" & [Property](rs.Fields("Propertystring").ToString() & "", "Enabled") _
                            & "&ActiveXName=" & [Property](rs.Fields("Propertystring").ToString() & "", "ActiveXName") _
                            & "&ActiveX_Name=" & [Property](rs.Fields("Propertystring").ToString() & "", "ActiveX_Name") _
                            & "&ActiveX_ID=" & [Property](rs.Fields("Propertystring").ToString() & "", "ActiveX_ID") _
                            & "&Description=" & [Property](rs.Fields("Propertystring").ToString() & "", "WorkDesc") _
                            & "&Description=" & rs.Fields("Description").ToString() _
                            & "&canVaryWidth=" & Math.Abs(CInt(canVaryWidth)) _
                            & "&canVaryHeight=" & Math.Abs(CInt(canVaryHeight)) _
                            & "&IsBrowser=" & [Property](rs.Fields("Propertystring").ToString() & "", "IsBrowser") _
                            & "&CallSP=" & [Property](rs.Fields("Propertystring").ToString() & "", "CallSp") _
                            & "&OptionformType=" & [Property](rs.Fields("Propertystring").ToString() & "", "OptionformType") _
                            & "&DllName=" & [Property](rs.Fields("Propertystring").ToString() & "", "DllName") _
                            & "&WhereClause=" & [Property](rs.Fields("Propertystring").ToString() & "", "WhereClause") _
                            & "&RunFunc=" & [Property](rs.Fields("Propertystring").ToString() & "", "RunFunc") _
                            & "&IsUsed=1"

                        End If
                    Case 6 ' CONTROL_Belrovio
                        ' Report control wired through four report events. It receives the
                        ' connection string and session identifiers directly and is cleared with
                        ' setNull once named.
                        Dim at As New AxBelrovioReport.AxBelrovioReport1
                        AddHandler at.ViewCelChange, AddressOf BelrovioReport_ViewCelChange
                        AddHandler at.DblClick, AddressOf BelrovioReport_DblClick
                        AddHandler at.InvokeView, AddressOf BelrovioReport_InvokeView
                        AddHandler at.InvokeClearShow, AddressOf BelrovioReport_InvokeClearShow

                        ' Doc. BelrovioReport is actually a report
                        ' and is different for our other kind of controls.
                        Me.Controls.Add(at)
                        ' Report controls are named "BelrovioReport_<n>". That prefix is not in the
                        ' caption or tab lists, so reports never take tab focus or a required
                        ' marker.
                        BelrovioReport.Add(at)
                        index = BelrovioReport.Count - 1
                        xControl = at
                        xControl.Name = "BelrovioReport_" & index
                        at.OleConnectionString = OLEConnectionString
                        at.UserID = UserSession.ID
                        at.EmployeeID = UserSession.EmployeeID
                        at.PositionID = UserSession.PositionID
                        at.setNull()
                        canVaryHeight = True
                        canVaryWidth = True
                    Case 14 ' CONTROL_BelroVioReportX
                        ' Same set-up as type 6 but with the BelrovioReportX control. Its events
                        ' carry a my prefix, and it goes into its own BelrovioReportX list and
                        ' name prefix.
                        Dim atx As New Global.BelrovioReportX.BelrovioReport1
                        AddHandler atx.myViewCelChange, AddressOf BelrovioReportX_myViewCelChange
                        AddHandler atx.myDblClick, AddressOf BelrovioReportX_myDblClick
                        AddHandler atx.myInvokeView, AddressOf BelrovioReportX_myInvokeView
                        AddHandler atx.myInvokeClearShow, AddressOf BelrovioReportX_myInvokeClearShow

                        ' Doc. BelrovioReport is actually a report
                        ' and is different to our other kind of controls.
                        Me.Controls.Add(atx)
                        Me.BelrovioReportX.Add(atx)
                        index = Me.BelrovioReportX.Count - 1
                        xControl = atx
                        xControl.Name = "BelrovioReportX_" & index
                        atx.OleConnectionString = OLEConnectionString
                        atx.UserID = UserSession.ID
                        atx.EmployeeID = UserSession.EmployeeID
                        atx.PositionID = UserSession.PositionID
                        atx.setNull()
                        canVaryHeight = True
                        canVaryWidth = True
                    Case 8
                        'can treat in any size manner
                        ' So anyway, it can't vary width/height but according to other bahaviour it can do
                        ' So we'll leave canVaryHeight/Width True (default values)
                        Dim txtBelrovioCWork As New DevComponents.DotNetBar.Controls.TextBoxX
                        ' Hidden text box stored in BelrovioCWork but named with the BelrovioWF_
                        ' prefix. The visibility step further down still applies to it: in run
                        ' mode Visible comes from the Visible column, and in design mode it
                        ' becomes True.
                        Me.BelrovioCWork.Add(txtBelrovioCWork)
                        Me.Controls.Add(txtBelrovioCWork)
                        xControl = txtBelrovioCWork
                        xControl.Visible = False
                        index = BelrovioCWork.Count - 1
                        xControl.Name = "BelrovioWF_" & index
                        IsCommand = False
                        canVaryHeight = False
                        canVaryWidth = False
                        ' setWorkflowVisible(True) is called once for every record of this type.
                        Call setWorkflowVisible(True)
                    Case 13 ' CONTROL_NamTzimPicker
                        ' Entity picker with a fixed height of 23, cleared by SetNull. Its height
                        ' flag is False while its width flag keeps the default True.
                        Dim ntp As New AxBriveVia.AxBelrovioEntityPicker
                        Me.Controls.Add(ntp)
                        Me.ntp.Add(ntp)
                        xControl = ntp
                        index = Me.ntp.Count - 1
                        xControl.Name = "ntp_" & index
                        ntp.OLEConnectionString = OLEConnectionString
                        xControl.Height = 23
                        ntp.SetNull()
                        'set default value
                        varDefaultValue = DBVal(DefaultValue(rs.Fields("DefaultExpression").ToString & "", "int").ToString)
                        canVaryHeight = False
                    Case 1001 'lbl
                        ' Label shown right-to-left, auto-sized and transparent. It has a border
                        ' on all sides in design mode and none otherwise, and its caption is
                        ' filled in from Description further down.
                        Dim lbl As New DevComponents.DotNetBar.LabelX
                        Me.Controls.Add(lbl)
                        Me.lbl.Add(lbl)
                        xControl = lbl
                        index = Me.lbl.Count - 1
                        xControl.Name = "lbl_" & index
                        xControl.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                        xControl.AutoSize = True
                        xControl.BackColor = Color.Transparent
                        CType(xControl, DevComponents.DotNetBar.LabelX).BorderSide = IIf(mode = OperationModeEnum.op_Design, DevComponents.DotNetBar.eBorderSide.All, DevComponents.DotNetBar.eBorderSide.None)
                        canVaryWidth = False
                        canVaryHeight = False
                    Case 1002 ' txt
                        ' Text box with five event handlers. The Multiline property decides
                        ' whether it joins the txl list or the txt list; both prefixes count as
                        ' input controls in the tab step.
                        Dim txt As New DevComponents.DotNetBar.Controls.TextBoxX
                        Me.Controls.Add(txt)
                        AddHandler txt.TextChanged, AddressOf txt_TextChanged
                        AddHandler txt.Enter, AddressOf txt_Enter
                        AddHandler txt.Leave, AddressOf txt_Leave
                        AddHandler txt.KeyDown, AddressOf txt_KeyDown
                        AddHandler txt.KeyPress, AddressOf txt_KeyPress
                        xControl = txt
                        txt.Border.Class = "TextBoxBorder"
                        ' Multi-line only when the Multiline property equals ENABLED_CAPTION
                        ' exactly. Any other value, including an empty one, gives a single-line
                        ' box.
                        If [Property]((rs.Fields("Propertystring").ToString & ""), "Multiline") = ENABLED_CAPTION Then
                            Me.txl.Add(txt)
                            index = Me.txl.Count - 1
                            xControl.Name = "txl_" & index
                            xControl.Location = New System.Drawing.Point(0, 0)
                            CType(xControl, TextBoxBase).Multiline = True
                            ' Multi-line boxes get a vertical scroll bar, and both variants take
                            ' any non-empty default as their text.
                            DirectCast(xControl, System.Windows.Forms.TextBox).ScrollBars = ScrollBars.Vertical

                            'set default value
                            varDefaultValue = DefaultValue(rs.Fields("DefaultExpression").ToString & "", rs.Fields("Type").ToString & "").ToString
                            If Not varDefaultValue.ToString = "" Then
                                xControl.Text = varDefaultValue.ToString()
                            End If
                        Else
                            Me.txt.Add(txt)
                            index = Me.txt.Count - 1
                            xControl.Name = "txt_" & index
                            xControl.Location = New System.Drawing.Point(0, 0)

                            'set default value
                            varDefaultValue = DefaultValue(rs.Fields("DefaultExpression").ToString & "", rs.Fields("Type").ToString & "").ToString
                            If Not varDefaultValue.ToString = "" Then
                                xControl.Text = varDefaultValue.ToString()
                            End If
                        End If
                        canVaryHeight = True
                        canVaryWidth = True
                    Case 1003 ' cmb
                        ' Standard ComboBox filled by FillCombo from the MajorView property before
                        ' the default is applied.
                        Dim cmb As New System.Windows.Forms.ComboBox
                        Me.Controls.Add(cmb)
                        Me.cmb.Add(cmb)
                        xControl = cmb
                        index = Me.cmb.Count - 1
                        cmb.Name = "cmb_" & index
                        Call FillCombo(cmb, [Property](rs.Fields("Propertystring").ToString() & "", "MajorView"))

                        'set default value
                        varDefaultValue = DefaultValue(rs.Fields("DefaultExpression").ToString & "", rs.Fields("Type").ToString & "")
                        ' For numeric column types, the item whose item data equals the DBVal of
                        ' the default is selected, unless that value is -1. Other types put the
                        ' default text straight into the combo.
                        If Util.IsNumericDBType(rs.Fields("Type").ToString & "") Then
                            If Not DBVal(varDefaultValue.ToString) = -1 Then
                                Call Util.SetComboByItemData(cmb, DBVal(varDefaultValue.ToString))
                            End If
                        Else
                            If Not varDefaultValue.ToString = "" Then
                                cmb.Text = varDefaultValue.ToString()
                            End If
                        End If
                        canVaryHeight = False
                    Case 1004 ' shp
                        ' Group panel named with the shp_ prefix. SendToBack moves it behind the
                        ' controls already on the form when it is loaded.
                        Dim frame As New DevComponents.DotNetBar.Controls.GroupPanel
                        Me.Controls.Add(frame)
                        Me.frame.Add(frame)
                        index = Me.frame.Count - 1
                        frame.Name = "shp_" & index
                        xControl = frame
                        ' Setting IsCommand here does not take the command path. That flag is only
                        ' tested inside case 5, and the frame continues to the Tag and layout
                        ' steps like any other control.
                        IsCommand = True
                        xControl.Visible = True
                        xControl.SendToBack()
                        canVaryHeight = True
                        canVaryWidth = True
                    Case 1006
                        ' Check box with a CheckedChanged handler and a transparent background.
                        ' Its caption comes from Description further down.
                        Dim chk As New DevComponents.DotNetBar.Controls.CheckBoxX
                        AddHandler chk.CheckedChanged, AddressOf chk_CheckedChanged
                        Me.Controls.Add(chk)
                        Me.chk.Add(chk)
                        xControl = chk
                        index = Me.chk.Count - 1
                        xControl.Name = "chk_" & index
                        xControl.BackColor = Color.Transparent
                        'set default value
                        varDefaultValue = DBVal(DefaultValue(rs.Fields("DefaultExpression").ToString & "", "int").ToString)
                        ' A default of -1 leaves the box unchecked. Otherwise CBool turns the text
                        ' into the state, so 1 checks the box and 0 clears it.
                        If varDefaultValue.ToString <> -1 Then CType(xControl, DevComponents.DotNetBar.Controls.CheckBoxX).Checked = CBool(varDefaultValue.ToString)

                        canVaryHeight = True
                        canVaryWidth = True
                    Case Else
                        ' Unknown control types return False with xControl still Nothing.
                        Return False
                End Select
                ' Read with Val, so an empty field becomes 0, as in the command branch.
                Row = Val(rs.Fields("Row").ToString & "")
                Col = Val(rs.Fields("Col").ToString & "")
                RowSpan = Val(rs.Fields("RowSpan").ToString & "")
                ColSpan = Val(rs.Fields("ColSpan").ToString & "")

                ' Only created controls go on from here. Commands and type 12 have left xControl
                ' as Nothing.
                If Not xControl Is Nothing Then
                    ' Same key=value layout as the command Tag. Later steps in this method read
                    ' IsNullable, IsIdentity and IsBrowser back out of it, so it has to be built
                    ' before them.
                    xControl.Tag = _
                        "ControlID=" & rs.Fields("ID").ToString() _
                        & "&Name=" & _
                        rs.Fields("Name").ToString() _
                        & "&Row=" & Row _
                        & "&Col=" & Col _
                        & "&RowSpan=" & RowSpan _
                        & "&ColSpan=" & ColSpan _
                        & "&ColumnName=" & rs.Fields("ColumnName").ToString() _
                        & "&RelatedColumnID=" & rs.Fields("RelatedColumnID").ToString() _
                        & "&Type=" & rs.Fields("Type").ToString() _
                        & "&OperationTypeID=" & rs.Fields("OperationTypeID").ToString() _
                        & "&DefaultValue=" & rs.Fields("DefaultValue").ToString() _
                        & "&IsPrimaryKey=" & rs.Fields("IsPrimaryKey").ToString() & "" _
                        & "&IsNullable=" & rs.Fields("IsNullable").ToString() & "" _
                        & "&IsIdentity=" & rs.Fields("IsIdentity").ToString() & "" _
                        & "&DefaultExpression=" & rs.Fields("DefaultExpression").ToString() _
                        & "&ParameterValuestring=" & [Property](rs.Fields("Propertystring").ToString() & "", "ParameterValuestring") _
                        & "&InvokedValueString=" & [Property](rs.Fields("Propertystring").ToString() & "", "InvokedValueString") _
                        & "&IDWhereClause=" & [Property](rs.Fields("Propertystring").ToString() & "", "IDWhereClause") _
                        & "&FormTypeID=" & [Property](rs.Fields("Propertystring").ToString() & "", "FormTypeID") _
                        & "&ID=" & [Property](rs.Fields("Propertystring").ToString() & "", "ID") _
                        & "&Enabled=" & [Property](rs.Fields("Propertystring").ToString() & "", "Enabled") _
                        & "&ActiveXName=" & [Property](rs.Fields("Propertystring").ToString() & "", "ActiveXName") _
                        & "&ActiveX_Name=" & [Property](rs.Fields("Propertystring").ToString() & "", "ActiveX_Name") _
                        & "&ActiveX_ID=" & [Property](rs.Fields("Propertystring").ToString() & "", "ActiveX_ID") _
                        & "&Description=" & [Property](rs.Fields("Propertystring").ToString() & "", "WorkDesc") _
                        & "&Description=" & rs.Fields("Description").ToString() _
                        & "&canVaryWidth=" & Math.Abs(CInt(canVaryWidth)) _
                        & "&canVaryHeight=" & Math.Abs(CInt(canVaryHeight)) _
                        & "&IsBrowser=" & [Property](rs.Fields("Propertystring").ToString() & "", "IsBrowser") _
                        & "&CallSp=" & [Property](rs.Fields("Propertystring").ToString() & "", "CallSp") _
                        & "&OptionformType=" & [Property](rs.Fields("Propertystring").ToString() & "", "OptionformType") _
                        & "&DllName=" & [Property](rs.Fields("Propertystring").ToString() & "", "DllName") _
                        & "&WhereClause=" & [Property](rs.Fields("Propertystring").ToString() & "", "WhereClause") _
                        & "&RunFunc=" & [Property](rs.Fields("Propertystring").ToString() & "", "RunFunc") _
                        & "&IsUsed=1"

                    'Text boxes keep their enabled state outside run mode
                    If mode = OperationModeEnum.op_Run OrElse CInt(rs.Fields("ControlTypeID").ToString()) <> 1002 Then
                        ' An empty Enabled property leaves the control's enabled state as created.
                        ' Otherwise the control is enabled only when the property equals
                        ' ENABLED_CAPTION.
                        If Not [Property](rs.Fields("Propertystring").ToString & "", "Enabled") = "" Then
                            xControl.Enabled = ([Property](rs.Fields("Propertystring").ToString & "", "Enabled") = ENABLED_CAPTION)
                        End If
                    End If

                    ' Labels and check boxes take their caption from Description. A leading "* "
                    ' marks a required field: IsNullable reads 0 and IsIdentity is not 1. For
                    ' example, Description Name with IsNullable 0 and IsIdentity 0 gives "* Name".
                    If Strings.Left(xControl.Name, 3) = "lbl" OrElse Strings.Left(xControl.Name, 3) = "chk" OrElse Strings.Left(xControl.Name, 3) = "cmd" _
                        Then
                        xControl.Text = rs.Fields("Description").ToString()
                        If DBVal([Property](xControl.Tag.ToString(), "IsNullable")) = 0 AndAlso DBVal([Property](xControl.Tag.ToString(), "IsIdentity")) <> 1 Then
                            xControl.Text = "* " & xControl.Text
                        End If
                    End If
                    ' Labels then get a trailing colon, so the example above becomes "* Name:".
                    If Strings.Left(xControl.Name, 3) = "lbl" Then
                        xControl.Text = xControl.Text & ":"
                    End If

                    If (Strings.Left(xControl.Name, 3) = "cmd" OrElse _
                        Strings.Left(xControl.Name, 15) = "BelrovioCWork" OrElse _
                        Strings.Left(xControl.Name, 3) = "frame") _
                        AndAlso Not IsBrowser Then
                        ' This control is a command...
                        'ignore it
                    Else
                        ' Outside design mode the Visible column decides, and empty text means
                        ' visible. CBool accepts text such as True, False, 1 or 0. In design mode
                        ' the control is made visible.
                        If Not mode = frmRun.OperationModeEnum.op_Design Then
                            xControl.Visible = If(rs.Fields("Visible").ToString = "", True, CBool(rs.Fields("Visible").ToString()))
                        Else
                            xControl.Visible = True
                        End If
                    End If

                    ' TabStop is cleared first and turned back on only for visible, enabled input
                    ' controls. Labels, frames, reports and the workflow text box are therefore
                    ' never reached with Tab.
                    xControl.TabStop = False
                    Select Case Strings.Left(xControl.Name, 3)
                        Case "txt", "txl", "cmb", "slt", "rdo", "ppk", "dat", "tim", "dur", "cur", "chk", "ntp"
                            If xControl.Visible AndAlso xControl.Enabled Then
                                xControl.TabStop = True
                                ' TabIndex reuses the per-type index, so controls of different
                                ' types can share a value; the first date and the first text box
                                ' both get 0. The first control given a tab stop whose IsBrowser
                                ' property is not "1" is kept as minTabIndexControl.
                                xControl.TabIndex = index
                                If minTabIndexControl Is Nothing AndAlso Util.Property(xControl.Tag, "IsBrowser") <> "1" Then
                                    minTabIndexControl = xControl
                                End If
                                ' Every control that ends up with TabIndex 0 calls Focus.
                                If xControl.TabIndex = 0 Then
                                    xControl.Focus()
                                End If
                                index = index + 1
                            End If
                    End Select

                    'set left-to-right width and height scaling
                    If Strings.Left(xControl.Name, 3) = "cmd" OrElse _
                       LCase(Strings.Left(xControl.Name, 15)) = LCase("BelrovioCWork") OrElse _
                       canVaryHeight OrElse _
                       canVaryWidth Then
                        ' ResizeControl runs when either size flag is True or the name prefix
                        ' matches. Labels, time, duration and workflow controls have both flags
                        ' False and keep their size.
                        Call ResizeControl(xControl)
                    End If

                    index = index + 1
                End If

            End If
        End If
        ' Reached after a control is built, a primary key is counted, a command is registered or
        ' the record is skipped.
        Return True
    End Function

End Class
End Namespace
