' This partial of the run-time form declares the structures and enums used for rules, predicates,
' process steps and account lookup, and wires the value-change handlers of its input controls.
' Most handlers keep one order: refresh the save buttons, push values with CopyToControls, then
' run CheckRules on the sending control, sometimes moving focus on with a simulated Tab key. The
' browser-report double-click handler may save a new record and switch to edit mode before letting
' the report act. Two helpers step to the previous or next employee that has an ordinance record.
Imports FormExecuter.Classes

Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form

    '--- For Derived Tables

    Private Shared Semaphore_AssignFields As Boolean = False
    ''' <summary>
    ''' Shared, so one value is seen by every frmRun instance rather than kept per form.
    ''' </summary>
    Private Shared Semaphore_CheckRules As Boolean = False

#Region "classes & structures..."

    Structure Pos
        Dim PositionID As Integer
        Dim FlagFirstPeriod As Boolean
    End Structure

    Structure AccountStruct
        Dim ID As Integer
        Dim LocationID As Integer
        Dim TimeID As Integer
    End Structure

    Public Enum FormActionsEnum
        faView = 0
        faNew = 1
        faEdit = 2
        faDelete = 3
        faSearch = 4
        faTempSave = 5
        faFinalSave = 6
        faBackToTempSave = 7
        faSave = 8
        faPrint = 9
        faEvents = 10
        faOtherCommand = 11

        faAllocateNumber = 21
    End Enum

    ''' <summary>
    ''' op_Design gets 0 and op_Run gets 1 by implicit numbering, so op_Run and op_Edit hold the
    ''' same value and compare equal.
    ''' </summary>
    Private Enum OperationModeEnum
        op_Design
        op_Run
        op_New = -1
        op_Edit = 1
    End Enum

    ''' <summary>
    ''' Type says whether Equation is run as a stored procedure or evaluated as an equation, using
    ''' RuleStructEnum's values 1 and 2.
    ''' </summary>
    Structure AssignmentStruct
        Dim Sequence As Long
        Dim Name As String
        Dim Equation As String
        Dim Type As RuleStructEnum
    End Structure

    Structure PredicateStruct
        Dim PredicateID As Integer
        Dim Title As String
        Dim Predicate As String
        Dim isStoredProcedure As Boolean
        Dim ActivationControlArray As ArrayList  ' Conatins items of type string         ' عناصري که با تغییر آنها باید شرط محاسبه گردد
        Dim TargetControlArray As ArrayList  ' Conatins items of type AffectStruct     ' عناصري که با تغییر آنها باید مقداري گرفته شود
        Dim CheckOnForm As Boolean
        Dim Result As Boolean
    End Structure

    Enum RuleStructEnum
        rt_SP = 1
        rt_Equation = 2
    End Enum

    ''' <summary>
    ''' A condition alternative is given either as a MinValue to MaxValue range or as a text
    ''' AbsoluteValue.
    ''' </summary>
    Structure ProcessConditionAlternatives
        Dim Description As String
        Dim MinValue As Double
        Dim MaxValue As Double
        Dim AbsoluteValue As String
    End Structure

    Structure processNext
        Dim ProcessStepID As Integer
        Dim NextProcessStepID As Integer
        Dim EntryConditionID As Integer
        Dim Sequence As Integer
        Dim ConditionDesc As String
        Dim ConditionTypeID As Integer
        Dim ConditionQueryStr As String
        Dim ConditionAlternatives As ProcessConditionAlternatives
        Dim ISHas As Boolean
    End Structure

    ''' <summary>
    ''' Each entry says how one control should look once a predicate is evaluated;
    ''' PredicateStruct.TargetControlArray holds these.
    ''' </summary>
    Public Structure AffectStruct
        Dim TargetControl As Control
        Dim Visiblity As Boolean
        Dim Enability As Boolean
        Dim Clickability As Boolean
    End Structure

    ''' <summary>
    ''' No is 2, not 0, so converting either member to Boolean gives True.
    ''' </summary>
    Enum enumYesNo
        Yes = 1
        No = 2
    End Enum

