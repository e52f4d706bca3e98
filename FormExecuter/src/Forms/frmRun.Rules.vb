Imports System.Math
Imports System.Data.SqlTypes
Imports System.Data
Imports System.Data.SqlClient

Imports System.Data.SqlClient.SqlConnection
Imports PersianDate
Imports System.Windows.Forms
Imports FormExecuter.Classes
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar


Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form

#Region " Checking Rules "
    ''' <summary>
    ''' Fills three properties of a report viewer's tag string from metadata: its FormTypeID, an
    ''' InvokedValueString and a ParameterValueString. It looks up the form type whose search report
    ''' is the viewer's report. It then pairs this form's controls with the report's parameters, and
    ''' with the other form's controls, through column relations. It always returns True; a missing
    ''' report or form type only leaves the matching strings empty.
    ''' </summary>
    Private Function ReportViewerProperty(ByVal vwr_tag As String) As Boolean
        Dim searchValString As String
        Dim BelrovioReportID, FormTypeID As Long
        Dim Parameters As String

        searchValString = "" : Parameters = ""

        BelrovioReportID = DBVal([Property](vwr_tag, "ID"))
        ' Stays -1 when no form type names this report as its search report, which skips the
        ' control-to-control pairing below.
        FormTypeID = -1
        ' rssqlCommon2 is a shared recordset reused by every query here, so it is closed before
        ' each Open in case an earlier caller left it open.
        If DataHub.rssqlCommon2.State <> ADORecordSetStates.adStateClosed Then
            DataHub.rssqlCommon2.Close()
        End If
        DataHub.rssqlCommon2.Open("Select ID from tblBelrovioFormType Where SearchReportID=" & BelrovioReportID)
        If DataHub.rssqlCommon2.RecordCount > 0 Then
            FormTypeID = DBVal(DataHub.rssqlCommon2.Fields("ID").ToString())
        End If
        DataHub.rssqlCommon2.Close()

        If BelrovioReportID <> -1 Then
            If DataHub.rssqlCommon2.State <> ADORecordSetStates.adStateClosed Then
                DataHub.rssqlCommon2.Close()
            End If
            ' Matches each control on this form whose column is a reference key with a report
            ' parameter whose column is the dependent foreign key of the same relation. Controls
            ' of type 1001 and controls named BROWSER_ are excluded.
            DataHub.rssqlCommon2.Open("select a.ID aID, a.FormTypeID, b.ParameterID as bParameterID from dbo.tblBelrovioFormControl AS a INNER JOIN dbo.tblBelrovioColumn AS a_c ON a.RelatedColumnID = a_c.ID INNER JOIN dbo.tblBelrovioRelatedTables AS z ON a_c.TableName = z.ReferenceTable AND a_c.Name = z.ReferenceKey INNER JOIN dbo.tblBelrovioReportParameter AS b INNER JOIN dbo.tblBelrovioColumn AS b_c ON b.RelatedColumnID = b_c.ID ON z.DependentTable = b_c.TableName AND z.ForeignKey = b_c.Name Where (a.ControlTypeID!=1001) AND (a.Name Not LIKE 'BROWSER_%') and a.FormTypeID=" & FormID & " and b.ReportID=" & BelrovioReportID.ToString)
            If DataHub.rssqlCommon2.RecordCount > 0 Then
                Parameters = ""
                While Not DataHub.rssqlCommon2.EOF
                    ' Builds "@parameterID=#controlID" pairs joined by ":"; for example, rows (5,
                    ' 12) and (7, 30) give "@5=#12:@7=#30".
                    Parameters = Parameters & IIf(Parameters = "", "", ":") & "@" & DataHub.rssqlCommon2.Fields("bParameterID").ToString & "=#" & DataHub.rssqlCommon2.Fields("aID").ToString
                    DataHub.rssqlCommon2.MoveNext()
                End While
            End If
            DataHub.rssqlCommon2.Close()
        End If


        If FormTypeID <> -1 Then
            If DataHub.rssqlCommon2.State <> ADORecordSetStates.adStateClosed Then
                DataHub.rssqlCommon2.Close()
            End If
            ' Pairs this form's controls (a) with the invoked form type's controls (b) where a
            ' holds the referenced key and b holds the foreign key of a table relation.
            DataHub.rssqlCommon2.Open("Select a.ID as aID, a.FormTypeID, b.ID as bID, b.FormTypeID, b.Name as bName from dbo.tblBelrovioFormControl AS a INNER JOIN dbo.tblBelrovioColumn AS a_c ON a.RelatedColumnID = a_c.ID INNER JOIN dbo.tblBelrovioRelatedTables AS z ON a_c.TableName = z.ReferenceTable AND a_c.Name = z.ReferenceKey INNER JOIN dbo.tblBelrovioFormControl AS b INNER JOIN dbo.tblBelrovioColumn AS b_c ON b.RelatedColumnID = b_c.ID ON z.DependentTable = b_c.TableName AND z.ForeignKey = b_c.Name where  (a.ControlTypeID != 1001) AND (a.Name not LIKE 'BROWSER_%') AND (b.ControlTypeID != 1001) and a.FormTypeID=" & FormID.ToString & " and b.FormTypeID=" & FormTypeID.ToString)
            If DataHub.rssqlCommon2.RecordCount > 0 Then
                searchValString = ""
                While Not DataHub.rssqlCommon2.EOF
                    ' Same pair format as the parameters, but prefixed with "$" and keyed by the
                    ' target control's ID, for example "$44=#12:$45=#30".
                    searchValString = searchValString & IIf(searchValString = "", "", ":") & "$" & DataHub.rssqlCommon2.Fields("bID").ToString & "=#" & DataHub.rssqlCommon2.Fields("aID").ToString
                    DataHub.rssqlCommon2.MoveNext()
                End While
            End If
            DataHub.rssqlCommon2.Close()

        End If

        ' All three properties are written even when empty, so stale values from an earlier call
        ' are overwritten.
        setProperty(vwr_tag, "FormTypeID", FormTypeID.ToString)
        setProperty(vwr_tag, "InvokedValueString", searchValString)
        setProperty(vwr_tag, "ParameterValueString", Parameters)

        Return True

    End Function
    ''' <summary>
    ''' Rebuilds the properties of the toolbar button at cmd_index that opens another form type. It
    ''' reads the FormTypeID from the button's tag and collects the related control pairs between
    ''' this form and that form. The result goes into InvokedValueString ("$bID=#aID" pairs) and
    ''' IDWhereClause ("bName=#aID" terms joined by " and "). When no pair is found or the form type
    ''' is -1, the values already in the tag are kept.
    ''' </summary>
    Private Function InvokerCommandProperty(ByVal cmd_index As Integer) As Boolean
        Dim wClause, searchValString, srchOrderString, MasterTable As String
        Dim FormTypeID As Integer
        Dim cmd_tag As String
        wClause = "" : searchValString = "" : srchOrderString = "" : MasterTable = ""
        ' The tag is copied into a local string, edited through setProperty, and assigned back to
        ' the button at the end.
        cmd_tag = CType(bti(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag.ToString
        FormTypeID = DBVal([Property](cmd_tag, "FormTypeID"))
        If DataHub.rssqlCommon2.State <> ADORecordSetStates.adStateClosed Then
            DataHub.rssqlCommon2.Close()
        End If
        DataHub.rssqlCommon2.Open("Select FileName from tblBelrovioFormType Where ID=" & FormTypeID.ToString)
        If DataHub.rssqlCommon2.RecordCount > 0 Then
            wClause = DataHub.rssqlCommon2.Fields("FileName").ToString   'Invoked Form Name
            If wClause Is Nothing Then wClause = ""
        End If
        DataHub.rssqlCommon2.Close()

        If DataHub.rssqlCommon2.State <> ADORecordSetStates.adStateClosed Then
            DataHub.rssqlCommon2.Close()
        End If
        DataHub.rssqlCommon2.Open("Select TableName from tblBelrovioTableFormRelationship Where FormTypeID=" & FormTypeID)
        If DataHub.rssqlCommon2.RecordCount > 0 Then
            MasterTable = DataHub.rssqlCommon2.Fields("TableName").ToString   'Invoked Form's Master Table
            If MasterTable Is Nothing Then MasterTable = ""
        End If
        DataHub.rssqlCommon2.Close()

        If FormTypeID <> -1 Then
            If DataHub.rssqlCommon2.State <> ADORecordSetStates.adStateClosed Then
                DataHub.rssqlCommon2.Close()
            End If
            ' The two halves of the UNION cover both directions of a relation. First, this form's
            ' control holds the reference key and the target's control holds the foreign key;
            ' second, the reverse. UNION also drops pairs found both ways. Controls of type 1001
            ' and controls whose names start with BROWSER_ are excluded on both sides.
            DataHub.rssqlCommon2.Open("Select a.ID as aID, a.FormTypeID, b.ID as bID, b.FormTypeID, b.Name as bName from tblBelrovioFormControl a inner join tblBelrovioColumn a_c on a.RelatedColumnID=a_c.ID, tblBelrovioRelatedTables z,  tblBelrovioFormControl b inner join tblBelrovioColumn b_c on b.RelatedColumnID=b_c.ID " & _
             " where (a_c.TableName=z.ReferenceTable and a_c.Name=z.ReferenceKey " & _
             "      and b_c.TableName=z.DependentTable and b_c.Name=z.ForeignKey and a.ControlTypeID!=1001 and b.ControlTypeID!=1001) " & _
             " and left(b.Name,8)!='BROWSER_' and left(a.Name,8)!='BROWSER_' " & _
             "and a.FormTypeID=" & FormID.ToString & " and b.FormTypeID=" & FormTypeID & _
             " Union " & _
             "Select a.ID as aID, a.FormTypeID, b.ID as bID, b.FormTypeID, b.Name as bName from tblBelrovioFormControl a inner join tblBelrovioColumn a_c on a.RelatedColumnID=a_c.ID, tblBelrovioRelatedTables z, tblBelrovioFormControl b inner join tblBelrovioColumn b_c on b.RelatedColumnID=b_c.ID " & _
             " where (a_c.TableName=z.DependentTable and a_c.Name=z.ForeignKey and b_c.TableName=z.ReferenceTable and b_c.Name=z.ReferenceKey       and a.ControlTypeID!=1001 and b.ControlTypeID!=1001) and a.FormTypeID=" & FormID.ToString & " and b.FormTypeID=" & FormTypeID.ToString & " and left(b.Name,8)!='BROWSER_' and left(a.Name,8)!='BROWSER_'")
            If DataHub.rssqlCommon2.RecordCount > 0 Then
                searchValString = ""
                While Not DataHub.rssqlCommon2.EOF
                    searchValString = searchValString & IIf(searchValString = "", "", ":") & "$" & DataHub.rssqlCommon2.Fields("bID").ToString & "=#" & DataHub.rssqlCommon2.Fields("aID").ToString
                    ' Example: a target control named CustomerID paired with this form's control
                    ' 12 adds "CustomerID=#12". The "#12" is later replaced with that control's
                    ' value.
                    srchOrderString = srchOrderString & IIf(srchOrderString = "", "", " and ") & DataHub.rssqlCommon2.Fields("bName").ToString & "=#" & DataHub.rssqlCommon2.Fields("aID").ToString

                    DataHub.rssqlCommon2.MoveNext()
                End While
            Else
                ' No related pairs: falls back to whatever the tag already holds instead of
                ' clearing it.
                searchValString = [Property](cmd_tag, "InvokedValueString")
                srchOrderString = [Property](cmd_tag, "IDWhereClause")
            End If
            DataHub.rssqlCommon2.Close()
        Else
            searchValString = [Property](cmd_tag, "InvokedValueString")
            srchOrderString = [Property](cmd_tag, "IDWhereClause")
        End If

        setProperty(cmd_tag, "FormTypeID", FormTypeID.ToString)
        setProperty(cmd_tag, "InvokedValueString", searchValString)
        setProperty(cmd_tag, "IDWhereClause", srchOrderString)

        ' Without this assignment, the edited copy of the tag would not reach the button.
        CType(bti(cmd_index), DevComponents.DotNetBar.ButtonItem).Tag = cmd_tag

        Return True

    End Function
#End Region
#Region " Static methods "
    ''' <summary>
    ''' Sends every frame behind its sibling controls so frames don't hide the fields placed on
    ''' them. It also makes every label's background transparent.
    ''' </summary>
    Private Sub TabOrders()
        For i As Integer = 0 To frame.Count - 1
            CType(frame(i), System.Windows.Forms.Control).SendToBack()
        Next
        For i As Integer = 0 To lbl.Count - 1
            CType(lbl(i), System.Windows.Forms.Control).BackColor = System.Drawing.Color.Transparent
        Next
    End Sub
    ''' <summary>
    ''' Returns the current value of the control whose tag ControlID equals compID, formatted as a
    ''' SQL literal. The format is chosen by the first three letters of the control's name and by
    ''' the column type in its tag. Only the form's own Controls collection is searched. An ID of
    ''' -1, or no match, yields "".
    ''' </summary>
    Private Function ControlValue(ByVal compID As Long) As String
        Dim ctrl As System.Windows.Forms.Control

        If compID <> -1 Then
            For Each ctrl In Controls
                If DBVal([Property](ctrl.Tag, "ControlID")) = compID Then
                    Select Case LCase(Strings.Left(ctrl.Name, 3))
                        Case "txt"
                            ' Numeric columns come back unquoted. Float text is passed through as
                            ' typed; other numeric types go through DBVal so the text is
                            ' normalised to a number.
                            If Util.IsNumericDBType([Property](ctrl.Tag, "Type")) Then
                                If [Property](ctrl.Tag, "Type") = "float" Then
                                    Return ctrl.Text
                                Else
                                    Return DBVal(ctrl.Text).ToString
                                End If
                            Else
                                If UCase([Property](ctrl.Tag, "Name")) = "BARCODE" Then
                                    ' For a barcode field, only the part before " - " is used; for
                                    ' example, "123 - Widget" gives '123'.
                                    If InStr(1, ctrl.Text, " - ") > 0 Then
                                        Return QuoteSqlString(Strings.Left(ctrl.Text, InStr(1, ctrl.Text, " - ") - 1))
                                    Else
                                        Return QuoteSqlString(ctrl.Text)
                                    End If
                                Else
                                    Return QuoteSqlString(ctrl.Text)
                                End If
                            End If
                        Case "cur"
                            If Util.IsNumericDBType([Property](ctrl.Tag, "Type")) Then
                                Return DBVal(CType(ctrl, AxBriveVia.AxBelrovioCurrency).Value.ToString).ToString
                            Else
                                Return QuoteSqlString(CType(ctrl, AxBriveVia.AxBelrovioCurrency).Value.ToString)
                            End If
                        Case "txl"
                            If Util.IsNumericDBType([Property](ctrl.Tag, "Type")) Then
                                Return DBVal(CType(ctrl, TextBox).Text).ToString
                            Else
                                Return QuoteSqlString(ctrl.Text)
                            End If
                        Case "cmb"
                            If Util.IsNumericDBType([Property](ctrl.Tag, "Type")) Then
                                Return Util.getComboByItemData(CType(ctrl, ComboBox)).ToString
                            Else
                                Return QuoteSqlString(CType(ctrl, ComboBox).Text)
                            End If
                        Case "slt"
                            ' A selector with no type in its tag is treated as numeric and returns
                            ' its ID.
                            If Util.IsNumericDBType([Property](ctrl.Tag, "Type")) OrElse [Property](ctrl.Tag, "Type") = "" Then
                                Return CType(ctrl, AxBriveVia.AxBelrovioSelector).ID.ToString
                            Else
                                Return QuoteSqlString(CType(ctrl, AxBriveVia.AxBelrovioSelector).Description)
                            End If
                        Case "ppk"
                            If Util.IsNumericDBType([Property](ctrl.Tag, "Type")) Then
                                Return CType(ctrl, AxBriveVia.AxBelrovioPickerPanel).ID.ToString
                            Else
                                Return QuoteSqlString(CType(ctrl, AxBriveVia.AxBelrovioPickerPanel).Description)
                            End If
                        Case "dat"
                            If Util.IsNumericDBType([Property](ctrl.Tag, "Type")) Then
                                ' Both branches quote the short date of the control's EnglishDate,
                                ' so the column type makes no difference for dates.
                                Return "'" & CType(ctrl, AxBriveVia.AxBelrovioDate).EnglishDate.ToShortDateString & "'"
                            Else
                                Return "'" & CType(ctrl, AxBriveVia.AxBelrovioDate).EnglishDate.ToShortDateString & "'"
                            End If
                        Case "dur"
                            Return CType(ctrl, AxBriveVia.AxBelrovioDuration).GetDurationValue.ToString

                        Case "tim"
                            ' A time is converted to minutes since midnight, for example 09:30
                            ' gives 570.
                            Return ((CType(ctrl, AxBriveVia.AxBelrovioTime).Hour * 60) + CType(ctrl, AxBriveVia.AxBelrovioTime).Minute).ToString
                        Case "chk"
                            Return IIf(CType(ctrl, DevComponents.DotNetBar.Controls.CheckBoxX).Checked, "1", "0")
                    End Select
                    ' Reached only when the name prefix matched no case above. A control whose
                    ' name starts with atashreport yields "0"; otherwise the search continues with
                    ' the next control.
                    If LCase(Strings.Left(ctrl.Name, 11)) = "atashreport" Then
                        Return "0"
                    End If
                End If
            Next
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Wraps the text in single quotes and doubles embedded quotes, for example O'Neil gives
    ''' 'O''Neil'.
    ''' </summary>
    Private Function QuoteSqlString(ByVal value As String) As String
        Return "'" & Replace(value, "'", "''") & "'"
    End Function
    ''' <summary>
    ''' True for the operation types 1–10 and 14–19. Types 11–13 fall through the empty Case, and
    ''' any other value returns False.
    ''' </summary>
    Private Function isToolbarCommand(ByVal cmd As Control) As Boolean
        Dim cord As Long
        Dim cmd_tag As String
        cmd_tag = cmd.Tag.ToString
        cord = DBVal([Property](cmd_tag, "OperationTypeID"))
        If cord <> -1 Then
            Select Case cord
                Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10
                    Return True
                Case 11, 12, 13
                Case 14, 15, 16, 17, 18, 19
                    Return True
            End Select
        End If
        Return False
    End Function
    ''' <summary>
    ''' Integer Mod by a zero divisor throws DivideByZeroException rather than returning False.
    ''' </summary>
    Private Function isDividable(ByVal dividend As Integer, ByVal divisor As Integer) As Boolean
        Return (dividend Mod divisor) = 0
    End Function
#End Region
    ''' <summary>
    ''' Re-evaluates every rule predicate that the given control can trigger and applies the result
    ''' to the rule's target controls. A Nothing activator matches by name only if an activation
    ''' control's tag Name equals "". The semaphore stops re-entry while showing or hiding targets
    ''' fires events that would call back in here.
    ''' </summary>
    Public Sub CheckRules(ByVal inActivator As System.Windows.Forms.Control)
        Dim Message As String
        Dim rslt As Boolean
        Dim IsActivatingControl As Boolean
        Dim subRuleIndex, idx As Integer
        Dim ActivationCount As Integer
        Dim ActivatingControlName As String
        Dim ArrSize As Integer
        Dim currentPredicate As PredicateStruct
        Dim targetControlStruct As AffectStruct

        If Semaphore_CheckRules Then Exit Sub
        Semaphore_CheckRules = True
        If Not inActivator Is Nothing Then
            ActivatingControlName = [Property](inActivator.Tag, "Name")
        Else
            ActivatingControlName = ""
        End If

        For rules_index As Integer = 0 To Predicates.Count - 1
            subRuleIndex = 0
            ' A predicate with no activation controls gives a count of 0, so the all-inactive test
            ' below passes and the rule is always evaluated.
            If CType(Predicates(rules_index), PredicateStruct).ActivationControlArray Is Nothing Then ActivationCount = 0 Else ActivationCount = CType(Predicates(rules_index), PredicateStruct).ActivationControlArray.Count
            For rule_index2 As Integer = 0 To ActivationCount - 1
                IsActivatingControl = False
                ' A rule fires when its activating control is the one that changed (compared
                ' case-insensitively), or when it checks the first BIT-typed control it meets.
                If UCase(ActivatingControlName) = UCase([Property](CType(CType(Predicates(rules_index), PredicateStruct).ActivationControlArray(rule_index2), Control).Tag.ToString, "Name")) Then
                    IsActivatingControl = True
                    Exit For
                End If
                If UCase([Property](CType(CType(Predicates(rules_index), PredicateStruct).ActivationControlArray(rule_index2), Control).Tag.ToString, "Type")) = "BIT" Then
                    IsActivatingControl = True
                    Exit For
                End If
                ' Counts activation controls that are disabled, or that are an int field named
                ' Code. If every one of them qualifies, the rule fires on any activator.
                If [Property](CType(CType(Predicates(rules_index), PredicateStruct).ActivationControlArray(rule_index2), Control).Tag.ToString, "Enabled") = DISABLED_CAPTION OrElse ([Property](CType(CType(Predicates(rules_index), PredicateStruct).ActivationControlArray(rule_index2), Control).Tag.ToString, "Name") = "Code" AndAlso [Property](CType(CType(Predicates(rules_index), PredicateStruct).ActivationControlArray(rule_index2), Control).Tag.ToString, "Type") = "int") Then
                    subRuleIndex = subRuleIndex + 1
                End If
            Next
            If subRuleIndex = ActivationCount Then
                IsActivatingControl = True
            End If
            If IsActivatingControl Then
                If CType(Predicates(rules_index), PredicateStruct).CheckOnForm Then
                    rslt = PredicateValue(rules_index, Message)
                    currentPredicate = CType(Predicates(rules_index), PredicateStruct)
                    currentPredicate.Result = rslt
                    If CType(Predicates(rules_index), PredicateStruct).CheckOnForm Then
                        If Trim(Message) <> "" Then
                            FarsiMessageBox("توجه", Message)
                        End If
                    End If
                    ArrSize = CType(Predicates(rules_index), PredicateStruct).TargetControlArray.Count
                    For idx = 0 To ArrSize - 1
                        targetControlStruct = CType(CType(Predicates(rules_index), PredicateStruct).TargetControlArray(idx), AffectStruct)
                        If targetControlStruct.Visiblity Then
                            ' Visibility follows the predicate result both ways, and the form is
                            ' refreshed after each change.
                            targetControlStruct.TargetControl.Visible = rslt
                            Refresh()
                        End If
                        If targetControlStruct.Enability Then
                            ' Enabled is only ever switched off here: a control that is already
                            ' disabled stays disabled even when the predicate turns True.
                            If targetControlStruct.TargetControl.Enabled Then
                                targetControlStruct.TargetControl.Enabled = rslt
                            End If
                        End If
                    Next
                End If
            End If
        Next
        Semaphore_CheckRules = False
    End Sub
    ''' <summary>
    ''' Replaces each "#token" in a where clause with a value. A token runs from after "#" up to the
    ''' next &lt; &gt; = ( ) + * / or the end of the text. Numeric tokens -1, -2 and -3 become the
    ''' session's user ID, employee ID and position ID; other numbers are left as written. A name
    ''' token is resolved to the control bound to that column, and ControlValue supplies its value.
    ''' For example, "Price&gt;#Qty*2" reads the token "Qty".
    ''' </summary>
    Private Function CheckWhereClause(ByVal WhereClause As String) As String
        Dim start As Integer
        Dim tmpWClause, tmpVal, finalValue As String
        Dim targetControl As System.Windows.Forms.Control
        start = 1
        tmpWClause = WhereClause
        While InStr(start, tmpWClause, "#") > 0
            Dim s1 As Integer = InStr(start, tmpWClause, "#") + 1
            Dim s2 As Integer = s1
            While Mid(tmpWClause, s1, 1) <> "" _
                AndAlso Mid(tmpWClause, s1, 1) <> "<" _
                AndAlso Mid(tmpWClause, s1, 1) <> ">" _
                AndAlso Mid(tmpWClause, s1, 1) <> "=" _
                AndAlso Mid(tmpWClause, s1, 1) <> "(" _
                AndAlso Mid(tmpWClause, s1, 1) <> ")" _
                AndAlso Mid(tmpWClause, s1, 1) <> "+" _
                AndAlso Mid(tmpWClause, s1, 1) <> "*" _
                AndAlso Mid(tmpWClause, s1, 1) <> "/"
                s1 = s1 + 1
            End While
            s1 = s1 - 1
            tmpVal = Trim(Mid(tmpWClause, s2, s1 - s2 + 1))
            If DBVal(tmpVal).ToString = tmpVal Then
                Select Case DBVal(tmpVal)
                    Case -1
                        ' The start argument tells Replace where to begin, so an earlier,
                        ' identical token is not touched again.
                        WhereClause = Replace(WhereClause, "#" & tmpVal, UserSession.ID.ToString, start)
                    Case -2
                        WhereClause = Replace(WhereClause, "#" & tmpVal, UserSession.EmployeeID.ToString, start)
                    Case -3
                        WhereClause = Replace(WhereClause, "#" & tmpVal, UserSession.PositionID.ToString, start)
                End Select
            Else
                finalValue = tmpVal
                targetControl = ControlWhoseColumnName(finalValue)
                tmpVal = ControlValue(DBVal([Property](targetControl.Tag.ToString, "ControlID")))
                WhereClause = Replace(WhereClause, "#" & finalValue, tmpVal, start)
            End If
            ' Resumes scanning after the token just read; the scan position is measured in the
            ' unmodified copy tmpWClause.
            start = s1 + 1
        End While
        Return WhereClause
    End Function
    Public Function PredicateValue(ByVal inPredicateIndex As Integer, <System.Runtime.InteropServices.Out()> ByRef Message As String) As Boolean
        Dim strWClause, rootStr, targetValue, ptName As String
        Dim rs As FormExecuter.Classes.ADORecordSet
        Dim result As Boolean
        Dim cnn As ADODB.Connection
        Dim cmd As ADODB.Command
        Dim par As ADODB.Parameter
        Dim targetId, ArrSize As Integer
        Message = ""
        strWClause = Trim(CType(Predicates(inPredicateIndex), FormExecuter.Forms.frmRun.PredicateStruct).Predicate)
        ' An empty predicate is False without any database call.
        If strWClause = "" Then Return False

        If Not CType(Predicates(inPredicateIndex), FormExecuter.Forms.frmRun.PredicateStruct).isStoredProcedure Then
            ArrSize = CType(Predicates(inPredicateIndex), FormExecuter.Forms.frmRun.PredicateStruct).ActivationControlArray.Count
            rs = Me.DataHub.rssqlCommon2
            Using rs
                With rs
                    ' Loads this form's controls whose names occur in the predicate. Descending
                    ' name order puts a longer name such as Amount2 before Amount, so the shorter
                    ' name cannot overwrite part of the longer one.
                    rs.Open("select * from tblBelrovioFormControl where FormTypeID=" & FormID & " and charindex(Name, '" & Replace(strWClause, "'", "''") & "') >0 Order by Name Desc")
                    While Not .EOF
                        rootStr = .Fields("Name").ToString
                        If Trim(rootStr) <> "" AndAlso InStr(1, strWClause, rootStr) > 0 Then
                            targetId = DBVal(.Fields("ID").ToString)
                            targetValue = ControlValue(targetId)
                            ' Quotes are stripped, so values are inserted bare; for example,
                            ' predicate "Qty > 5" with Qty = 12 becomes "12 > 5".
                            targetValue = Replace(targetValue, "'", "")
                            strWClause = Replace(strWClause, .Fields("Name").ToString, targetValue)
                        End If
                        .MoveNext()
                    End While
                    .Close()
                End With
            End Using
        Else
            ' In stored-procedure mode the predicate text is the procedure name.
            ptName = strWClause
            cnn = New ADODB.Connection
            cnn.Open(OLEConnectionString, "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
            cmd = New ADODB.Command
            cmd.ActiveConnection = cnn
            cmd.CommandType = ADODB.CommandTypeEnum.adCmdStoredProc
            cmd.CommandText = strWClause
            cmd.CommandTimeout = 300
            ' Refresh asks the server for the procedure's parameter list. For SQL Server, index 0
            ' is the return value, so declared parameters start at index 1.
            cmd.Parameters.Refresh()
            rs = Me.DataHub.rssqlCommon1
            Using rs
                With rs
                    If .State <> ADORecordSetStates.adStateClosed Then
                        .Close()
                    End If
                    ' Lists the procedure's parameters from syscolumns in declaration order.
                    ' AbsolutePosition, which starts at 1, then lines each row up with the
                    ' refreshed ADO parameter of the same position.
                    .Open(" SELECT     syscolumns.*  FROM         sysobjects INNER JOIN  syscolumns ON syscolumns.id = sysobjects.id INNER JOIN  systypes ON syscolumns.xtype = systypes.xtype  WHERE     sysobjects.Name LIKE '" & Replace(ptName, "'", "''") & "' order by ColOrder")
                    If .RecordCount > 0 Then
                        While Not .EOF
                            par = CType(cmd.Parameters(.AbsolutePosition), ADODB.Parameter)
                            ' A parameter @Qty takes the value of the control named Qty, with
                            ' quotes removed. A parameter named @formMode gets the form's current
                            ' mode; any other parameter keeps its default.
                            If Not ControlWhoseName(Mid(par.Name, 2)) Is Nothing Then
                                par.Value = CType(ControlValue(DBVal([Property](CType(ControlWhoseName(Mid(par.Name, 2)), Control).Tag, "ControlID"))), String).Replace("'", "")
                            Else
                                If UCase(par.Name) = Util.UCase("formMode") Then
                                    par.Value = formMode
                                End If
                            End If
                            .MoveNext()
                        End While
                    End If
                    If .State <> ADORecordSetStates.adStateClosed Then
                        .Close()
                    End If
                End With
            End Using
            FormExecuter.Classes.Err.Clear()
            cmd.Execute(, cmd.Parameters, ADODB.ExecuteOptionEnum.adOptionUnspecified)
            If FormExecuter.Classes.Err.Number <> 0 Then FormExecuter.Classes.FormError.DisplayError(FormExecuter.Classes.Err.Number, "اجراي روال ذخیره شده ”" & ptName & "“ با اشکال مواجه شد.", FormExecuter.Classes.Err.Description, "خطا")
            For Each par In cmd.Parameters
                If par.Direction = ADODB.ParameterDirectionEnum.adParamInputOutput OrElse par.Direction = ADODB.ParameterDirectionEnum.adParamOutput Then
                    If UCase(Mid(par.Name, 2)) = "MESSAGE" Then
                        Message = par.Value.ToString
                    End If
                End If
            Next
            ' result is True when the return value is anything but "1". Each outcome is turned
            ' into a constant clause: a return of 1 gives "'' = ''", which matches a row, so the
            ' function returns True. Any other return gives "'' != ''", so it returns False.
            result = (Not cmd.Parameters(0).Value.ToString = "1")

            If Not result Then
                strWClause = " '' = '' "
            Else
                strWClause = " '' != '' "
            End If
        End If

        ' Built-in placeholders become today's Farsi date, the session employee, position, current
        ' HH:mm time and user ID. Date and time are quoted; the IDs are not.
        strWClause = Replace(strWClause, SQL_THIS_DATE, "'" & datToday.FarsiDate & "'")
        strWClause = Replace(strWClause, SQL_THIS_EMPLOYEE, UserSession.EmployeeID.ToString)
        strWClause = Replace(strWClause, SQL_THIS_POSITION, UserSession.PositionID.ToString)
        strWClause = Replace(strWClause, SQL_THIS_TIME, "'" & Date.Now.ToString("HH:mm") & "'")
        strWClause = Replace(strWClause, SQL_THIS_USER, UserSession.ID.ToString)
        Try
            rs = Me.DataHub.rssqlResult
            Using rs
                With rs
                    If .State <> ADORecordSetStates.adStateClosed Then
                        .Close()
                    End If
                    ' sysobjects always has rows, so the query returns one exactly when the
                    ' substituted condition is true for a row.
                    .Open("select top 1 * from sysobjects where " & strWClause)
                    If .RecordCount > 0 Then Return True Else Return False
                End With
            End Using
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs every assignment rule in order and writes computed values into controls. For an
    ''' equation rule such as "Total = Qty*Price", the part before "=" names the target field and
    ''' the rest is the expression. Control names in the expression are replaced by their current
    ''' values. The expression is then evaluated by objEvalua, and the result goes to the
    ''' CopyToControls overload. A stored-procedure rule runs its procedure instead. The semaphore
    ''' blocks re-entry caused by the controls' change events.
    ''' </summary>
    Public Sub CopyToControls()
        If Semaphore_AssignFields Then Exit Sub
        Semaphore_AssignFields = True

        Dim targetControlID As Long
        Dim targetValue, sourceValue, lifeEquation, targetField As String
        Dim ArrSize, idx As Integer
        Dim rs As ADORecordSet

        targetField = ""
        ' The master picker's where clause is refreshed before any rule reads control values.
        UpdateWClauseMasterPicker()

        ArrSize = Rules.Count
        For idx = 0 To ArrSize - 1
            lifeEquation = CType(Rules(idx), AssignmentStruct).Equation
            Select Case CType(Rules(idx), AssignmentStruct).Type
                Case RuleStructEnum.rt_Equation
                    If InStr(1, lifeEquation, "=") > 0 Then
                        ' targetField is set only when the equation contains "="; otherwise it
                        ' keeps the field from the previous rule, or "" for the first.
                        targetField = Trim(Strings.Left(lifeEquation, InStr(1, lifeEquation, "=") - 1))
                        lifeEquation = Mid(lifeEquation, InStr(1, lifeEquation, "=") + 1)
                        rs = DataHub.rssqlHelpQuery
                        Using rs
                            With rs
                                .Open("Select * from tblBelrovioFormControl Where FormTypeID=" & FormID & " and charindex(Name, '" & Replace(lifeEquation, "'", "''") & "')>0 ")
                                If .RecordCount > 0 Then
                                    While Not .EOF
                                        Dim rootStr As String = .Fields("Name").ToString
                                        If Trim(rootStr) <> "" AndAlso Util.MyInStr(1, lifeEquation, rootStr) > 0 Then
                                            targetControlID = DBVal(.Fields("ID").ToString)
                                            targetValue = ControlValue(targetControlID)
                                            ' A control value equal to -1 (for example, nothing
                                            ' selected) is substituted as an empty string.
                                            If DBVal(targetValue) = -1 Then targetValue = ""
                                            ' Quotes are removed, so text values reach the
                                            ' evaluator unquoted.
                                            lifeEquation = Util.Replace(lifeEquation, rootStr, CType(Util.Replace(targetValue, "'", ""), String))
                                        End If
                                        .MoveNext()
                                    End While
                                End If
                                .Close()
                            End With
                        End Using
                    End If
                    objEvalua.LimpiaVar()
                    objEvalua.Expresion = Trim(lifeEquation)
                    sourceValue = objEvalua.AnalizaExpr().ToString
                    ' The result is copied only when evaluation left no error number set;
                    ' otherwise the target keeps its value.
                    If FormExecuter.Classes.Err.Number = 0 Then
                        CopyToControls("???", sourceValue, targetField)
                    End If
                Case RuleStructEnum.rt_SP
                    RunStoredprocedure(lifeEquation)
            End Select
        Next
        Semaphore_AssignFields = False
    End Sub
End Class

End Namespace
