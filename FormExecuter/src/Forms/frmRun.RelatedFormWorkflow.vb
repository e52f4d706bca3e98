' Links a related form to an existing workflow work item, and walks a process definition from an
' instance to its first follow-on step. HandleRelFormKG reads the database server's clock into
' gtcCurrentTime and finds the open work item for the base form at the current user's position. It
' then takes a snapshot of that item's workflow fields and, once the user confirms, writes a
' history row through a stored procedure that carries both form pairs and that snapshot. SqlText
' quotes the text values in that call. cmdProcess_Click chains three lookups on one shared
' recordset, each feeding its ID into the next query.
Namespace Forms
Partial Public Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form


#Region "Varibales & Properties"

#End Region

#Region "Functions"
    ''' <summary>
    ''' Builds a Unicode SQL literal by doubling every single quote and wrapping the text in N'...',
    ''' so O'Neil becomes N'O''Neil'; Nothing is treated as an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then value = ""
        Return "N'" & value.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Changes nothing when the base form has no work item at the user's position with a
    ''' StatusTypeID other than 4. Otherwise the history row holds the values read before any
    ''' update. The item is reset to StatusTypeID 1 only when it was 3 and the user accepts the
    ''' second prompt.
    ''' </summary>
    Private Sub HandleRelFormKG(ByVal BaseformTypeID As Integer, ByVal BaseformID As Integer, ByVal RelatedformTypeID As Integer, ByVal RelatedformID As Integer)
        Dim CurrPriorityID As Integer = 0
        Dim CurrResponseTime As Integer = 0
        Dim CurrStatusTypeID As Integer = 0
        Dim CurrPauseDate As String = "1900/01/01"
        Dim CurrFarsiPauseDate As String = ""
        Dim CurrFollowUpPositionID As Integer = 0
        Dim CurrFollowUpDeadlineDate As String = "1900/01/01"
        Dim CurrFollowUpFarsiDeadlineDate As String = ""
        Dim KGWorkID As Integer = 0

        ' Takes the time of day from the database server, not the local machine, so the minutes
        ' value given to the history procedure follows the server clock.
        DataHub.rssqlCommon2.Source = "select getDate() "
        DataHub.rssqlCommon2.Open()

        If DataHub.rssqlCommon2.RecordCount > 0 Then

            ' Finds the first colon, then walks left to the space before the hour. For text ending
            ' in " 14:35:00", the Right call keeps " 14:35:00", which DateTime.Parse reads as a
            ' time. If there is no space, the loop stops at 1 and the whole text is parsed.
            Dim intPos As Integer = InStr(1, DataHub.rssqlCommon2.Fields(0).ToString, ":")
            Dim index As Integer = intPos - 1
            While index > 1
                If Mid((DataHub.rssqlCommon2.Fields(0)).ToString, index, 1) = " " Then Exit While
                index = index - 1
            End While
            gtcCurrentTime.SetTime(DateTime.Parse(Right((DataHub.rssqlCommon2.Fields(0)).ToString, Len((DataHub.rssqlCommon2.Fields(0)).ToString) - index + 1)))

        End If
        DataHub.rssqlCommon2.Close()


        'بازکردن resultset برای پیدا کردن کار مربوط به فرم         
        'ID یافتن کار موردنظر و گرفتن
        Using rsHelp As Classes.ADORecordSet = DataHub.rssqlHelpQuery
            With rsHelp
                ' Finds the base form's work item now held by the user's position, leaving out
                ' StatusTypeID 4; if several rows match, only the first row's ID is used.
                .Source = "select ID from tblBelrovioWFWork where FormID=" & BaseformID & " and FormTypeID=" & BaseformTypeID & " and CurrentPositionID=" & Classes.UserSession.PositionID & " and StatusTypeID!=4 "
                .Open()
                If .RecordCount > 0 Then
                    KGWorkID = DBVal(.Fields("ID").ToString)
                End If
                .Close()
            End With
        End Using


        ' KGWorkID stays 0 when no row matched, so no prompt is shown and nothing is written.
        If KGWorkID = 0 Then Exit Sub


        Using rsHelp As Classes.ADORecordSet = DataHub.rssqlHelpQuery
            With rsHelp
                ' Takes a snapshot of the item's priority, response time, status, pause and
                ' follow-up fields, so the history row records them as they were before this
                ' action.
                .Open("select * from tblBelrovioWFWork where ID=" & KGWorkID)
                If .RecordCount > 0 Then
                    CurrPriorityID = DBVal(.Fields("PriorityID").ToString)
                    CurrResponseTime = DBVal(.Fields("ResponseTime").ToString)
                    CurrStatusTypeID = DBVal(.Fields("StatusTypeID").ToString)
                    ' An empty pause or deadline date becomes 1900/01/01, the same default the
                    ' variables start with, so the procedure gets a date string for these
                    ' arguments.
                    CurrPauseDate = IIf(.Fields("PauseDate").ToString = "", "1900/01/01", .Fields("PauseDate").ToString)
                    CurrFarsiPauseDate = .Fields("FarsiPauseDate").ToString
                    CurrFollowUpPositionID = DBVal(.Fields("FollowUpPositionID").ToString)
                    CurrFollowUpDeadlineDate = IIf(.Fields("FollowUpDeadlineDate").ToString = "", "1900/01/01", .Fields("FollowUpDeadlineDate").ToString)
                    CurrFollowUpFarsiDeadlineDate = .Fields("FollowUpFarsiDeadlineDate").ToString
                End If
                .Close()
            End With
        End Using

        Using rsHelp As Classes.ADORecordSet = DataHub.rssqlHelpQuery
            With rsHelp
                ' Checks the position again on the same row, so the prompts appear only while the
                ' item is still held by the user's position.
                .Open("select * from tblBelrovioWFWork where ID=" & KGWorkID & " and CurrentPositionID=" & Classes.UserSession.PositionID)
                If .RecordCount > 0 Then

                    ' Statuses 1 and 2 only offer the replace prompt; status 3 also offers to set
                    ' the item back to 1; any other status skips both.
                    If DBVal(.Fields("StatusTypeID").ToString) = 1 OrElse DBVal(.Fields("StatusTypeID").ToString) = 2 Then
                        If Confirm("توجه", "آیا این فرم در فرآیند گردش کار جایگزین گردد؟") = enumYesNo.Yes Then
                            .Close()
                            ' The recordset is closed first because it is reused for this call.
                            ' The call passes the work ID, then the user's position, employee and
                            ' session IDs twice, the fixed value 29, and today's English and Farsi
                            ' dates. Both form ID/type pairs and the snapshot fields follow, with
                            ' text quoted by SqlText. Last is the server time in minutes since
                            ' midnight, e.g. 14:35 gives 14*60+35 = 875.
                            .Open("Exec spBelrovioInsertWorkHistory " & KGWorkID.ToString + ", " +
                                    Classes.UserSession.PositionID.ToString + ", " + Classes.UserSession.EmployeeID.ToString + ", " + Classes.UserSession.ID.ToString + ", " +
                                         Classes.UserSession.PositionID.ToString + ", " + Classes.UserSession.EmployeeID.ToString + ", " + Classes.UserSession.ID.ToString +
                                        ", -1, -1, -1, 29, " + datToday.EnglishDate + ", " + datToday.FarsiDate + ", " + "''" + ", " +
                                    BaseformID.ToString + ", " + BaseformTypeID.ToString + ", " + RelatedformID.ToString + ", " + RelatedformTypeID.ToString + ", " +
                                    CurrPriorityID.ToString + ", " + CurrResponseTime.ToString + ", " + CurrStatusTypeID.ToString + ", " + SqlText(CurrPauseDate) + ", " + SqlText(CurrFarsiPauseDate) + ", " + CurrFollowUpPositionID.ToString + ", " + SqlText(CurrFollowUpDeadlineDate) + ", " + SqlText(CurrFollowUpFarsiDeadlineDate) + ", " + (gtcCurrentTime.Hour * 60 + gtcCurrentTime.Minute).ToString)
                        End If
                    ElseIf DBVal(.Fields("StatusTypeID").ToString) = 3 Then
                        If Confirm("توجه", "آیا این فرم در فرآیند گردش کار جایگزین گردد؟") = enumYesNo.Yes Then
                            .Close()
                            ' Same call as for statuses 1 and 2; declining this prompt still leads
                            ' to the reopen prompt below.
                            .Open("Exec spBelrovioInsertWorkHistory " & KGWorkID & ", " +
                                    Classes.UserSession.PositionID.ToString + ", " + Classes.UserSession.EmployeeID.ToString + ", " + Classes.UserSession.ID.ToString + ", " +
                                         Classes.UserSession.PositionID.ToString + ", " + Classes.UserSession.EmployeeID.ToString + ", " + Classes.UserSession.ID.ToString +
                                        ", -1, -1, -1, 29, " + datToday.EnglishDate + ", " + datToday.FarsiDate + ", " + "''" + ", " +
                                    BaseformID.ToString + ", " + BaseformTypeID.ToString + ", " + RelatedformID.ToString + ", " + RelatedformTypeID.ToString + ", " +
                                    CurrPriorityID.ToString + ", " + CurrResponseTime.ToString + ", " + CurrStatusTypeID.ToString + ", " + SqlText(CurrPauseDate) + ", " + SqlText(CurrFarsiPauseDate) + ", " + CurrFollowUpPositionID.ToString + ", " + SqlText(CurrFollowUpDeadlineDate) + ", " + SqlText(CurrFollowUpFarsiDeadlineDate) + ", " + (gtcCurrentTime.Hour * 60 + gtcCurrentTime.Minute).ToString)
                        End If
                        ' Runs on a separate recordset, so rsHelp is left as it is, and the
                        ' question is asked whether or not the history row was written.
                        If Confirm("توجه", "وضعیت این کار پایان یافته است. آیا قصد دارید این کار در جریان بیفتد؟") = enumYesNo.Yes Then
                            DataHub.rssqlResult.Open("update tblBelrovioWFWork Set StatusTypeID=1 where ID=" & KGWorkID.ToString)
                        End If
                    End If

                End If
                .Close()
            End With
        End Using



    End Sub
    ''' <summary>
    ''' Resolves the process of ProcessInstanceID, then that process's step with StepTypeID 1, then
    ''' that step's next step, each query using the previous result. When a row is missing, the
    ''' defaults stay: ProcessID 1, and -1 for both step IDs.
    ''' </summary>
    Private Sub cmdProcess_Click()
        Dim ProcessID As Integer = 1
        Dim minProcessSteps As Integer = -1
        Dim nextStep As Integer = -1
        Using rsPositions As Classes.ADORecordSet = DataHub.rssqlBelrovioFormSecurePositions
            With rsPositions

                ' Closes the shared recordset if it was left open before its Source is replaced.
                If .State = Classes.ADORecordSetStates.adStateOpen Then
                    .Close()
                End If
                .Source = "select ProcessID from tblKGProcessInstances where ID=" & ProcessInstanceID
                .Open()

                If .RecordCount > 0 Then
                    ProcessID = DBVal(.Fields("ProcessID").ToString)
                End If
                .Close()

                ' Only the first StepTypeID 1 row's ID is read, even if the process has several.
                .Source = "select ID as minID from tblKGProcessSteps where ProcessID= " & ProcessID & " and StepTypeID =1"
                .Open()
                If .RecordCount > 0 Then
                    minProcessSteps = DBVal(.Fields("minID").ToString)
                End If
                .Close()

                ' If no start step was found, this query runs with -1, and nextStep stays -1
                ' unless a row has that ProcessStepID.
                .Source = "select NextProcessStepID from tblKGProcessNextSteps where ProcessStepID=" & minProcessSteps
                .Open()

                If .RecordCount > 0 Then
                    nextStep = DBVal(.Fields("NextProcessStepID").ToString)
                End If
                .Close()
            End With
        End Using

    End Sub

#End Region


End Class
End Namespace
