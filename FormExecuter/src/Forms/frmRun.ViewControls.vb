' Builds the runtime form from designer tables and fills its controls with record values.
' ViewControls resets the command indexes and toolbar state, then reads the separator, the master
' table and the grid size from the database. It sizes and centers the window and creates each
' control row by row through LoadControl. After that it hides columns the user may not see and
' places the log and process buttons beside the new and exit buttons. FormsReportsConnections then
' rewrites the tags of invoker buttons and report controls, while CopyToControls pushes one column
' value into the first matching control in the form's typed control lists. Each query closes the
' shared recordset before reopening it, so one query must finish before the next one runs.
#Region "Imports"

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar
Imports System.Runtime.InteropServices
Imports FormExecuter.Classes
Imports DevComponents.DotNetBar.Rendering
Imports FormExecuter.Forms

#End Region

Namespace Forms
Partial Public Class frmRun
    Inherits Office2007Form


    '-----------------------------

    '----------------------------

#Region "Form Properties"
    ''' <summary>
    ''' Fills the first control bound to FieldName, searching the lists in a fixed order: txt, txl,
    ''' slt, ppk, dat, cmb, tim, dur, cur, chk, ntp, BelrovioReport, BelrovioReportX. The first match ends
    ''' the call, so a column bound in an earlier list never reaches a later one. Column and control
    ''' names are compared case-insensitively.
    ''' </summary>
    Private Sub CopyToControls(ByVal FieldName As String, ByVal FieldValue As String, ByVal ControlName As String)
        'Both FieldName and ControlName Argument might be equal to some string in this method
        'If FieldName argument is not equal to "Code" variable then
        '   The FieldValue argument must be assigned to the control according to FieldName argument
        '   The ControlName argument just specify a Unique control name in aspecific Form
        'Else
        '   We want to fill in the contents of the corresponding control for Code variable. 
        '   ControlName argument must be equal to Empty string.
        '   The ControlName value must be omitted because the form can have many controls 
        '   which are bind to CODE table column.
        '   Only in the case of CODE we can blank the control name. so the below statement is added
        'End If

        Dim i As Integer
        Dim t1 As TextBox
        Dim active, activextable, activexid As String

        ' Code is recorded before FieldName is lowercased, so only the exact spelling "Code"
        ' updates it; the report branches below read Code to pick new or edit mode.
        If FieldName = "Code" Then
            Code = FieldValue
        End If

        ' Both names are lowercased once here so every loop compares against lowercased tag
        ' values; an empty ControlName matches any control bound to the column.
        FieldName = LCase(FieldName)
        ControlName = LCase(ControlName)

        For i = 0 To txt.Count - 1
            t1 = txt.Item(i)
            If (LCase([Property](t1.Tag.ToString(), "ColumnName")) = FieldName) And _
               ((ControlName = "") OrElse (LCase([Property](t1.Tag.ToString(), "Name")) = ControlName)) Then
                ' For a barcode column the text becomes the barcode followed by the good's name,
                ' e.g. "123 - Pen"; when tblGood has no row for that barcode only the barcode is
                ' shown.
                If UCase(FieldName) = "BARCODE" Then
                    'must find out its name 
                    If DataHub.rssqlCommon2.State <> ADORecordSetStates.adStateClosed Then DataHub.rssqlCommon2.Close()
                    ' Single quotes in the value are doubled so it stays one SQL string literal.
                    DataHub.rssqlCommon2.Open("Select Name from tblGood Where Barcode = '" & Replace(FieldValue, "'", "''") & "'")
                    If DataHub.rssqlCommon2.RecordCount <> 0 Then
                        t1.Text = FieldValue & " - " & DataHub.rssqlCommon2.Fields("Name").ToString()
                        DataHub.rssqlCommon2.Close()
                    Else
                        t1.Text = FieldValue
                        DataHub.rssqlCommon2.Close()

                    End If
                Else
                    t1.Text = FieldValue
                End If
                active = [Property](t1.Tag, "ActiveXName")
                activextable = [Property](t1.Tag, "ActiveX_Name")
                activexid = [Property](t1.Tag, "ActiveX_ID")
                Exit Sub
            End If
        Next

        For i = 0 To txl.Count - 1
            t1 = txl.Item(i)
            If ((LCase([Property](t1.Tag.ToString(), "ColumnName")) = FieldName) AndAlso
                ((LCase(ControlName) = "") OrElse (LCase([Property](t1.Tag.ToString(), "Name")) = ControlName))) Then
                t1.Text = FieldValue
                Exit Sub
            End If
        Next

        Dim sl As AxBriveVia.AxBelrovioSelector
        For i = 0 To slt.Count - 1
            sl = slt.Item(i)
            If (LCase([Property](sl.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](sl.Tag.ToString(), "Name")) = ControlName)) Then
                ' An empty value clears the selector instead of passing an empty string to DBVal.
                If FieldValue = "" Then
                    CType(sl, AxBriveVia.AxBelrovioSelector).SetNull()
                Else
                    CType(sl, AxBriveVia.AxBelrovioSelector).ID = DBVal(FieldValue)
                End If
                Exit Sub
            End If
        Next

        Dim pk As AxBriveVia.AxBelrovioPickerPanel
        For i = 0 To ppk.Count - 1
            pk = ppk.Item(i)
            If (LCase([Property](pk.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](pk.Tag.ToString(), "Name")) = ControlName)) Then
                If FieldValue = "" Then
                    CType(pk, AxBriveVia.AxBelrovioPickerPanel).SetNull()
                Else
                    pk.ID = DBVal(FieldValue)
                End If
                Exit Sub
            End If
        Next

        Dim da As AxBriveVia.AxBelrovioDate
        For i = 0 To dat.Count - 1
            da = dat.Item(i)
            If (LCase([Property](da.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](da.Tag.ToString(), "Name")) = ControlName)) Then
                If FieldValue = "" Then
                    da.SetNull()
                Else
                    If InStr(1, FieldValue, "Farsi") <= 0 Then
                        da.FarsiDate = FieldValue
                    Else
                        da.EnglishDate = FieldValue
                    End If
                End If
                Exit Sub
            End If
        Next

        Dim cb As ComboBox
        For i = 0 To cmb.Count - 1
            cb = cmb.Item(i)
            If (LCase([Property](cb.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](cb.Tag.ToString(), "Name")) = ControlName)) Then
                Util.SetComboByItemData(cb, DBVal(FieldValue))
                Exit Sub
            End If
        Next

        Dim tm As AxBriveVia.AxBelrovioTime
        For i = 0 To tim.Count - 1
            tm = tim.Item(i)
            If (LCase([Property](tm.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](tm.Tag.ToString(), "Name")) = ControlName)) Then
                ' Val parses the leading number and the result is narrowed to Int16, e.g. "930"
                ' becomes 930; text with no leading digits gives 0, and a value above 32767 raises
                ' an overflow.
                Dim tt As Int16
                tt = Val(FieldValue)
                tm.SetTimeValue(tt)
                Exit Sub
            End If
        Next

        Dim ds As AxBriveVia.AxBelrovioDuration
        For i = 0 To dur.Count - 1
            ds = dur.Item(i)
            If (LCase([Property](ds.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](ds.Tag.ToString(), "Name")) = ControlName)) Then
                Dim tt As Int16
                tt = Val(FieldValue)
                ds.SetDurationValue(tt)
                Exit Sub
            End If
        Next

        Dim cr As AxBriveVia.AxBelrovioCurrency
        For i = 0 To cur.Count - 1
            cr = CType(cur.Item(i), AxBriveVia.AxBelrovioCurrency)
            If (LCase([Property](cr.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](cr.Tag.ToString(), "Name")) = ControlName)) Then
                ' Empty text stores 0; otherwise the text is parsed as a float and rounded to a
                ' whole number, e.g. "1250.7" becomes 1251. Math.Round rounds halves to even, so
                ' "2.5" becomes 2.
                If FieldValue = "" Then
                    cr.Value = 0
                Else
                    cr.Value = Math.Round(Double.Parse(FieldValue, Globalization.NumberStyles.Float), 0)
                End If
                Exit Sub
            End If
        Next

        Dim ck As DevComponents.DotNetBar.Controls.CheckBoxX
        For i = 0 To chk.Count - 1
            ck = chk.Item(i)
            If (LCase([Property](ck.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](ck.Tag.ToString(), "Name")) = ControlName)) Then
                ' CBool accepts "True", "False" or numeric text. An empty string leaves the
                ' box unchecked.
                ck.Checked = (FieldValue <> "" AndAlso CBool(FieldValue))
                Exit Sub
            End If
        Next

        Dim et As AxBriveVia.AxBelrovioEntityPicker
        For i = 0 To ntp.Count - 1
            et = ntp.Item(i)
            ' A match sets the picker's form type and ends the call.
            If (LCase([Property](et.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](et.Tag.ToString(), "Name")) = ControlName)) Then
                If FieldValue = "" Then
                    et.SetNull()
                Else
                    et.FormTypeID = DBVal(FieldValue)
                End If
                Exit Sub
            End If
            ' This check runs for each picker visited before a match: when FieldName is the column
            ' FormFormID returns, that picker's FormID is set, or -1 for an empty value, and the
            ' loop goes on to the next picker.
            If (LCase(FormFormID()) = LCase(FieldName)) Then
                If FieldValue = "" Then
                    et.FormID = -1
                Else
                    et.FormID = DBVal(FieldValue)
                End If
            End If
        Next

        Dim rp As AxBelrovioReport.AxBelrovioReport1
        For i = 0 To BelrovioReport.Count - 1
            rp = BelrovioReport.Item(i)
            If (LCase([Property](rp.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](rp.Tag.ToString(), "Name")) = ControlName)) Then
                ' A matching report is only refreshed when its tag carries a parameter string;
                ' without one the match still ends the call, but nothing is viewed.
                If [Property](rp.Tag.ToString, "ParameterValuestring") <> "" Then
                    ' An empty Code means no record is loaded yet, so the report opens in new
                    ' mode; any code puts it in edit mode.
                    If Code = "" Then
                        rp.OperationMode = OperationModeEnum.op_New
                    Else
                        rp.OperationMode = OperationModeEnum.op_Edit
                    End If
                    Dim partsid As Integer = DBVal(GetParamterValueStr([Property](rp.Tag.ToString, "ID"), "int"))
                    ' Colons in the resolved parameter strings become ampersands before View, e.g.
                    ' "a=1:b=2" is passed as "a=1&b=2".
                    Dim parameter1 As String = Replace(GetParamterValueStr([Property](rp.Tag.ToString, "ParameterValuestring"), "string"), ":", "&")
                    Dim parameter2 As String = Replace(GetParamterValueStr([Property](rp.Tag.ToString, "InvokedValueString"), "string"), ":", "&")
                    rp.View(partsid, parameter1, parameter2)
                End If
                Exit Sub
            End If
        Next
        ' Same handling as the loop above, for the other report control type.
        For i = 0 To BelrovioReportX.Count - 1
            Dim rpx As Global.BelrovioReportX.BelrovioReport1
            rpx = BelrovioReportX.Item(i)
            If (LCase([Property](rpx.Tag.ToString(), "ColumnName")) = FieldName) AndAlso ((LCase(ControlName) = "") OrElse (LCase([Property](rpx.Tag.ToString(), "Name")) = ControlName)) Then
                If [Property](rpx.Tag.ToString, "ParameterValuestring") <> "" Then
                    If Code = "" Then
                        rpx.OperationMode = OperationModeEnum.op_New
                    Else
                        rpx.OperationMode = OperationModeEnum.op_Edit
                    End If
                    Dim partsid As Integer = DBVal(GetParamterValueStr([Property](rpx.Tag.ToString, "ID"), "int"))
                    Dim parameter1 As String = Replace(GetParamterValueStr([Property](rpx.Tag.ToString, "ParameterValuestring"), "string"), ":", "&")
                    Dim parameter2 As String = Replace(GetParamterValueStr([Property](rpx.Tag.ToString, "InvokedValueString"), "string"), ":", "&")
                    rpx.View(partsid, parameter1, parameter2)
                End If
                Exit Sub
            End If
        Next


    End Sub
    ''' <summary>
    ''' Clears only the Rules and Predicates collections; the controls themselves are not removed
    ''' here.
    ''' </summary>
    Public Sub RemoveControls()
        Rules.Clear()
        Predicates.Clear()

    End Sub
    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function ViewControls(ByVal ID As Integer) As Boolean

        Dim t As Date
        Dim i As Integer
        Dim NewHeight As Integer = Me.Height
        Dim NewWidth As Integer = Me.Width
        ' Resizing stays off while the window is sized and filled, and is switched back on only
        ' after the final size is stored in OldWidth and NormWidth.
        ResizeEnable = False
        SelectedControl = Nothing
        RemoveControls()

        If DataHub.rssqlCommon1.State <> ADORecordSetStates.adStateClosed Then DataHub.rssqlCommon1.Close()

        ' Every command index starts at -1, meaning that button has not been found; the exit index
        ' is set further down when a CMD_EXIT button turns up.
        HasToolbar = False
        CMD_EXIT_Index = -1
        CMD_CANCEL_Index = -1
        CMD_SAVE_Index = -1
        CMD_FINAL_SAVE_Index = -1
        CMD_TEMP_SAVE_Index = -1
        CMD_SEARCH_Index = -1
        CMD_NEW_Index = -1
        CMD_EDIT_Index = -1
        CMD_DELETE_Index = -1
        CMD_PRINT_Index = -1
        CMD_EVENT_Index = -1
        CMD_BACK_TO_TEMP_SAVE_Index = -1

        'Getting the ',' Sperator from System parameter
        DataHub.rssqlCommon1.Open("SELECT      Value From tblBelrovioSystemParameters WHERE     (ID = 2810)")

        ' Falls back to "/" when the system parameter row is missing.
        If DataHub.rssqlCommon1.RecordCount > 0 Then
            Seperator = DataHub.rssqlCommon1.Fields("Value").ToString()
        Else
            Seperator = "/"
        End If
        DataHub.rssqlCommon1.Close()
        '-------------------------------------------------------------------

        systemID = -1
        ' Each grid cell is 3.4 pixels; these defaults hold even when the form type row is
        ' missing, in which case systemID stays -1.
        ColWidth = 3.4
        RowHeight = 3.4

        DataHub.rssqlCommon1.Open("Select SystemID  from tblBelrovioFormType Where ID = " & ID)
        If DataHub.rssqlCommon1.RecordCount > 0 Then
            ColWidth = 3.4
            RowHeight = 3.4
            systemID = DBVal(DataHub.rssqlCommon1.Fields("SystemID").ToString())
        End If
        DataHub.rssqlCommon1.Close()
        '-------------------------------------------------------------------

        If DataHub.rssqlCommon1.State <> ADORecordSetStates.adStateClosed Then DataHub.rssqlCommon1.Open()

        ' The toolbar flag is set when this form type has any control of type 5 with one of the
        ' listed operation types.
        DataHub.rssqlCommon1.Open("Select ID from tblBelrovioFormControl Where FormTypeID = " & FormID & " and ControlTypeID=5 and OperationTypeID in (1, 2, 3, 4, 5, 6, 7, 8, 9, 10 , 14, 15, 16, 17, 18, 19)")
        If DataHub.rssqlCommon1.RecordCount > 0 Then HasToolbar = True

        DataHub.rssqlCommon1.Close()
        If DataHub.rssqlCommon1.State <> ADORecordSetStates.adStateClosed Then DataHub.rssqlCommon1.Open()
        ' A null IsMaster counts as master; with several master tables the alphabetically first is
        ' taken, and with none TableName is empty.
        DataHub.rssqlCommon1.Open("Select TableName from tblBelrovioTableFormRelationship Where FormTypeID = " & FormID & " and IsNull(IsMaster, 1)=1 Order by TableName")
        If DataHub.rssqlCommon1.RecordCount = 0 Then
            TableName = ""
            DataHub.rssqlCommon1.Close()
        Else
            TableName = DataHub.rssqlCommon1.Fields("TableName").ToString()
            DataHub.rssqlCommon1.Close()
        End If
        Dim ImageControlName As String = ""
        DataHub.rssqlCommon1.Open("Select name from tblBelrovioFormControl Where ControlTypeID=1005 and FormTypeID =" & ID.ToString)
        If DataHub.rssqlCommon1.RecordCount > 0 Then
            ImageControlName = DataHub.rssqlCommon1.Fields("Name").ToString()
            ' In design mode the window is snapped to whole cells, e.g. a width of 800 gives Cols
            ' = Fix(800 / 3.4) = 235 and a new width of Fix(235 * 3.4) = 799.
            If mode = OperationModeEnum.op_Design Then
                Cols = CInt(Fix(Me.Width / ColWidth))
                Rows = CInt(Fix(Me.Height / RowHeight))
                Me.Width = CInt(Fix(Cols * ColWidth))
                Me.Height = CInt(Fix(Rows * RowHeight))
            End If

        End If
        DataHub.rssqlCommon1.Close()

        ' The grid extent is the farthest column and row edge among visible controls, leaving out
        ' types 1005 and 1001; when a row is returned it overrides any Rows and Cols set above.
        DataHub.rssqlCommon1.Open("Select Max(Col + ColSpan) as Cols, Max(Row + RowSpan) as Rows from tblBelrovioFormControl Where IsNull(Visible, 1)=1 and ControlTypeID Not in (1005, 1001)  and FormTypeID = " & ID)
        If DataHub.rssqlCommon1.RecordCount > 0 Then
            Rows = Val(DataHub.rssqlCommon1.Fields("Rows").ToString())
            Cols = Val(DataHub.rssqlCommon1.Fields("Cols").ToString())

            ' The window is the grid plus expBar at the side and the ribbon on top, e.g. Cols 200
            ' gives 680 plus expBar.Width; the height never drops below 300.
            NewWidth = CInt(Fix(Cols * ColWidth)) + expBar.Width
            NewHeight = CInt(Fix(Rows * RowHeight)) + ribbonControlMain.Top + ribbonControlMain.Height

            If NewHeight < 300 Then
                NewHeight = 300
            End If
        End If
        DataHub.rssqlCommon1.Close()

        Me.Height = NewHeight
        Me.Width = NewWidth
        ' Centers on the primary screen's working area using integer division.
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - NewHeight) \ 2
        MyBase.Left = (Screen.PrimaryScreen.WorkingArea.Width - NewWidth) \ 2
        isTempSave = False

        t = Date.Now


        NumOfPrimaryKeys = 0

        ' Controls arrive in Row then Col order, joined to their bound column so each record
        ' carries the column name, identity, nullability, key and default along with the control's
        ' own fields.
        DataHub.rssqlCommon1.Open("Select tblBelrovioFormControl.*, isnull(RightToLeft,1) as HasRightToLeftLayout, isnull(Alignment,1) as Alignment, Type, " &
                          "tblBelrovioColumn.Name as ColumnName, tblBelrovioColumn.IsIdenTity, tblBelrovioColumn.IsNullable, tblBelrovioColumn.IsPrimaryKey, tblBelrovioColumn.DefaultValue " &
                          "from tblBelrovioFormControl left join tblBelrovioColumn on RelatedColumnID = tblBelrovioColumn.ID " &
                          "Where FormTypeID = " & ID & " Order by  Row, Col")

        If DataHub.rssqlCommon1.RecordCount > 0 Then

            ' frameMain is added to the form, reset to a hidden 10 by 10 panel and sent to the
            ' back before any control is loaded; its final size is copied from the first frame
            ' afterwards.
            Me.Controls.Add(frameMain)

            i = frame.Count - 1

            frameMain.Visible = False
            frameMain.Name = "shp_0"
            frameMain.Tag = ""
            frameMain.CanvasColor = SystemColors.Control
            frameMain.ColorSchemeStyle = eDotNetBarStyle.Office2007
            frameMain.Location = New System.Drawing.Point(0, 0)
            frameMain.Name = ""
            frameMain.Size = New System.Drawing.Size(10, 10)
            frameMain.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
            frameMain.Style.BackColorGradientAngle = 90
            frameMain.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
            frameMain.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
            frameMain.Style.BorderBottomWidth = 1
            frameMain.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            frameMain.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
            frameMain.Style.BorderLeftWidth = 1
            frameMain.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
            frameMain.Style.BorderRightWidth = 1
            frameMain.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
            frameMain.Style.BorderTopWidth = 1
            frameMain.Style.CornerDiameter = 4
            frameMain.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
            frameMain.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
            frameMain.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            frameMain.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
            frameMain.Text = ""

            frameMain.SendToBack()

            setWorkflowVisible(False)
            ' Tab stops on the controls already on the form are turned off before loading, and a
            ' control that rejects the change is skipped; TabOrders later runs only when at least
            ' one frame exists.
            For Each newControl As Control In Me.Controls
                Try
                    newControl.TabStop = False
                Catch ex As Exception
                End Try
            Next

            Dim cNew As Control = Nothing
            ' Each record is handed to LoadControl in turn, with the same cNew variable passed on
            ' every call.
            While Not DataHub.rssqlCommon1.EOF()
                LoadControl(DataHub.rssqlCommon1, cNew)
                DataHub.rssqlCommon1.MoveNext()
            End While

            If frame.Count > 0 Then
                frameMain.Width = CType(frame.Item(0), DevComponents.DotNetBar.Controls.GroupPanel).Width
                frameMain.Height = CType(frame.Item(0), DevComponents.DotNetBar.Controls.GroupPanel).Height
            End If
            frameMain.Top = ribbonControlMain.Top + ribbonControlMain.Height
            ' If loading made the window bigger than the computed size, it is centered again using
            ' the current size.
            If NewHeight < Me.Height OrElse NewWidth < Me.Width Then
                Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) \ 2
                MyBase.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) \ 2
            End If
        End If
        DataHub.rssqlCommon1.Close()
        If (frame.Count >= 1) Then
            TabOrders()
        End If
        ' Report and invoker connections are set only after all controls exist, since that step
        ' walks the button and report lists.
        FormsReportsConnections()

        OldWidth = Me.Width

        OldHeight = Me.Height
        NormWidth = Me.Width
        NormHeight = Me.Height
        ribbonBarInformation.Width = ribbonPanelInformation.Width
        ResizeEnable = True

        'Setting acl.
        Try
            ' Errors anywhere in this permission block are ignored, so loading continues with
            ' whatever columns were hidden up to that point.
            If DataHub.rssqlBelrovioFormSecurePositions.State = ADORecordSetStates.adStateOpen Then DataHub.rssqlBelrovioFormSecurePositions.Close()

            'Hide invisible columns.
            DataHub.rssqlBelrovioFormSecurePositions.Open("Select UserID from tblUserPermDetail Where UserID = " & UserSession.ID & " and TableName like '" & Replace(TableName, "'", "''") & "'")

            If (DataHub.rssqlBelrovioFormSecurePositions.RecordCount > 0) Then
                DataHub.rssqlBelrovioFormSecurePositions.Close()

                ' Only direct children of the form are checked. A Tag's ColumnName names the
                ' column; a control without a Tag or with an empty name is skipped.
                For Each colControl As Control In Me.Controls
                    Dim colName As String

                    If colControl.Tag Is Nothing Then Continue For

                    colName = [Property](colControl.Tag.ToString(), "ColumnName")

                    If Trim(colName) = "" Then Continue For
                    DataHub.rssqlBelrovioFormSecurePositions.Open("Select UserID from tblUserPermDetail Where UserID = " & UserSession.ID & " and TableName like '" & Replace(TableName, "'", "''") & "' and InvisibleColumnName = '" & Replace(colName, "'", "''") & "'")
                    If DataHub.rssqlBelrovioFormSecurePositions.RecordCount > 0 Then
                        colControl.Visible = False
                    End If
                    DataHub.rssqlBelrovioFormSecurePositions.Close()
                Next
            End If

            DataHub.rssqlBelrovioFormSecurePositions.Close()
        Catch ex As Exception
        End Try

        ' For each button whose ControlID is not -1, CMD_NEW places cmdLog 4 pixels to its right
        ' with the same top, height and color, and cmdProcess follows cmdLog when cmdLog is
        ' visible; otherwise CMD_EXIT anchors cmdProcess.
        For i = 0 To cmd.Count - 1

            Dim b As ButtonX = cmd.Item(i)
            Dim t1 As String = b.Tag.ToString()
            If DBVal([Property](t1, "ControlID")) <> -1 Then
                If UCase([Property](t1, "Name")) = "CMD_NEW" Then
                    cmdLog.Top = b.Top
                    cmdLog.Left = b.Left + b.Width + 4
                    cmdLog.Height = b.Height
                    cmdLog.BackColor = b.BackColor
                    If cmdLog.Visible Then
                        cmdProcess.Top = b.Top
                        cmdProcess.Left = cmdLog.Left + cmdLog.Width + 4
                        cmdProcess.Height = b.Height
                        cmdProcess.BackColor = b.BackColor
                    End If
                End If
            End If

            If DBVal([Property](t1, "ControlID")) <> -1 Then
                If UCase([Property](t1, "Name")) = "CMD_EXIT" Then
                    ' Only the exit index is recorded in this loop.
                    CMD_EXIT_Index = i

                    If cmdLog.Visible = False Then
                        cmdProcess.Top = b.Top
                        cmdProcess.Left = b.Left + b.Width + 4
                        cmdProcess.Height = b.Height
                        cmdProcess.BackColor = b.BackColor
                    End If
                End If
            End If

        Next
        Return True
    End Function
    ''' <summary>
    ''' Always reports that the form has no menu.
    ''' </summary>
    Public Function HasMenu() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' For type 25 buttons and for report controls, the tag text is passed to ReportViewerProperty
    ''' and that same variable is then stored back as the control's tag.
    ''' </summary>
    Private Sub FormsReportsConnections()

        Dim i As Integer
        Dim t1 As String

        For i = 0 To bti.Count - 1
            t1 = CType(bti.Item(i), ButtonItem).Tag.ToString
            ' Operation type 11 calls InvokerCommandProperty with the index in bti, type 25 goes
            ' through ReportViewerProperty, and other types are left alone.
            If DBVal([Property](t1, "OperationTypeID")) = 11 Then
                InvokerCommandProperty(i)
            ElseIf DBVal([Property](t1, "OperationTypeID")) = 25 Then
                ReportViewerProperty(t1)
                CType(bti.Item(i), ButtonItem).Tag = t1
            End If
        Next

        For i = 0 To cmd.Count - 1
            t1 = CType(cmd.Item(i), System.Windows.Forms.Control).Tag.ToString
            ' Here InvokerCommandProperty receives the index within cmd, the same kind of index
            ' passed for bti above.
            If DBVal([Property](t1, "OperationTypeID")) = 11 Then
                InvokerCommandProperty(i)
            ElseIf DBVal([Property](t1, "OperationTypeID")) = 25 Then
                ReportViewerProperty(t1)
                CType(cmd.Item(i), System.Windows.Forms.Control).Tag = t1
            End If
        Next

        For i = 0 To BelrovioReport.Count - 1
            t1 = CType(BelrovioReport.Item(i), AxBelrovioReport.AxBelrovioReport1).Tag.ToString
            ' Report controls are processed unless their IsBrowser property is 1.
            If DBVal([Property](t1, "IsBrowser")) <> 1 Then
                ReportViewerProperty(t1)
                CType(BelrovioReport.Item(i), AxBelrovioReport.AxBelrovioReport1).Tag = t1
            End If
        Next

        For i = 0 To BelrovioReportX.Count - 1
            t1 = CType(BelrovioReportX.Item(i), Global.BelrovioReportX.BelrovioReport1).Tag.ToString
            If DBVal([Property](t1, "IsBrowser")) <> 1 Then
                ReportViewerProperty(t1)
                CType(BelrovioReportX.Item(i), Global.BelrovioReportX.BelrovioReport1).Tag = t1
            End If
        Next

    End Sub

#End Region


End Class
End Namespace
