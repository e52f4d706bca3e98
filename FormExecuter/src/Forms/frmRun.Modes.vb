Option Strict Off
Option Explicit On

Imports FormExecuter.Classes.Util

Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form
#Region "Variables"
#End Region

#Region "HandleOperationMode"

    ''' <summary>
    ''' Decides which buttons in bti (toolbar items) and cmd (command buttons) are enabled, keyed by
    ''' the OperationTypeID stored in each button's Tag. There are three stages. First, a temp save
    ''' whose Code control already holds a value disables the save operations and returns early.
    ''' Next, the save operations follow whether every required control has a value. Last, a
    ''' finalized master form locks nearly everything.
    ''' </summary>
    Private Sub EnableDisableSaveButtons()
        Dim i As Integer
        Dim p_bolEnable As Boolean

        ' Under coding method 5 the Code check applies only in Edit mode on a record that FillData
        ' marked as final saved. In any other mode the method goes straight to the required-field
        ' scan.
        If CodingMethodTypeID = 5 Then

            If formMode = FormStatus.Edit AndAlso IsFormFinalSaved Then
                If isTempSave Then
                    Code = ""
                    Dim c As Control = ControlWhoseColumnName("Code")
                    If c IsNot Nothing Then
                        ' The Code control counts as filled unless its value is "", "''" or "-1".
                        ' Those three values are all treated as empty.
                        If ControlValue(DBVal([Property](c.Tag, "ControlID"))) <> "" AndAlso _
                        ControlValue(DBVal([Property](c.Tag, "ControlID"))) <> "''" AndAlso _
                        ControlValue(DBVal([Property](c.Tag, "ControlID"))) <> "-1" Then
                            ' Code serves only as a flag here. Any non-empty text marks that the
                            ' Code control has a value.
                            Code = "Code"
                        End If
                    End If
                    If Not Code = "" Then
                        For i = 0 To bti.Count - 1
                            Dim btntem As DevComponents.DotNetBar.ButtonItem = bti(i)
                            Select Case DBVal([Property](btntem.Tag, "OperationTypeID"))
                                Case 5, 6, 7, 17, 18, 19, 14
                                    btntem.Enabled = False
                            End Select
                        Next
                        For i = 0 To cmd.Count - 1
                            Dim cmdtem As DevComponents.DotNetBar.ButtonX = cmd(i)
                            Select Case DBVal([Property](cmdtem.Tag, "OperationTypeID"))
                                Case 5, 6, 7, 17, 18, 19, 14
                                    cmdtem.Enabled = False
                            End Select
                        Next
                        ' Returning here skips the required-field scan and the finalized-master
                        ' locking below. Save types 5, 6, 7, 14, 17, 18 and 19 stay disabled, and
                        ' no other button is changed.
                        Exit Sub
                    End If
                End If
            End If
        Else
            ' Outside coding method 5 this check runs in every formMode whenever isTempSave is
            ' set.
            If isTempSave Then
                Code = ""
                Dim c As Control = ControlWhoseColumnName("Code")
                If c IsNot Nothing Then
                    If ControlValue(DBVal([Property](c.Tag, "ControlID"))) <> "" AndAlso _
                    ControlValue(DBVal([Property](c.Tag, "ControlID"))) <> "''" AndAlso _
                    ControlValue(DBVal([Property](c.Tag, "ControlID"))) <> "-1" Then
                        Code = "Code"
                    End If
                End If
                If Not Code = "" Then
                    For i = 0 To bti.Count - 1
                        Dim btntem As DevComponents.DotNetBar.ButtonItem = bti(i)
                        Select Case DBVal([Property](btntem.Tag, "OperationTypeID"))
                            ' Unlike the method-5 path, this path also enables operation type 16.
                            Case 16
                                btntem.Enabled = True
                            Case 5, 6, 7, 17, 18, 19, 14
                                btntem.Enabled = False
                        End Select
                    Next
                    For i = 0 To cmd.Count - 1
                        Dim cmdtem As DevComponents.DotNetBar.ButtonX = cmd(i)
                        Select Case DBVal([Property](cmdtem.Tag, "OperationTypeID"))
                            Case 16
                                cmdtem.Enabled = True
                            Case 5, 6, 7, 17, 18, 19, 14
                                cmdtem.Enabled = False
                        End Select
                    Next
                    Exit Sub
                End If
            End If
        End If
        ' Starts as enabled. The scan below clears it at the first required control found empty.
        p_bolEnable = True
        Dim ctrlCurrent As Control

        ' Me.Controls holds only the form's direct children, so controls nested inside containers
        ' are not checked here.
        For Each ctrlCurrent In Me.Controls
            ' A missing Tag is replaced by "" so that ToString does not fail. The control is then
            ' skipped as untagged.
            If ctrlCurrent.Tag Is Nothing Then
                ctrlCurrent.Tag = ""
            End If
            If ctrlCurrent.Tag.ToString() <> "" Then
                If DBVal([Property](ctrlCurrent.Tag, "IsBrowser")) <> 1 Then
                    ' A control is required when it is neither nullable nor identity. Browser
                    ' controls are skipped. During a temp save the Code column is exempt, because
                    ' it was handled above.
                    If (DBVal([Property](ctrlCurrent.Tag, "IsNullable")) <> 1 AndAlso _
                   DBVal([Property](ctrlCurrent.Tag, "IsIdentity")) <> 1) AndAlso _
                   Not (isTempSave AndAlso [Property](ctrlCurrent.Tag, "ColumnName") = "Code") Then

                        Dim vntID As String = ""
                        Dim vntValue As String = "''"
                        Dim vntDesc As String = ""
                        Dim vntDescValue As String = "''"
                        ' isControlNull is consulted only for controls where getValueOfControl
                        ' returns True.
                        Dim res As Boolean = getValueOfControl(ctrlCurrent, vntID, vntValue, vntDesc, vntDescValue)
                        If res = True Then
                            If isControlNull(ctrlCurrent) Then
                                p_bolEnable = False
                                ' One empty required control is enough to disable saving, so the
                                ' scan stops here.
                                Exit For
                            End If
                        End If
                    End If
                End If
            End If
        Next ctrlCurrent

        ' Operation type 14 is not in this list, so its button keeps whatever state it already
        ' had.
        For i = 0 To bti.Count - 1
            Dim btntem As DevComponents.DotNetBar.ButtonItem = bti(i)
            Select Case DBVal([Property](btntem.Tag, "OperationTypeID"))
                Case 5, 6, 7, 17, 18, 19
                    btntem.Enabled = p_bolEnable
            End Select
        Next
        For i = 0 To cmd.Count - 1
            Dim cmdtem As DevComponents.DotNetBar.ButtonX = cmd(i)
            Select Case DBVal([Property](cmdtem.Tag, "OperationTypeID"))
                Case 5, 6, 7, 17, 18, 19
                    cmdtem.Enabled = p_bolEnable
            End Select
        Next
        ' Type 140 is enabled when at least one control is non-empty. Only the first such toolbar
        ' item is set, and cmd buttons are not checked for it.
        For i = 0 To bti.Count - 1
            Dim btntem As DevComponents.DotNetBar.ButtonItem = bti(i)
            If DBVal([Property](btntem.Tag, "OperationTypeID")) = 140 Then
                btntem.Enabled = (Not IsAllControlsEmpty())
                Exit For
            End If
        Next i
        ' Runs after the enabling above, so it overrides it. For a finalized master every button
        ' except operation types 4, 9 and 15 is disabled, and every input control becomes
        ' read-only or disabled.
        If IsFinalizedMasterForm Then
            For i = 0 To bti.Count - 1
                Dim btntem As DevComponents.DotNetBar.ButtonItem = bti(i)
                ' The empty Then branch leaves types 4, 9 and 15 as they are.
                If (DBVal([Property](btntem.Tag, "OperationTypeID")) = 4 OrElse DBVal([Property](btntem.Tag, "OperationTypeID")) = 9) OrElse DBVal([Property](btntem.Tag, "OperationTypeID")) = 15 Then
                Else
                    btntem.Enabled = False
                End If
            Next
            For i = 0 To cmd.Count - 1
                Dim cmdtem As DevComponents.DotNetBar.ButtonX = cmd(i)
                If (DBVal([Property](cmdtem.Tag, "OperationTypeID")) = 4 OrElse DBVal([Property](cmdtem.Tag, "OperationTypeID")) = 9) OrElse DBVal([Property](cmdtem.Tag, "OperationTypeID")) = 15 Then
                Else
                    cmdtem.Enabled = False
                End If
            Next
            For i = 0 To txt.Count - 1
                Dim txttem As TextBox = txt(i)
                txttem.ReadOnly = True
            Next

            ' txl boxes are made both read-only and disabled, whereas txt boxes are only made
            ' read-only.
            For i = 0 To txl.Count - 1
                Dim txltem As TextBox = txl(i)
                txltem.ReadOnly = True
                txltem.Enabled = False
            Next

            For i = 0 To slt.Count - 1
                slt(i).Enabled = False
            Next
            For i = 0 To rdo.Count - 1
                rdo(i).Enabled = False
            Next
            For i = 0 To ppk.Count - 1
                ppk(i).Enabled = False
            Next
            For i = 0 To dat.Count - 1
                Dim datteam As AxBriveVia.AxBelrovioDate = dat(i)
                datteam.Locked = True
                datteam.Enabled = False
            Next
            For i = 0 To cmb.Count - 1
                Dim cmbtem As ComboBox = cmb(i)
                ' DropDownList removes the editable text part before the combo box is disabled.
                cmbtem.DropDownStyle = ComboBoxStyle.DropDownList
                cmbtem.Enabled = False
            Next

            For i = 0 To tim.Count - 1
                tim(i).Enabled = False
            Next

            For i = 0 To dur.Count - 1
                dur(i).Enabled = False
            Next

            For i = 0 To cur.Count - 1
                cur(i).Enabled = False
            Next

            For i = 0 To chk.Count - 1
                chk(i).Enabled = False
            Next

            For i = 0 To chkslt.Count - 1
                chkslt(i).Enabled = False
            Next
        End If

    End Sub
    ''' <summary>
    ''' Clears the controls for a new record and switches to Add mode. formMode must be set before
    ''' EnableDisableSaveButtons, which reads it. Always returns True.
    ''' </summary>
    Private Function GotoNewMode() As Boolean
        ClearControls(FormStatus.Add)

        formMode = FormStatus.Add
        DisableControls()
        EnableDisableSaveButtons()
        CheckRules(Nothing)
        FocusToFirstControl()
        Return True
    End Function
    ''' <summary>
    ''' Same sequence as GotoNewMode, but for the idle state, with FormStatus.None. Always returns
    ''' True.
    ''' </summary>
    Private Function GotoIdleMode() As Boolean
        ClearControls(FormStatus.None)

        formMode = FormStatus.None
        DisableControls()
        EnableDisableSaveButtons()
        CheckRules(Nothing)
        FocusToFirstControl()
        Return True
    End Function
    Private Sub FocusToFirstControl()      'FocusToFirst Editable Control
        ' Any failure to focus is swallowed, including a Nothing control or one that cannot take
        ' focus.
        Try
            minTabIndexControl.Focus()
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Loads the record selected by WhereClause. On success the form enters Edit mode. If no row is
    ''' found, the form drops to FormStatus.None and the function returns False.
    ''' </summary>
    Private Function GotoEditMode(ByVal WhereClause As String) As Boolean
        Dim reCopy As Boolean = False
        ' Stored before loading, so CurWhereClause holds the new clause even when the load fails.
        CurWhereClause = WhereClause
        If Not reCopy Then
            ClearControls(FormStatus.Edit)
            If FillData(WhereClause) Then
                formMode = FormStatus.Edit
                CopyToControls()
                DisableControls()
                CheckRules(Nothing)
                Return True
            Else
                formMode = FormStatus.None
                DisableControls()
                CheckRules(Nothing)
                Return False
            End If
        Else
            formMode = FormStatus.Edit
            CopyToControls()
            DisableControls()
            CheckRules(Nothing)
            Return True
        End If

    End Function
    ''' <summary>
    ''' Copies the matching row into the controls and refreshes the form's state from it. Along the
    ''' way it sets IsFormFinalSaved, reads OldParentID, reruns the embedded reports, and, when
    ''' HasImage is set, loads the attached picture. Only the first query decides the return value,
    ''' and later steps never change it.
    ''' </summary>
    Private Function FillData(ByVal WhereClause As String) As Boolean
        Dim ret As Boolean = False
        Dim i As Integer
        ' Reset first so that a record without Code does not inherit the flag from the previously
        ' loaded record.
        IsFormFinalSaved = False
        ' A clause ending in "=" has no value to match, for example "ID=" when no ID is set, so no
        ' query is run.
        If (WhereClause = "" OrElse TableName = "") OrElse Strings.Right(WhereClause, 1) = "=" Then
            Return False
        End If
        Using rsCommon As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1 'Read For MDI
            With rsCommon
                If .State = FormExecuter.Classes.ADORecordSetStates.adStateOpen Then
                    .Close()
                End If
                ' Fields are read from the current row only. The loop below never moves the
                ' recordset.
                .Open("Select * from " & TableName & " Where " & WhereClause)
                If .RecordCount > 0 Then
                    For i = 0 To .Fields().Count - 1
                        CopyToControls(.Fields()(i).ColumnName.ToString(), (.Fields(i)).ToString(), "")
                        ' The column name is compared case-insensitively. Under coding method 5,
                        ' Code "A12" sets IsFormFinalSaved, while Code "" leaves it False.
                        If UCase(.Fields()(i).ColumnName) = "CODE" AndAlso (.Fields(i)).ToString() <> "" AndAlso Not IsFormFinalSaved AndAlso CodingMethodTypeID = 5 Then
                            IsFormFinalSaved = True
                        End If
                    Next
                    ret = True
                Else
                    ret = False
                End If
                .Close()
            End With
        End Using

        Using rsCommon As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1 'Read For MDI
            With rsCommon
                If .State = FormExecuter.Classes.ADORecordSetStates.adStateOpen Then
                    .Close()
                End If
                ' ParentID is queried only when the column metadata lists a ParentID column for
                ' TableName. Otherwise OldParentID becomes 0.
                .Source = "select ID from tblBelrovioColumn where TableName='" & Replace(TableName, "'", "''") & "' and Name='ParentID'"
                .Open()
                If .RecordCount > 0 Then

                    .Close()
                    .Source = "select ParentID from " & TableName & " where  " & WhereClause
                    .Open()
                    If .RecordCount > 0 Then
                        ' When no row matches, OldParentID keeps its previous value.
                        OldParentID = DBVal((.Fields("ParentID").ToString()))
                    End If
                    .Close()

                Else

                    .Close()
                    OldParentID = 0
                End If

            End With
        End Using
        ' Each non-browser report with a parameter string is shown again. A non-empty Code selects
        ' op_Edit, otherwise op_New.
        For i = 0 To BelrovioReport.Count - 1
            If DBVal([Property](DirectCast(BelrovioReport(i), AxBelrovioReport.AxBelrovioReport1).Tag.ToString(), "IsBrowser")) <> 1 Then
                If [Property](DirectCast(BelrovioReport(i), AxBelrovioReport.AxBelrovioReport1).Tag.ToString(), "ParameterValuestring") <> "" Then
                    If Code <> "" Then
                        DirectCast(BelrovioReport(i), AxBelrovioReport.AxBelrovioReport1).OperationMode = OperationModeEnum.op_Edit
                    Else
                        DirectCast(BelrovioReport(i), AxBelrovioReport.AxBelrovioReport1).OperationMode = OperationModeEnum.op_New
                    End If
                    Dim lngReportID As Integer = DBVal(GetParamterValueStr([Property](DirectCast(BelrovioReport(i), AxBelrovioReport.AxBelrovioReport1).Tag.ToString(), "ID"), "int"))
                    ' Colons become "&" before View. For example, "A=1:B=2" becomes "A=1&B=2".
                    Dim strParamterValueString As String = Replace(GetParamterValueStr([Property](DirectCast(BelrovioReport(i), AxBelrovioReport.AxBelrovioReport1).Tag.ToString(), "ParameterValuestring"), "string"), ":", "&")
                    Dim strInvokedValueString As String = Replace(GetParamterValueStr([Property](DirectCast(BelrovioReport(i), AxBelrovioReport.AxBelrovioReport1).Tag.ToString(), "InvokedValueString"), "string"), ":", "&")
                    DirectCast(BelrovioReport(i), AxBelrovioReport.AxBelrovioReport1).View(lngReportID, strParamterValueString, strInvokedValueString)
                    'Call all from DatahubReport frame work
                End If
            End If
        Next
        ' Same steps as the loop above, for the second report control type.
        For i = 0 To Me.BelrovioReportX.Count - 1
            If DBVal([Property](DirectCast(Me.BelrovioReportX(i), Global.BelrovioReportX.BelrovioReport1).Tag.ToString(), "IsBrowser")) <> 1 Then
                If [Property](DirectCast(Me.BelrovioReportX(i), Global.BelrovioReportX.BelrovioReport1).Tag.ToString(), "ParameterValuestring") <> "" Then
                    If Code <> "" Then
                        DirectCast(Me.BelrovioReportX(i), Global.BelrovioReportX.BelrovioReport1).OperationMode = OperationModeEnum.op_Edit
                    Else
                        DirectCast(Me.BelrovioReportX(i), Global.BelrovioReportX.BelrovioReport1).OperationMode = OperationModeEnum.op_New
                    End If

                    Dim lngReportID As Integer = DBVal(GetParamterValueStr([Property](DirectCast(Me.BelrovioReportX(i), Global.BelrovioReportX.BelrovioReport1).Tag.ToString(), "ID"), "int"))
                    Dim strParamterValueString As String = Replace(GetParamterValueStr([Property](DirectCast(Me.BelrovioReportX(i), Global.BelrovioReportX.BelrovioReport1).Tag.ToString(), "ParameterValuestring"), "string"), ":", "&")
                    Dim strInvokedValueString As String = Replace(GetParamterValueStr([Property](DirectCast(Me.BelrovioReportX(i), Global.BelrovioReportX.BelrovioReport1).Tag.ToString(), "InvokedValueString"), "string"), ":", "&")
                    DirectCast(Me.BelrovioReportX(i), Global.BelrovioReportX.BelrovioReport1).View(lngReportID, strParamterValueString, strInvokedValueString)
                    'Call all from DatahubReport frame work
                End If
            End If
        Next

        Dim s_CurrentFormData As String = ""
        Dim val As String = ""
        For j As Integer = 0 To BelrovioCWork.Count - 1
            Dim ctrl As Control = ControlWhoseColumnName("ID")
            If Not ctrl Is Nothing Then
                getValueOfControl(ctrl, s_CurrentFormData, val, val, val)
            End If
        Next j
        ' Without HasImage the function returns here, leaving picture and btiMedia unchanged.
        If Not HasImage Then Return ret

        Dim hasMainImage As Boolean = False
        ' Attachments are keyed by FormTypeID = FormID and by FormID = the value of the ID column
        ' control. With no ID control, no image work is done.
        Dim _ctrlOdName As Control = ControlWhoseColumnName("ID")
        If _ctrlOdName Is Nothing Then Return ret
        getValueOfControl(_ctrlOdName, s_CurrentFormData, val, val, val)

        Using rsCommon As FormExecuter.Classes.ADORecordSet = DataHub.rssqlCommon1
            With rsCommon
                If .State = FormExecuter.Classes.ADORecordSetStates.adStateOpen Then .Close()
                ' hasMainImage is True when at least one attachment for this record has FileData.
                .Source = "select * from tblBelrovioFormAttachment where FileData is not null and FormTypeID=" & FormID & " and FormID=" & DBVal(s_CurrentFormData)
                .Open()

                If Not .RecordCount <= 0 Then
                    hasMainImage = True
                End If
                .Close()
                .Source = "select * from tblBelrovioFormAttachment where FormTypeID=" & FormID & " and FormID=" & DBVal(s_CurrentFormData)
                .Open()
                ' btiMedia turns red when any attachment exists for the record, with or without
                ' data. Otherwise it shows the blue (33, 93, 198).
                If Not .RecordCount <= 0 Then
                    btiMedia.ForeColor = Color.Red
                Else
                    btiMedia.ForeColor = Color.FromArgb(33, 93, 198)
                End If
                .Close()
            End With
        End Using
        Dim byt() As Byte
        Dim sqlCmdShow As New SqlClient.SqlCommand
        Dim sqlConnShow As SqlClient.SqlConnection = Nothing
        sqlConnShow = New SqlClient.SqlConnection(ConnectionString)
        sqlCmdShow.Connection = sqlConnShow
        sqlCmdShow.CommandText = "select FileData,FileName from tblBelrovioFormAttachment where FileData is not null and FormTypeID=" & FormID & " and FormID=" & DBVal(s_CurrentFormData)
        Dim rdrShow As SqlClient.SqlDataReader = Nothing
        Try
            sqlConnShow.Open()
            rdrShow = sqlCmdShow.ExecuteReader
            ' Only the first attachment row that has data is read.
            rdrShow.Read()
            Dim oldImage As System.Drawing.Image = picture.Image
            If hasMainImage = True Then
                'READ AND SHOW MAIN FILE DATA
                byt = DirectCast(rdrShow.Item(0), Byte()) 'Save FileFromServer TO Temp Folder
                ' GetTempFileName creates an empty file, which is renamed by appending the stored
                ' FileName. For example, "tmp1A2B.tmp" with "scan.jpg" becomes "tmp1A2Bscan.jpg"
                ' in the same folder.
                Dim inf As New IO.FileInfo(IO.Path.GetTempFileName())
                Dim strFilePath As String = IO.Path.GetDirectoryName(inf.FullName) & "\" & IO.Path.GetFileNameWithoutExtension(inf.FullName) & CStr(rdrShow.Item(1))
                Try
                    IO.File.Move(inf.FullName, strFilePath)
                Catch ex As Exception

                End Try
                ' FileMode.Create writes the data to the new path whether or not the Move above
                ' succeeded.
                Dim fs As New IO.FileStream(strFilePath, IO.FileMode.Create)
                fs.Write(byt, 0, byt.Length)
                fs.Close()

                ' Copying into a new Bitmap lets the loaded image be disposed, which releases the
                ' file so that Delete below can remove it.
                Using img As System.Drawing.Image = System.Drawing.Image.FromFile(strFilePath)
                    picture.Image = New System.Drawing.Bitmap(img)
                End Using
                IO.File.Delete(strFilePath)
            Else
                'NO FILE HERE - DO NOTHING
                picture.Image = Nothing
            End If
            ' The previous image is disposed only after picture holds its replacement or Nothing.
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Finally
            ' The reader and connection are closed even when reading, writing or loading the file
            ' throws.
            If rdrShow IsNot Nothing Then rdrShow.Close()
            sqlConnShow.Close()
        End Try
        Return ret
    End Function


#End Region

End Class
End Namespace