#End Region

    ''' <summary>
    ''' Runs only for reports whose tag sets IsBrowser to "1"; setting cancel to True stops the
    ''' report's own double-click action.
    ''' </summary>
    Private Sub BelrovioReportX_myDblClick(ByVal sender As Object, ByRef cancel As Boolean)
        Dim I As Integer = -1
        Dim isWrite As Boolean = False
        Dim RepX As BelrovioReportX.BelrovioReport1 = sender
        If Classes.Util.Property(RepX.Tag, "IsBrowser") = "1" Then
            If formMode = Classes.Util.FormStatus.Add Then
                isWrite = False
                For I = 0 To bti.Count - 1
                    With CType(bti(I), DevComponents.DotNetBar.ButtonItem)
                        If DBVal(Classes.Util.Property(.Tag, "OperationTypeID")) = 5 OrElse _
                           DBVal(Classes.Util.Property(.Tag, "OperationTypeID")) = 6 OrElse _
                           DBVal(Classes.Util.Property(.Tag, "OperationTypeID")) = 17 OrElse _
                           DBVal(Classes.Util.Property(.Tag, "OperationTypeID")) = 18 Then
                            isWrite = True
                            Exit For
                        End If
                    End With
                Next
                ' A new record with no such button cannot be saved, so the action is cancelled.
                If isWrite = False Then
                    cancel = True
                Else
                    If Save(CType(bti(I), DevComponents.DotNetBar.ButtonItem)) = False Then
                        cancel = True
                    Else
                        ' After a successful save the form reopens the record in edit mode, and
                        ' SavedByUser is cleared because the user did not press save.
                        GotoEditMode(CurWhereClause)
                        Me.SavedByUser = False
                        cancel = False
                    End If
                End If
            Else
                cancel = False
            End If
            ' Runs whether or not the action was cancelled, as long as the report is a browser.
            CopyToControls()
        End If
    End Sub

    Private Sub setWorkflowVisible(ByVal doVisible As Boolean)
        btiWorkflow.Visible = doVisible
        btiWorkflowHistory.Visible = doVisible
        btiResponse.Visible = doVisible
        Me.expBarGroupItemWorkflow.Visible = doVisible
    End Sub

    Private Sub slt_Change(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurCommand As String = ""
        Dim slt As AxBriveVia.AxBelrovioSelector = sender
        EnableDisableSaveButtons()
        ' For accounting views the account's location and time are looked up first and copied into
        ' their controls, so the general copy and rule check below see them.
        If isAccountingView(slt.ViewMajor) Then
            getAccountIDLocationTime(slt.ID)
            CopyToControls("AccountLocationID", Account.LocationID.ToString, "")
            CopyToControls("AccountTimeID", Account.TimeID.ToString, "")
        End If
        CopyToControls()
        CheckRules(slt)
        ' Focus moves on only when the selector holds a value, leaving an emptied selector
        ' focused.
        If Not slt.IsNull Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub dat_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        EnableDisableSaveButtons()
        Dim dat As AxBriveVia.AxBelrovioDate = sender
        CopyToControls()
        CheckRules(dat)
        If Not dat.IsNull() Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EnableDisableSaveButtons()
        Dim chk As DevComponents.DotNetBar.Controls.CheckBoxX = sender
        CopyToControls()
        CheckRules(chk)
        ' Unlike the selector and date handlers, the check box always tabs on, even when cleared.
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Typing only refreshes the save buttons; copying values and checking rules wait for
    ''' gmy_Leave.
    ''' </summary>
    Private Sub gmy_Change(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EnableDisableSaveButtons()
    End Sub

    Private Sub dur_Change(ByVal sender As Object, ByVal e As System.EventArgs)
        EnableDisableSaveButtons()
    End Sub

    Private Sub dur_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dur As AxBriveVia.AxBelrovioDuration = sender
        CopyToControls()
        CheckRules(dur)
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' As with gmy and dur, copying and rules wait for the Leave event.
    ''' </summary>
    Private Sub tim_Change(ByVal sender As Object, ByVal e As System.EventArgs)
        EnableDisableSaveButtons()

    End Sub

    Private Sub tim_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tim As AxBriveVia.AxBelrovioTime = sender
        CopyToControls()
        CheckRules(tim)
    End Sub

    Private Sub gmy_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim gmy As AxBriveVia.AxBelrovioCurrency = sender
        CopyToControls()
        CheckRules(gmy)
        ' A currency value may feed the master picker's filter, so its where clause is rebuilt
        ' after the rules run.
        UpdateWClauseMasterPicker()
    End Sub

    Private Sub txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txt As DevComponents.DotNetBar.Controls.TextBoxX = sender
        CopyToControls()
        CheckRules(txt)
    End Sub

    Private Sub frmRun_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub datToday_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Returns the ID of the preceding employee among those with ordinance records, or -1 when
    ''' there is none.
    ''' </summary>
    Private Function getPrevEmployee(ByVal eID As Integer) As Integer
        Dim sql As String
        Using rs1 As Classes.ADORecordSet = DataHub.rssqlCommon1
            With rs1
                ' Finds employees whose code is not numeric (a null code counts as numeric); if
                ' there are none, codes can be ordered as integers.
                .Open("Select * from tblEmployee Where IsNumeric(IsNull(Code, '1'))=0")
                If .RecordCount <= 0 Then
                    .Close()
                    ' Example: if eID's code is 105, this picks the ordinance employee with the
                    ' highest code below 105; if eID has no code, the bound falls back to -1.
                    .Open("Select Top 1 ID from tblEmployee Where convert(int, code) < IsNull((Select x.Code from tblEmployee x where x.ID=" & eID.ToString & "), -1) and ID in (Select t.EmployeeID from tblHROrdinance t) Order by convert(int, code) desc")
                    If .RecordCount > 0 Then Return DBVal(.Fields("ID").ToString)
                    Return -1
                Else
                    .Close()
                    ' With some codes not numeric, order falls back to ID, and only ordinance rows
                    ' with a code count.
                    .Open("Select Top 1 ID from tblEmployee Where ID < " & eID.ToString & " and ID in (Select t.EmployeeID from tblHROrdinance t where t.Code is Not Null) Order by ID desc")
                    If .RecordCount > 0 Then Return DBVal(.Fields("ID").ToString)
                    Return -1
                End If
            End With
        End Using
    End Function

    ''' <summary>
    ''' Mirror of getPrevEmployee: same branch choice, with "&gt;" and ascending order in place of
    ''' "&lt;" and descending.
    ''' </summary>
    Private Function getNextEmployee(ByVal eID As Integer) As Integer
        Dim sql As String
        Using rs1 As Classes.ADORecordSet = DataHub.rssqlCommon1
            With rs1
                .Open("Select * from tblEmployee Where IsNumeric(IsNull(Code, '1'))=0")
                If .RecordCount <= 0 Then
                    .Close()
                    ' If eID has no code, the -1 fallback makes this return the employee with the
                    ' lowest non-negative code.
                    .Open("Select Top 1 ID from tblEmployee Where convert(int, code) > IsNull((Select x.Code from tblEmployee x where x.ID=" & eID.ToString & "), -1) and ID in (Select t.EmployeeID from tblHROrdinance t) Order by convert(int, code)")
                    If .RecordCount > 0 Then Return DBVal(.Fields("ID").ToString)
                    Return -1
                Else
                    .Close()
                    .Open("Select Top 1 ID from tblEmployee Where ID > " & eID.ToString & " and ID in (Select t.EmployeeID from tblHROrdinance t where t.Code is Not Null) Order by ID")
                    If .RecordCount > 0 Then Return DBVal(.Fields("ID").ToString)
                    Return -1
                End If
            End With
        End Using
    End Function

#Region "btiFirstEmployee Events"

    ''' <summary>
    ''' Returns False at once; ViewName is never read.
    ''' </summary>
    Private Function HasLocationTime(ByVal ViewName As String) As Boolean
        Return False
        Dim RS As Classes.ADORecordSet
    End Function

#End Region

End Class

End Namespace
