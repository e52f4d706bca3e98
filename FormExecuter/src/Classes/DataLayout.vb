Imports System.Data.SqlClient

Namespace Classes

    ''' <summary>
    ''' Gives forms their data access over one SqlConnection per instance, with most reads and
    ''' writes built as SQL text. It also keeps shared, static state for position lookups: LocalCS,
    ''' DataHub, LegalPositionArray and its count. The static position methods use that shared
    ''' state, while the instance helpers work through curConnection. All DataSet results are filled
    ''' into, and read back from, the table named by defaultDataSetTableName.
    ''' </summary>
    Public Class DataLayout

        ''' <summary>
        ''' Name of the table that QuerySelect fills in every DataSet. Every reader in the class
        ''' looks the result up with Tables(defaultDataSetTableName), so the fill name and the
        ''' lookup name must stay the same.
        ''' </summary>
        Private defaultDataSetTableName As String
        ''' <summary>
        ''' Number of live entries in LegalPositionArray. IsInLegalPositionArray scans only this
        ''' many, and SearchLegalPos loops only this many. It is Shared, so every caller and every
        ''' instance sees the same value. It starts at 0, which keeps IsInLegalPositionArray from
        ''' touching the list before the first search.
        ''' </summary>
        Public Shared LegalPositionArray_Count As Integer
        ''' <summary>
        ''' Connection string from the most recently constructed instance. The SearchLegalPos
        ''' overload that takes CanEdit uses it, so at least one DataLayout must be built before
        ''' that overload runs.
        ''' </summary>
        Public Shared LocalCS As String
        ''' <summary>
        ''' Shared DataEnvironment used by the static position methods. Only the SearchLegalPos
        ''' overloads create it, so SearchLegalPosition and the DataHub-based loops rely on one of
        ''' them having run first.
        ''' </summary>
        Public Shared DataHub As DataEnvironment

        ''' <summary>
        ''' Builds the instance around one SqlConnection that every instance helper reuses. It opens
        ''' and closes that connection once, so a bad connection string fails here and not on the
        ''' first query.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            ' Sets the shared LocalCS as a side effect, so each new instance replaces the string
            ' that the static CanEdit overload will use.
            LocalCS = connectionString
            curConnection = New SqlConnection(connectionString)
            defaultDataSetTableName = "Table"
            ' The connection is opened and then closed straight away. After construction the
            ' connection is closed, and each query helper opens it again.
            Try
                curConnection.Open()
                curConnection.Close()
            Catch ex As Exception
                ' Only the message is carried over into a new plain Exception. Callers therefore
                ' cannot catch by the original exception type, and they get no inner exception.
                Throw New Exception(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Grants the secure position, its ancestors and its same-level peers access to one form.
        ''' It inserts a row for each position that has none yet. Only the secure position gets
        ''' EditPermission 1, and every other newly inserted position gets 0. Rows that already
        ''' exist keep their current EditPermission.
        ''' </summary>
        Public Shared Sub SearchLegalPos(ByVal FormID As Integer, ByVal FormTypeID As Integer, _
                                         ByVal SecurePositionID As Integer, ByVal SecureUserID As Integer, _
                                         ByVal IsActive As Integer, ByVal ActivatorUserID As Integer, _
                                         ByVal ActivateDate As String, ByVal PVActivateDate As String, _
                                         ByVal DeactivatorUserID As Integer, ByVal DeactivateDate As String, _
                                         ByVal PVDeactivateDate As String)

            ' This overload takes its connection string from UserSession, while the CanEdit
            ' overload uses LocalCS. The two overloads can therefore talk to different databases.
            DataHub = New DataEnvironment(UserSession.ConnectionString)
            ' Passes -1 as the form and the secure position as the start. This rebuilds the shared
            ' LegalPositionArray, which the loop below then reads.
            SearchLegalPosition(-1, FormTypeID, SecurePositionID)
            ' The loop runs one-based to match LegalPositionArray_Count, so every index into the
            ' zero-based ArrayList uses i - 1.
            For i As Integer = 1 To LegalPositionArray_Count

                ' Looks for an existing allowable-position row for this form, form type and
                ' position. Its presence alone decides whether anything is written for this
                ' position.
                DataHub.rssqlHelpQuery.Source = "select * from  tblBelrovioAllowablePosition where FormID=" & FormID & "  and FormTypeID=" & FormTypeID & " and PositionID=" & CType(LegalPositionArray.Item(i - 1), Pos).PositionID & " "
                DataHub.rssqlHelpQuery.Open()
                ' The empty Then branch is deliberate. When a row already exists nothing happens,
                ' so only positions that are missing get inserted.
                If Not DataHub.rssqlHelpQuery.RecordCount = 0 Then
                Else
                    ' The fourth argument is fixed at -1 and the remaining values are passed
                    ' through unchanged. The EditPermission update below runs after the insert, so
                    ' the row must exist by then.
                    DataHub.spBelrovioInsertFormAllowablePositions(FormID, FormTypeID, CType(LegalPositionArray.Item(i - 1), Pos).PositionID, -1, IsActive, ActivatorUserID, ActivateDate, PVActivateDate, DeactivatorUserID, DeactivateDate, PVDeactivateDate)
                    ' Compares the start position with the one being inserted. For example, with
                    ' secure position 12 and the list [12, 30, 45], only 12 ends with
                    ' EditPermission 1.
                    If SecurePositionID = CType(LegalPositionArray.Item(i - 1), Pos).PositionID Then
                        DataHub.rssqlCommand3.Open("update tblBelrovioAllowablePosition set EditPermission=1 where FormID=" & FormID & " and FormTypeID=" & FormTypeID & " and PositionID=" & CType(LegalPositionArray.Item(i - 1), Pos).PositionID & " ")
                    Else
                        DataHub.rssqlCommand3.Open("update tblBelrovioAllowablePosition set EditPermission=0 where FormID=" & FormID & " and FormTypeID=" & FormTypeID & " and PositionID=" & CType(LegalPositionArray.Item(i - 1), Pos).PositionID & " ")
                    End If

                End If
                ' The help query is closed on every pass so that its Source can be reassigned and
                ' opened again for the next position.
                DataHub.rssqlHelpQuery.Close()
            Next

        End Sub

        ''' <summary>
        ''' Same flow as the other overload, with an extra gate. The secure position gets
        ''' EditPermission 1 only when CanEdit is 1. With CanEdit 0, every newly inserted position,
        ''' the secure one included, gets 0.
        ''' </summary>
        Public Shared Sub SearchLegalPos(ByVal FormID As Integer, ByVal FormTypeID As Integer, _
                                         ByVal SecurePositionID As Integer, ByVal SecureUserID As Integer, _
                                         ByVal IsActive As Integer, ByVal ActivatorUserID As Integer, _
                                         ByVal ActivateDate As String, ByVal PVActivateDate As String, _
                                         ByVal DeactivatorUserID As Integer, ByVal DeactivateDate As String, _
                                         ByVal PVDeactivateDate As String, ByVal CanEdit As Integer)

            ' Builds DataHub from LocalCS, which the most recent constructor call set.
            DataHub = New DataEnvironment(LocalCS)
            ' Rebuilds the shared position list from SecurePositionID before the per-position
            ' checks below read it.
            SearchLegalPosition(-1, FormTypeID, SecurePositionID)
            For i As Integer = 1 To LegalPositionArray_Count

                DataHub.rssqlHelpQuery.Source = "select * from  tblBelrovioAllowablePosition where FormID=" & FormID & "  and FormTypeID=" & FormTypeID & " and PositionID=" & CType(LegalPositionArray.Item(i - 1), Pos).PositionID & " "
                DataHub.rssqlHelpQuery.Open()
                ' An existing row is left untouched; the Else branch handles only positions that
                ' have no allowable-position row yet.
                If Not DataHub.rssqlHelpQuery.RecordCount = 0 Then
                Else
                    DataHub.spBelrovioInsertFormAllowablePositions(FormID, FormTypeID, CType(LegalPositionArray.Item(i - 1), Pos).PositionID, -1, IsActive, ActivatorUserID, ActivateDate, PVActivateDate, DeactivatorUserID, DeactivateDate, PVDeactivateDate)
                    ' Both conditions must hold. For example, CanEdit 1 with secure position 12
                    ' marks only position 12 as editable, while CanEdit 2 marks no position as
                    ' editable.
                    If (CanEdit = 1 AndAlso (SecurePositionID = CType(LegalPositionArray.Item(i - 1), Pos).PositionID)) Then
                        DataHub.rssqlCommand3.Open("update tblBelrovioAllowablePosition set EditPermission=1 where FormID=" & FormID & " and FormTypeID=" & FormTypeID & " and PositionID=" & CType(LegalPositionArray.Item(i - 1), Pos).PositionID & " ")
                    Else
                        DataHub.rssqlCommand3.Open("update tblBelrovioAllowablePosition set EditPermission=0 where FormID=" & FormID & " and FormTypeID=" & FormTypeID & " and PositionID=" & CType(LegalPositionArray.Item(i - 1), Pos).PositionID & " ")
                    End If

                End If
                ' The help query is closed each pass so it can be reopened with the next
                ' position's Source.
                DataHub.rssqlHelpQuery.Close()
            Next

        End Sub

        ' ____________________________________________________________________________
        Public Shared Sub SearchLegalPosition(ByVal FormID As Integer, ByVal FormTyeID As Integer, ByVal PositionID As Integer)
            ' ____________________________________________________________________________
            ' ID is selected position
            ' *FormID == -1 and FormTypeID ,  kol tableaie rad file sabet
            ' *FormID <> -1 , kol tableaie rad list marbote be in file

            Dim i, k, cntPos, LastPos As Integer
            ' FlagControlPos keeps the outer pass loop running. FlagAddedPos records whether the
            ' current index added any entry from tblPositionParent.
            Dim FlagControlPos, FlagAddedPos As Boolean
            Dim newPos As Pos
            ' curPos receives a copy of the stored Pos structure, so assigning to its fields does
            ' not change the entry held in the list.
            Dim curPos As Pos

            ' Replaces the shared list with a single placeholder entry, which is then overwritten
            ' by the start position. Each call therefore begins from exactly one entry, and
            ' whatever earlier calls left in the list is dropped.
            LegalPositionArray_Count = 1
            ' The capacity of 1 is only an initial size; the ArrayList grows as positions are
            ' added.
            LegalPositionArray = New ArrayList(1)
            For p As Integer = 1 To LegalPositionArray_Count
                newPos.PositionID = 0
                newPos.FlagFirstPeriod = False
                LegalPositionArray.Add(newPos)
            Next

            Dim temp As Pos
            With temp
                .PositionID = PositionID
                .FlagFirstPeriod = False
            End With
            ' The start position goes into slot 0 with its flag cleared, so the first pass queries
            ' both its ancestors and its same-level peers.
            LegalPositionArray(LegalPositionArray_Count - 1) = temp

            ' The outer loop keeps making passes over the list until a whole pass adds no
            ' position.
            FlagControlPos = True
            cntPos = 1
            ' k is the highest index whose tblPositionParent lookup added something. Indexes at or
            ' below k are not queried for parents again in later passes.
            k = 0
            LastPos = LegalPositionArray_Count
            While (FlagControlPos = True)
                ' The pass covers only the entries that existed when it began. Positions appended
                ' during the pass wait for the next pass.
                cntPos = LegalPositionArray_Count
                LastPos = LegalPositionArray_Count
                For i = 1 To cntPos
                    FlagAddedPos = False
                    ' Skips the tblPositionParent lookup for indexes already expanded. For
                    ' example, after start 10 adds 20 and 30 in pass 1, k is 1, and pass 2 queries
                    ' only indexes 2 and 3.
                    If i > k Then
                        ' Reads the tblPositionParent rows whose ChildID is this position, ordered
                        ' by NoLevel, so new entries are appended in that order.
                        DataHub.rssqlHelpQuery.Source = "select * from tblPositionParent where ChildID=" & CType(LegalPositionArray.Item(i - 1), Pos).PositionID & " order by NoLevel"
                        DataHub.rssqlHelpQuery.Open()
                        If DataHub.rssqlHelpQuery.RecordCount > 0 Then
                            ' Walks every returned row. The ID column of each row becomes a
                            ' candidate position.
                            While Not DataHub.rssqlHelpQuery.EOF()
                                ' The field text is converted with DBVal and checked against the
                                ' live entries, so a position appears at most once however many
                                ' paths reach it.
                                If Not IsInLegalPositionArray(DBVal(DataHub.rssqlHelpQuery.Fields("ID").ToString())) Then
                                    FlagAddedPos = True
                                    ' The count is raised together with each Add, which keeps
                                    ' LegalPositionArray_Count equal to the number of list
                                    ' entries.
                                    LegalPositionArray_Count = LegalPositionArray_Count + 1
                                    newPos.PositionID = DBVal(DataHub.rssqlHelpQuery.Fields("ID").ToString())
                                    newPos.FlagFirstPeriod = False
                                    LegalPositionArray.Add(newPos)
                                End If
                                ' Moves to the next row. Without this call the EOF test would
                                ' never turn true.
                                DataHub.rssqlHelpQuery.MoveNext()
                            End While
                        End If
                        ' Closed here so the same help query object can be reused for the
                        ' same-level lookups below.
                        DataHub.rssqlHelpQuery.Close()
                    End If
                    ' Only tblPositionParent additions move k. Positions added through the
                    ' same-level table do not change k, so they are expanded for parents in a
                    ' later pass.
                    If FlagAddedPos Then k = i
                    ' Takes a copy of the entry at index i. The flag set on it below stays on the
                    ' copy and is not written back to the list.
                    curPos = CType(LegalPositionArray.Item(i - 1), Pos)
                    With curPos
                        ' Every entry is added with the flag False and the copy's flag is never
                        ' written back, so this branch runs for each index visited in each pass.
                        If .FlagFirstPeriod = False Then
                            .FlagFirstPeriod = True

                            ' Same-level peers are collected in both directions. This first query
                            ' adds RelatedPositionID values where this position is the base,
                            ' limited to the given form type and to active rows.
                            DataHub.rssqlHelpQuery.Source = "select * from tblBelrovioSamePermLevelPosition " & _
                                                            "where BasePositionID=" & .PositionID & _
                                                            " and FormTypeID=" & FormTyeID & " and  IsActive=1 "
                            DataHub.rssqlHelpQuery.Open()
                            If DataHub.rssqlHelpQuery.RecordCount > 0 Then
                                While Not DataHub.rssqlHelpQuery.EOF()
                                    ' The duplicate check keeps the list free of repeats even
                                    ' though this block runs again for the same positions in later
                                    ' passes.
                                    If Not IsInLegalPositionArray(DBVal(DataHub.rssqlHelpQuery.Fields("RelatedPositionID").ToString())) Then
                                        LegalPositionArray_Count = LegalPositionArray_Count + 1
                                        newPos.PositionID = DBVal(DataHub.rssqlHelpQuery.Fields("RelatedPositionID").ToString())
                                        newPos.FlagFirstPeriod = False
                                        LegalPositionArray.Add(newPos)
                                    End If
                                    DataHub.rssqlHelpQuery.MoveNext()
                                End While
                            End If
                            DataHub.rssqlHelpQuery.Close()

                            ' The reverse direction: rows where this position is the related side
                            ' contribute their BasePositionID. A link stored only one way is still
                            ' followed both ways.
                            DataHub.rssqlHelpQuery.Source = "select * from tblBelrovioSamePermLevelPosition " & _
                                                            "where RelatedPositionID=" & CType(LegalPositionArray.Item(i - 1), Pos).PositionID & _
                                                            " and FormTypeID=" & FormTyeID & " and IsActive=1 "
                            DataHub.rssqlHelpQuery.Open()
                            If DataHub.rssqlHelpQuery.RecordCount > 0 Then
                                While Not DataHub.rssqlHelpQuery.EOF()
                                    ' Converted the same way as the other sources so that
                                    ' IsInLegalPositionArray compares like with like.
                                    If Not IsInLegalPositionArray(DBVal(DataHub.rssqlHelpQuery.Fields("BasePositionID").ToString())) Then
                                        LegalPositionArray_Count = LegalPositionArray_Count + 1
                                        newPos.PositionID = DBVal(DataHub.rssqlHelpQuery.Fields("BasePositionID").ToString())
                                        newPos.FlagFirstPeriod = False
                                        LegalPositionArray.Add(newPos)
                                    End If
                                    DataHub.rssqlHelpQuery.MoveNext()
                                End While
                            End If
                            DataHub.rssqlHelpQuery.Close()
                        End If
                    End With
                Next i

                ' Stops once a pass adds nothing. For example, with start 10 whose parent is 20
                ' and whose only peer is 25, pass 1 grows the count from 1 to 3, pass 2 adds
                ' nothing new, and the loop ends.
                If LastPos = LegalPositionArray_Count Then FlagControlPos = False
                ' agar tartibe vorud avalin maghamhari in form bud, nabayad sahihe in maghamhare ham dar ghesmate 
                ' peydakardane mahalehaye dastresi be hamin form bayad gerde shavad.
                ' pas dar while shart khorouj = Not (LastPos = LegalPositionArray_Count)
                ' bayad tanzim ani ke agar vorude in maghameh aval bud, sharte while nadashte bashad.
            End While

        End Sub
        ' ____________________________________________________________________________

        Structure Pos
            ''' <summary>
            ''' Position identifier stored as a Long. Callers compare it with Integer and Long
            ''' values.
            ''' </summary>
            Dim PositionID As Long
            ''' <summary>
            ''' Marks whether the same-level lookup has been done for this entry. Only FindSecurePos
            ''' writes the flag back into its array.
            ''' </summary>
            Dim FlagFirstPeriod As Boolean
        End Structure


        ''' <summary>
        ''' Shared list of boxed Pos values. Each SearchLegalPosition call replaces it, and it is
        ''' read by SearchLegalPos and IsInLegalPositionArray.
        ''' </summary>
        Public Shared LegalPositionArray As ArrayList

        ''' <summary>
        ''' Linear search over the first LegalPositionArray_Count entries. The Integer argument is
        ''' compared with the Long PositionID, and the scan stops at the first match.
        ''' </summary>
        Public Shared Function IsInLegalPositionArray(ByVal PositionID As Integer) As Boolean
            ' ___________________________________________________________
            ' *Doroste in check ghabel ast na khanei be in form dastresi
            ' dashte bashad
            ' *ba ejraye in ta'bee, age karbari be form dastresi dashte bashad,
            ' shar tasvir mishavad, vagarna dokme vared kardan ghabele faal nist
            ' *in tabee dar safahati ke SetAccessLevel be Higher,High,Average
            ' set mishavad, check mishavad.
            ' ___________________________________________________________
            Dim i As Integer
            Dim flag As Boolean = False
            ' The bound is the shared count, not the size of the ArrayList, so the list and the
            ' count must be kept in step.
            For i = 1 To LegalPositionArray_Count
                If CType(LegalPositionArray.Item(i - 1), Pos).PositionID = PositionID Then
                    flag = True
                    Exit For
                End If
            Next
            Return flag
        End Function
        ' ____________________________________________________________________________
#Region "Handle File Links"



#Region "Data Retrieval"
        '---------------------------------------------------------------------
        ' The slimmest version of querying the data: Make Command object based on
        ' the input query and return the scalar value to the calling function.
        Private Function QuerySelectScalar(ByVal queryString As String) As Object
            '---------------------------------------------------------------------
            Try
                ' Each call builds a new command on the shared instance connection. Command
                ' settings are not carried over between calls.
                Dim command As New SqlCommand
                command.Connection = curConnection
                command.CommandText = queryString

                ' Set the timeout to 30 seconds
                command.CommandTimeout = 30
                ' An open connection is closed first so that Open below does not fail. This also
                ' closes any reader still pending from QuerySelectForSmallResult on the same
                ' connection, so such a reader must be finished before the next query.
                If curConnection.State = ConnectionState.Closed Then
                    ' Do nothing
                Else
                    curConnection.Close()
                End If
                curConnection.Open()

                Dim Res As Object
                ' ExecuteScalar returns the first column of the first row. It returns Nothing when
                ' there are no rows and DBNull.Value when that cell is NULL, which is why callers
                ' test Is Nothing.
                Res = command.ExecuteScalar
                ' Reached only on success. When the query throws, the connection stays open until
                ' the next helper's close-first step closes it.
                curConnection.Close()
                Return Res
            Catch ex As Exception
                ' The rethrown message carries the full SQL text in double quotes after a line
                ' break, so a failing statement can be read straight from the error.
                Throw New Exception(ex.Message & vbCrLf & " Query : " & Chr(34) & queryString & Chr(34))
            End Try
        End Function
        '---------------------------------------------------------------------
        ' A cousin of QuerySelect. The only difference is that instead of
        ' returning DataSet (which is useful for solid big serious operations)
        ' we return a forward-only read only DataReader.
        Private Function QuerySelectForSmallResult(ByVal queryString As String) As SqlDataReader
            '---------------------------------------------------------------------
            Try
                ' Same setup as QuerySelectScalar, but the caller receives an open reader instead
                ' of a value.
                Dim command As New SqlCommand
                command.Connection = curConnection
                command.CommandText = queryString

                ' Set the timeout to 30 seconds
                command.CommandTimeout = 30
                ' Closes a connection left open by an earlier call before it is reopened for the
                ' reader.
                If curConnection.State = ConnectionState.Closed Then
                    ' Do nothing
                Else
                    curConnection.Close()
                End If
                curConnection.Open()

                Dim Res As SqlDataReader
                ' CommandBehavior.CloseConnection ties the connection to the reader. When the
                ' caller closes the returned reader, the shared connection closes as well, and
                ' until then it stays open.
                Res = command.ExecuteReader(CommandBehavior.CloseConnection)
                Return Res
            Catch ex As Exception
                Throw New Exception(ex.Message & vbCrLf & " Query : " & Chr(34) & queryString & Chr(34))
            End Try
        End Function
        '---------------------------------------------------------------------
        Private curConnection As SqlConnection
        ''' <summary>
        ''' Runs a query into a new DataSet whose single result table is named by
        ''' defaultDataSetTableName. Every SelectFrom overload ends here.
        ''' </summary>
        Private Function QuerySelect(ByVal queryString As String) As DataSet
            '-------------------------------------
            Try
                Dim command As New SqlCommand
                command.Connection = curConnection
                command.CommandText = queryString

                ' Set the timeout to 30 seconds
                command.CommandTimeout = 30

                Dim dataAdapter As New SqlDataAdapter
                ' The adapter uses the command above. Because the connection is opened explicitly
                ' first, Fill leaves it open, and the Close below is needed.
                dataAdapter.SelectCommand = command

                If curConnection.State = ConnectionState.Closed Then
                    ' Do nothing
                Else
                    curConnection.Close()
                End If
                curConnection.Open()

                ' Fill the DataSet.
                Dim dataSet As New DataSet
                ' Fill runs whatever statement is in queryString. SaveChilds relies on this to run
                ' an INSERT through QuerySelect and ignore the empty result.
                dataAdapter.Fill(dataSet, defaultDataSetTableName)
                curConnection.Close()
                Return dataSet
            Catch ex As Exception
                Throw New Exception(ex.Message & vbCrLf & " Query : " & Chr(34) & queryString & Chr(34))
            End Try
        End Function
        '---------------------------------------------------------------------
        Private Sub QueryExecute(ByVal queryString As String)
            '---------------------------------------------------------------------

            ' Create a SqlCommand object
            Dim command As New SqlCommand
            ' Runs statements that return no rows. Unlike the select helpers it does not close a
            ' lingering open connection before Open, so it expects the connection to be closed on
            ' entry.
            command.Connection = curConnection
            command.CommandText = queryString

            ' Opened before the Try, so if Open itself fails, the Finally below does not run.
            curConnection.Open()
            Try
                ' The Finally closes the connection whether or not the statement succeeds, so
                ' Insert, Update and Delete never leave it open.
                command.ExecuteNonQuery()
            Finally
                curConnection.Close()
            End Try

        End Sub
#End Region

#Region "Execute Stored Procedure"
        '_________________________________________________________________________________________________________
        Public Function RunStoredProcedure(ByVal name As String, ByRef parameterValues As ArrayList) As Object
            '_________________________________________________________________________________________________________

            ' Create a SqlCommand object
            Dim command As New SqlCommand
            ' Runs a stored procedure by name. Arguments are matched by position to the parameters
            ' the server reports. Output values are copied back into parameterValues, and the
            ' procedure's return value is returned.
            command.Connection = curConnection
            command.CommandText = name
            command.CommandType = CommandType.StoredProcedure

            ' Set the timeout to 5 minutes
            command.CommandTimeout = 300

            Dim parameterNames As New ArrayList
            Dim parameterDirections As New ArrayList
            Dim parameterTypes As New ArrayList
            Dim parameterSizes As New ArrayList

            ' Asks the server for the procedure's parameter list. The four lists come back
            ' index-aligned, with the return-value parameter left out.
            GetStoredProcedureParameters(name, parameterNames, parameterDirections, parameterTypes, parameterSizes)

            ' Add parameters to the command object
            For i As Integer = 0 To parameterNames.Count - 1
                ' The "@" prefix that GetStoredProcedureParameters removed is put back.
                ' parameterValues must hold at least as many items as the procedure declares, in
                ' declaration order; otherwise Item(i) throws.
                command.Parameters.Add("@" & CStr(parameterNames.Item(i)), CType(parameterTypes.Item(i), SqlDbType), CInt(parameterSizes.Item(i)))
                command.Parameters(i).Value = parameterValues.Item(i)
                ' The direction reported by the server is applied, so output and input/output
                ' parameters come back filled after the call.
                command.Parameters(i).Direction = CType(parameterDirections.Item(i), ParameterDirection)
            Next

            ' Add the return value parameter
            command.Parameters.Add("RETURN_VALUE", SqlDbType.Variant).Direction = ParameterDirection.ReturnValue
            ' The connection is opened without the close-first step, so it must be closed on
            ' entry; the Finally below closes it again.
            curConnection.Open()
            Try
                ' Any result set is ignored. Only the output parameters and the return value are
                ' read after the call.
                command.ExecuteScalar()
            Finally
                curConnection.Close()
            End Try
            ' Writes output values back into the caller's list, which is visible to the caller
            ' because ArrayList is a reference type. Positions that are input only keep the values
            ' the caller supplied.
            For i As Integer = 0 To parameterNames.Count - 1
                If (command.Parameters("@" & CStr(parameterNames.Item(i))).Direction = ParameterDirection.InputOutput) OrElse _
                   (command.Parameters("@" & CStr(parameterNames.Item(i))).Direction = ParameterDirection.Output) Then

                    ' Reads by index i, which matches the parameter name checked above because
                    ' parameters were added in the same order as the names.
                    parameterValues.Item(i) = command.Parameters(i).Value

                End If
            Next i

            ' A missing return value becomes 0. For example, UserHasRole treats only a return of 1
            ' as a grant, so 0 counts as a denial.
            If Not command.Parameters("RETURN_VALUE").Value Is Nothing Then
                Return command.Parameters("RETURN_VALUE").Value
            Else
                Return 0
            End If
        End Function

        '_________________________________________________________________________________________________________
        Public Sub GetStoredProcedureParameters(ByVal name As String, _
                                                 ByRef parameterNames As ArrayList, _
                                                 ByRef parameterDirections As ArrayList, _
                                                 ByRef parameterTypes As ArrayList, _
                                                 ByRef parameterSizes As ArrayList)
            '_________________________________________________________________________________________________________
            Dim command As New SqlCommand
            ' Uses a separate command so that DeriveParameters can fill its Parameters collection
            ' without touching the caller's command.
            command.Connection = curConnection
            command.CommandText = name
            command.CommandType = CommandType.StoredProcedure
            command.CommandTimeout = 3000

            ' Open the connection and retrieve parameters information
            If curConnection.State = ConnectionState.Closed Then
                ' Do nothing
            Else
                ' DeriveParameters needs an open connection. A connection left open earlier is
                ' closed and reopened so Open does not fail.
                curConnection.Close()
            End If
            curConnection.Open()
            ' DeriveParameters queries the server and fills the command with every parameter,
            ' including the return value at index 0.
            SqlCommandBuilder.DeriveParameters(command)

            ' Clear all the arrays
            parameterNames.Clear()
            ' The caller's lists are cleared, so they must not be Nothing, and anything already in
            ' them is discarded.
            parameterDirections.Clear()
            parameterTypes.Clear()
            parameterSizes.Clear()

            ' Collect information of all parameters
            For i As Integer = 1 To command.Parameters.Count - 1
                ' The loop starts at 1 to skip the return-value parameter at index 0. Substring(1)
                ' removes the leading "@". For example, "@FormID" is stored as "FormID".
                parameterNames.Add(command.Parameters(i).ParameterName.Substring(1))
                parameterDirections.Add(command.Parameters(i).Direction)
                parameterTypes.Add(command.Parameters(i).SqlDbType)
                ' Size is stored together with name, direction and type, so RunStoredProcedure can
                ' recreate each parameter exactly.
                parameterSizes.Add(command.Parameters(i).Size)
            Next

            ' Close the connection
            curConnection.Close()
        End Sub
#End Region

#Region "Simple Data Retrieval"
        '---------------------------------------------------------------------
        ' Return (i.e. SELECT) a scalar value from a database table
        Private Function SelectScalar(ByVal tableName As String, _
                                       ByVal column As String, _
                                       ByVal condition As String) As Object
            '---------------------------------------------------------------------
            Return SelectScalar(tableName, column, condition, "")
        End Function

        '-------------------------------------------------
        Private Function SelectScalar(ByVal tableName As String, _
                                       ByVal column As String, _
                                       ByVal condition As String, _
                                       ByVal extra As String) As Object
            '-------------------------------------------------
            If tableName.Trim = "" OrElse column.Trim = "" Then
                ' A blank table or column returns Nothing, which callers cannot tell apart from a
                ' query with no rows. DataExists therefore reports False for blank names.
                Return Nothing
            End If

            Dim newQuery As String = ""

            ' Builds the query as plain text. For example, ("tblX", "ID", "", "order by ID Desc")
            ' becomes "Select ID From tblX order by ID Desc".
            newQuery &= "Select " & column
            newQuery &= " From " & tableName

            ' Where is added only when the condition is not blank, so an empty condition reads
            ' from the whole table.
            If condition.Trim <> "" Then
                newQuery &= " Where " & condition
            End If
            If extra.Trim <> "" Then
                ' extra is appended as written after the Where part. It is how callers add ORDER
                ' BY clauses.
                newQuery &= " " & extra
            End If

            Return QuerySelectScalar(newQuery)
        End Function

        '---------------------------------------------------------------------
        ' When only one column is needed
        Public Function SelectFrom(ByVal tableName As String, _
                                    ByVal column As String, _
                                    ByVal condition As String) As DataSet
            '---------------------------------------------------------------------
            Return SelectFrom(tableName, column, condition, "")
        End Function
        '---------------------------------------------------------------------
        Public Function SelectFrom(ByVal tableName As String, _
                                    ByVal column As String, _
                                    ByVal condition As String, _
                                    ByVal extra As String) As DataSet
            '---------------------------------------------------------------------
            Dim columns As New ArrayList
            ' Wraps the single column in a list so that every SelectFrom overload ends in the same
            ' builder.
            columns.Add(column)
            Return SelectFrom(tableName, columns, condition, extra)
        End Function

        '---------------------------------------------------------------------
        ' Same as SelectScalar, except that instead of a scalar value, the function
        ' returns a DataSet.
        Public Function SelectFrom(ByVal tableName As String, _
                                    ByVal columns As ArrayList, _
                                    ByVal condition As String) As DataSet
            '---------------------------------------------------------------------
            Return SelectFrom(tableName, columns, condition, "")
        End Function
        '---------------------------------------------------------------------
        Public Function SelectFrom(ByVal tableName As String, _
                                    ByVal columns As ArrayList, _
                                    ByVal condition As String, _
                                    ByVal extra As String) As DataSet
            '---------------------------------------------------------------------
            If tableName.Trim = "" OrElse columns.Count = 0 Then
                ' Returns Nothing, not an empty DataSet. The callers here read .Tables from the
                ' result directly, so they always pass a table name and at least one column.
                Return Nothing
            End If

            Dim newQuery As String = ""
            newQuery &= "Select "
            For i As Integer = 0 To columns.Count - 1
                ' Each column is written with ", " after it, and the last two characters are
                ' removed below. For example, ["ID", "Name"] becomes "Select ID, Name".
                newQuery &= columns.Item(i) & ", "
            Next
            newQuery = newQuery.Substring(0, newQuery.Length - 2)
            newQuery &= " From " & tableName

            If condition.Trim <> "" Then
                newQuery &= " Where " & condition
            End If
            If extra.Trim <> "" Then
                newQuery &= " " & extra
            End If

            ' The finished text runs through QuerySelect, so the result table is named by
            ' defaultDataSetTableName.
            Return QuerySelect(newQuery)
        End Function

        '_________________________________________________________________________________________________________
        Public Sub Insert(ByVal tableName As String, _
                           ByVal columns As ArrayList, _
                           ByVal values As ArrayList)
            '_________________________________________________________________________________________________________
            If tableName.Trim = "" OrElse columns.Count = 0 OrElse columns.Count <> values.Count Then
                ' Returns silently when the table is blank, there are no columns, or the column
                ' and value counts differ, so such a call writes nothing.
                Return
            End If

            Dim newQuery As String = ""
            ' Produces the form "Insert Into t (a, b) Select v1, v2", with a SELECT list in place
            ' of VALUES.
            newQuery &= "Insert Into " & tableName & " "

            newQuery &= "("
            For i As Integer = 0 To columns.Count - 1
                newQuery &= columns.Item(i) & ", "
            Next
            newQuery = newQuery.Substring(0, newQuery.Length - 2)
            newQuery &= ")"

            newQuery &= " Select "
            For i As Integer = 0 To values.Count - 1

                ' A value whose text starts with a single quote is treated as a quoted literal.
                ' Its outer characters are removed, inner quotes are doubled, and it is wrapped
                ' again. For example, 'O'Neil' becomes 'O''Neil'. An empty value makes
                ' Substring(0, 1) throw.
                If values(i).ToString.Substring(0, 1) = "'" Then
                    ' The cleaned value is written back into the caller's ArrayList, so the caller
                    ' sees the changed value after the call.
                    values(i) = "'" & values(i).ToString.Substring(1, values(i).ToString.Length - 2).Replace("'", "''") & "'"
                End If
                ' Values that do not start with a quote go into the SQL as written. Numbers, NULL
                ' and SQL expressions pass through unchanged, and text must be quoted by the
                ' caller.
                newQuery &= values.Item(i) & ", "

            Next
            newQuery = newQuery.Substring(0, newQuery.Length - 2)

            QueryExecute(newQuery)
        End Sub

        '_________________________________________________________________________________________________________
        Public Sub Update(ByVal tableName As String, _
                           ByVal column As String, _
                           ByVal value As String, _
                           ByVal condition As String)
            '_________________________________________________________________________________________________________
            Dim columns As New ArrayList
            ' Single-column form. The value goes through the same quote handling as the list
            ' overload, so "NULL" or an expression passes through as SQL.
            columns.Add(column)
            Dim values As New ArrayList
            values.Add(value)
            Update(tableName, columns, values, condition)
        End Sub

        '_________________________________________________________________________________________________________
        Public Sub Update(ByVal tableName As String, _
                           ByVal columns As ArrayList, _
                           ByVal values As ArrayList, _
                           ByVal condition As String)
            '_________________________________________________________________________________________________________
            If tableName.Trim = "" OrElse columns.Count = 0 OrElse columns.Count <> values.Count Then
                ' Mismatched or empty lists return without running anything, the same guard that
                ' Insert uses.
                Return
            End If

            Dim newQuery As String = ""
            newQuery &= "Update " & tableName

            newQuery &= " Set "
            For i As Integer = 0 To columns.Count - 1
                ' Same quoted-literal rule as Insert: only values that start with a single quote
                ' have their inner quotes doubled.
                If values(i).ToString.Substring(0, 1) = "'" Then
                    values(i) = "'" & values(i).ToString.Substring(1, values(i).ToString.Length - 2).Replace("'", "''") & "'"
                End If
                ' Builds "col = value" pairs joined by ", ". The trailing separator is removed
                ' below.
                newQuery &= columns.Item(i) & " = " & values.Item(i) & ", "
            Next
            newQuery = newQuery.Substring(0, newQuery.Length - 2)

            ' With a blank condition no Where is added, so the statement updates every row of the
            ' table.
            If condition.Trim <> "" Then
                newQuery &= " Where " & condition
            End If

            QueryExecute(newQuery)
        End Sub

        '_________________________________________________________________________________________________________
        Public Sub Delete(ByVal tableName As String, _
                           ByVal condition As String)
            '_________________________________________________________________________________________________________
            If tableName.Trim = "" Then
                ' A blank table name returns without running anything.
                Return
            End If

            Dim newQuery As String = ""
            ' "Delete t Where cond". A blank condition deletes every row of the table.
            newQuery &= "Delete " & tableName

            If condition.Trim <> "" Then
                newQuery &= " Where " & condition
            End If

            QueryExecute(newQuery)
        End Sub

        '_________________________________________________________________________________________________________
        Public Function DataExists(ByVal tableName As String, ByVal condition As String) As Boolean
            '_________________________________________________________________________________________________________
            Return Not (SelectScalar(tableName, "*", condition) Is Nothing)
        End Function

        '_________________________________________________________________________________________________________
        Public Function FormHasAccountingInfection(ByVal formTypeID As Long) As Boolean
            '_________________________________________________________________________________________________________
            Return DataExists("tblBelrovioFormType", "ID = " & formTypeID & " And AffectOnAccountingSystem = 1")
        End Function

        '_________________________________________________________________________________________________________
        Public Function FormHasInventoryInfection(ByVal formTypeID As Long) As Boolean
            '_________________________________________________________________________________________________________
            Return DataExists("tblBelrovioFormType", "ID = " & formTypeID & " And HaveInventoryInfection >= 1")
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetFormInventoryInfection(ByVal formTypeID As Long) As Integer
            '_________________________________________________________________________________________________________
            Dim tempObject As Object

            ' Reads HaveInventoryInfection of the form type through SelectScalar. Nothing means no
            ' such form type, and that becomes -1.
            tempObject = GetTableColumnValue("tblBelrovioFormType", "HaveInventoryInfection", "ID=" & formTypeID)

            If Not tempObject Is Nothing Then
                ' The Object is converted to text implicitly and then parsed, so the column must
                ' hold a whole number.
                Return Integer.Parse(tempObject)
            Else
                Return -1
            End If

        End Function

        '_________________________________________________________________________________________________________
        Public Function GetCaptionInLanguage(ByVal captionID As Long) As String
            '_________________________________________________________________________________________________________
            Return GetCaptionInLanguage(captionID, 5, False)
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetCaptionInLanguage(ByVal captionID As Long, _
                                                  ByVal LanguageID As Integer) As String
            '_________________________________________________________________________________________________________
            Return GetCaptionInLanguage(captionID, LanguageID, False)
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetCaptionInLanguage(ByVal captionID As Long, _
                                                  ByVal persistLanguage As Boolean) As String
            '_________________________________________________________________________________________________________
            Return GetCaptionInLanguage(captionID, 5, persistLanguage)
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetCaptionInLanguage(ByVal captionID As Long, _
                                                  ByVal LanguageID As Integer, _
                                                  ByVal persistLanguage As Boolean) As String
            '_________________________________________________________________________________________________________

            Dim controlTitle As String = ""

            Return controlTitle

        End Function

        '_________________________________________________________________________________________________________
        Public Sub GetLookupTableData(ByVal tableName As String, _
                                       ByRef ids As ArrayList, _
                                       ByRef names As ArrayList)
            '_________________________________________________________________________________________________________
            Dim columns As New ArrayList
            ' Only the ID and Name columns are selected, so the table must have both.
            columns.Add("ID")
            columns.Add("Name")

            Dim dataSet As DataSet
            dataSet = SelectFrom(tableName, columns, "")

            ' The caller's lists are cleared and then filled index-aligned, so ids(n) and names(n)
            ' always come from the same row.
            ids.Clear()
            names.Clear()

            For i As Integer = 0 To dataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                ids.Add(dataSet.Tables(defaultDataSetTableName).Rows(i)("ID"))
                names.Add(dataSet.Tables(defaultDataSetTableName).Rows(i)("Name"))
            Next i
        End Sub

        '_________________________________________________________________________________________________________
        Public Sub GetChildColumnAndTable(ByVal tableName As String, _
                                           ByRef childTableName As String, _
                                           ByRef ReferenceTableChildColumnName As String)
            '_________________________________________________________________________________________________________
            childTableName = ""
            ' Both outputs are reset first, so a failed lookup leaves them empty instead of
            ' holding the caller's earlier values.
            ReferenceTableChildColumnName = ""

            Dim dataSet As DataSet

            ' Finds one column of a table whose name ends in "Childs" and starts with the first
            ' six characters of tableName, skipping the NoLevel, LevelNumber and ChildID columns.
            ' For example, "tblAccount" gives the prefix "tblAcc". A tableName shorter than six
            ' characters makes Substring throw.
            dataSet = SelectFrom("tblBelrovioColumn", "Top 1 *", "TableName like '%Childs' and TableName like '" & tableName.Substring(0, 6) & "%' and Name <> 'NoLevel' and Name <> 'LevelNumber' and Name <> 'ChildID'")

            ' No match leaves both outputs as empty strings.
            If dataSet.Tables(defaultDataSetTableName).Rows.Count = 0 Then
                Return
            End If

            ' String.Concat turns a DBNull cell into an empty string, so the outputs are never
            ' Nothing.
            childTableName = String.Concat(dataSet.Tables(defaultDataSetTableName).Rows(0)("TableName"))
            ReferenceTableChildColumnName = String.Concat(dataSet.Tables(defaultDataSetTableName).Rows(0)("Name"))
        End Sub

        '_________________________________________________________________________________________________________
        Public Function GetFormComponentForeignKey(ByVal formTypeID As Long, _
                                                    ByVal dependentTable As String, _
                                                    ByVal relComponentID As Long) As String
            '_________________________________________________________________________________________________________
            Dim ReferenceTable As String
            ' Resolves the master table of the form type and then delegates. An unknown form type
            ' gives an empty ReferenceTable.
            ReferenceTable = GetTableColumnStringValue("tblBelrovioTableFormRelationship", "TableName", "IsMaster=1 and FormTypeID=" & formTypeID)
            Return GetFormComponentForeignKey(ReferenceTable, dependentTable, relComponentID)
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetFormComponentForeignKey(ByVal ReferenceTable As String, _
                                                    ByVal dependentTable As String, _
                                                    ByVal relComponentID As Long) As String
            '_________________________________________________________________________________________________________
            Dim ReferenceKey As String
            ' Finds the column name bound to the form control. If none is found, String.Concat
            ' gives "", and the last overload then drops the ReferenceKey condition.
            ReferenceKey = GetTableColumnStringValue("tblBelrovioColumn", "Name", "ID in (Select TableColumnID from tblBelrovioFormControl Where ID=" & relComponentID & ")")
            Return GetFormComponentForeignKey(ReferenceTable, dependentTable, ReferenceKey)
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetFormComponentForeignKey(ByVal ReferenceTable As String, _
                                                    ByVal dependentTable As String, _
                                                    ByVal ReferenceKey As String) As String
            '_________________________________________________________________________________________________________
            Return String.Concat(SelectScalar("tblBelrovioRelatedTables", "ForeignKey", "ReferenceTable='" & ReferenceTable & "' and DependentTable='" & dependentTable & "'" & _
                                                                                     If(ReferenceKey <> "", " and ReferenceKey ='" & ReferenceKey & "'", "")))
        End Function
        '_________________________________________________________________________________________________________
        Public Function TableHaveColumn(ByVal tableName As String, ByVal columnName As String) As Boolean
            '_________________________________________________________________________________________________________
            Return DataExists("sysColumns", "Name = '" & columnName & "' And id = Object_id('" & tableName & "')")
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetFormPrimaryTable(ByVal formTypeID As Long) As String
            '_________________________________________________________________________________________________________
            Return GetTableColumnStringValue("tblBelrovioTableFormRelationship", "TableName", "FormTypeID=" & formTypeID & " And IsMaster=1")
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetTablePrimaryForm(ByVal tableName As String) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object
            ' Looks up the form type for which this table is the master. Nothing means there is
            ' none, and that becomes -1.
            tempObject = SelectScalar("tblBelrovioTableFormRelationship", "FormTypeID", "TableName = '" & tableName & "' And IsMaster=1")
            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetTableColumnStringValue(ByVal tableName As String, ByVal column As String, ByVal condition As String) As String
            '_________________________________________________________________________________________________________
            Return String.Concat(GetTableColumnValue(tableName, column, condition))
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetTableColumnValue(ByVal tableName As String, ByVal column As String, ByVal condition As String) As Object
            '_________________________________________________________________________________________________________
            Return SelectScalar(tableName, column, condition)
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetLastCreatedComponentID() As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object
            ' Sorting by ID descending and keeping the first scalar gives the highest control ID.
            ' An empty table gives -1.
            tempObject = SelectScalar("tblBelrovioFormControl", "ID", "", "order by ID Desc")
            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If
        End Function

        '_________________________________________________________________________________________________________
        Public Sub GetRowValues(ByVal tableName As String, _
                                 ByVal column As String, _
                                 ByVal condition As String, _
                                 ByRef fields As ArrayList, _
                                 ByRef values As ArrayList, _
                                 ByRef types As ArrayList)
            '_________________________________________________________________________________________________________

            Dim newColumns As New ArrayList
            ' Wraps the single column in a list and delegates, so both overloads fill the lists
            ' the same way.
            newColumns.Add(column)
            GetRowValues(tableName, newColumns, condition, fields, values, types)
        End Sub

        '_________________________________________________________________________________________________________
        Public Sub GetRowValues(ByVal tableName As String, _
                                 ByVal columns As ArrayList, _
                                 ByVal condition As String, _
                                 ByRef fields As ArrayList, _
                                 ByRef values As ArrayList, _
                                 ByRef types As ArrayList)
            '_________________________________________________________________________________________________________

            Dim dataSet As DataSet
            ' Runs the select and keeps only the first row. Further matching rows are ignored.
            dataSet = SelectFrom(tableName, columns, condition)

            ' No row leaves the output lists unchanged.
            If dataSet.Tables(defaultDataSetTableName).Rows.Count = 0 Then
                Return
            End If

            ' The lists are appended to without being cleared, so repeated calls add more entries.
            ' fields, values and types stay index-aligned per column.
            For i As Integer = 0 To dataSet.Tables(defaultDataSetTableName).Columns.Count - 1
                fields.Add(dataSet.Tables(defaultDataSetTableName).Columns(i).ColumnName)
                values.Add(dataSet.Tables(defaultDataSetTableName).Rows(0).Item(i))
                ' The type is stored as a TypeCode for the column's .NET data type, not as the SQL
                ' type name.
                types.Add(Type.GetTypeCode(dataSet.Tables(defaultDataSetTableName).Columns(i).DataType))
            Next

        End Sub

        '_________________________________________________________________________________________________________
        Public Function GetTableMixedValue(ByVal tableName As String, ByVal expression As String, ByVal condition As String) As Object
            '_________________________________________________________________________________________________________
            Return SelectScalar(tableName, expression & " As Val", condition)
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetFormTypeIDByReportID(ByVal reportID As Long) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object
            ' Maps a report to the form type whose ReportID matches. The first matching row wins,
            ' and no match gives -1.
            tempObject = GetTableColumnValue("tblBelrovioFormType", "ID", "ReportID=" & reportID)
            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If
        End Function

        '_________________________________________________________________________________________________________
        Public Function FormHasEvent(ByVal formTypeID As Long) As Boolean
            '_________________________________________________________________________________________________________
            Dim tempObject As Object
            ' Counts the event IDs that fall in the form type's block through integer division.
            ' For example, formTypeID 25 matches IDs 2500 to 2524, and formTypeID 3 matches 300 to
            ' 302. A formTypeID of 0 makes the server raise a divide-by-zero error.
            tempObject = SelectScalar("tblBelrovioFormEventTypeL", "Count(*) as cnt", "ID/" & formTypeID & " =100 and ID%" & formTypeID & " between 0 and 99")
            ' A count aggregate always returns one row, so the result is True exactly when the
            ' count is non-zero.
            Return If(Not tempObject Is Nothing AndAlso Long.Parse(tempObject) <> 0, True, False)
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetTableColumnType(ByVal tableColumnID As Long) As String
            '_________________________________________________________________________________________________________
            Return GetTableColumnStringValue("tblBelrovioColumn", "Type", "ID in (Select TableColumnID from tblBelrovioFormControl Where ID=" & tableColumnID & ")")
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetTableColumnType(ByVal tableName As String, ByVal column As String) As String
            '_________________________________________________________________________________________________________
            Return GetTableColumnStringValue("tblBelrovioColumn", "Type", "TableName = '" & tableName & "' And Name = '" & column & "'")
        End Function

        ' It is a relative column for:
        '   Between two local operation:
        '       If we want to make referenced acc for each form with local operations, who is the correct id picker for local ops.?
        '   Between two invoked forms:
        '       If we want to show the form result for each record of ML form, in each form what is the correct id picker column?
        '_________________________________________________________________________________________________________
        Public Function GetRelativeColumnID(ByVal formTypeID As Long, ByVal ReferenceTable As String, _
                                             ByVal dependentTable As String, _
                                             ByVal foreignKey As String) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object
            ' Picks a control on the form, excluding BROWSER_Subject and ControlTypeID 1001, whose
            ' column is the reference key of the given relationship. The first row returned wins,
            ' and no match gives -1.
            tempObject = GetTableColumnValue("tblBelrovioFormControl", "ID", "Name<>'BROWSER_Subject' and ControlTypeID<>1001 and FormTypeID=" & formTypeID & " and TableColumnID in (Select ID from tblBelrovioColumn Where TableName='" & ReferenceTable & "' and Name in (Select ReferenceKey From tblBelrovioRelatedTables Where ReferenceTable='" & ReferenceTable & " ' and DependentTable='" & dependentTable & "' and ForeignKey='" & foreignKey & "'))")

            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetAccID(ByVal formTypeID As Long, ByVal formID As Long) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object

            ' Finds the tblACITrans row generated for this form instance. -1 means none exists.
            tempObject = GetTableColumnValue("tblACITrans", "ID", "FormTypeID=" & formTypeID & " and FormID=" & formID)

            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetAccFormTypeID() As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object

            ' Finds the form type that has tblACITrans as its master table. -1 when no such form
            ' type is defined.
            tempObject = GetTableColumnValue("tblBelrovioTableFormRelationship", "FormTypeID", "TableName='tblACITrans' and IsMaster=1")

            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetInvokeEnterID(ByVal formTypeID As Long, ByVal formID As Long) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object

            ' Same lookup against tblInvEnter for this form instance. -1 when none exists.
            tempObject = GetTableColumnValue("tblInvEnter", "ID", "FormTypeID=" & formTypeID & " and FormID=" & formID)

            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If

        End Function
        '_________________________________________________________________________________________________________
        Public Function GetInvokeEnterFormTypeID() As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object

            ' The form type whose master table is tblInvEnter, or -1.
            tempObject = GetTableColumnValue("tblBelrovioTableFormRelationship", "FormTypeID", "TableName='tblInvEnter' and IsMaster=1")

            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If

        End Function
        '_________________________________________________________________________________________________________
        Public Function GetInvokeExitID(ByVal formTypeID As Long, ByVal formID As Long) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object

            ' Same lookup against tblInvExit for this form instance, or -1.
            tempObject = GetTableColumnValue("tblInvExit", "ID", "FormTypeID=" & formTypeID & " and FormID=" & formID)

            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If

        End Function

        '_________________________________________________________________________________________________________
        Public Function GetInvokeExitFormTypeID() As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object

            ' The form type whose master table is tblInvExit, or -1.
            tempObject = GetTableColumnValue("tblBelrovioTableFormRelationship", "FormTypeID", "TableName='tblInvExit' and IsMaster=1")

            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If

        End Function
#Region "ReportViewer Invoked ValueStr Stuff"
        '_________________________________________________________________________________________________________
        ' What this method does is that, having the formTypeID of the dependent form 
        ' and the controlFormTypeID of the host form, builds a ValueStr that you can
        ' pass to spBelrovioL31bSetInvokeValues that will fill in all the invoked values.
        ' It also makes a ValueStr for finding the form that is being invoked from the host form's details.
        Public Sub MakeInvokedValueAndIDWhereClause(ByVal formTypeID As Long, ByVal controlFormTypeID As Long, ByRef invokedValueStr As String, ByRef idWhereClause As String)
            '_________________________________________________________________________________________________________
            Dim dataSet As DataSet

            ' The two halves of the UNION cover both directions of a relationship. In the first,
            ' the control on the formTypeID form is on the reference side and the control on the
            ' controlFormTypeID form is on the dependent side. In the second the roles are
            ' swapped. Both skip ControlTypeID 1001 and dependent controls whose names start with
            ' BROWSER_.
            dataSet = _
                QuerySelect("Select a.ID as aID, a.FormTypeID, b.ID as bID, b.FormTypeID, b.Name as bName from tblBelrovioFormControl a inner join tblBelrovioColumn a_c on a.TableColumnID=a_c.ID, tblBelrovioRelatedTables z,  tblBelrovioFormControl b inner join tblBelrovioColumn b_c on b.TableColumnID=b_c.ID  where (a_c.TableName=z.ReferenceTable and a_c.Name=z.ReferenceKey       and b_c.TableName=z.DependentTable and b_c.Name=z.ForeignKey       and a.ControlTypeID<>1001 and b.ControlTypeID<>1001) " & _
                            " and left(b.name,8)<>'BROWSER_' and a.FormTypeID=" & formTypeID & " and b.FormTypeID=" & controlFormTypeID & _
                            " Union Select a.ID as aID, a.FormTypeID, b.ID as bID, b.FormTypeID, b.Name as bName from tblBelrovioFormControl a inner join tblBelrovioColumn a_c on a.TableColumnID=a_c.ID, tblBelrovioRelatedTables z,  tblBelrovioFormControl b inner join tblBelrovioColumn b_c on b.TableColumnID=b_c.ID  where (a_c.TableName=z.DependentTable and a_c.Name=z.ForeignKey       and b_c.TableName=z.ReferenceTable and b_c.Name=z.ReferenceKey       and a.ControlTypeID<>1001 and b.ControlTypeID<>1001) " & _
                            " and a.FormTypeID=" & formTypeID & " and b.FormTypeID=" & controlFormTypeID & " and left(b.name,8)<>'BROWSER_'")

            ' With no matching pairs both ByRef outputs are left as the caller passed them. They
            ' are reset only when there is something to write.
            If dataSet.Tables(defaultDataSetTableName).Rows.Count = 0 Then
                Return
            End If

            invokedValueStr = ""
            idWhereClause = ""

            For i As Integer = 0 To dataSet.Tables(defaultDataSetTableName).Rows.Count - 1

                ' Builds "$bID=#aID" pairs joined by ":". For example, rows (bID 7, aID 3) and
                ' (bID 9, aID 4) give "$7=#3:$9=#4".
                invokedValueStr &= If(invokedValueStr = "", "", ":") & _
                        "$" & dataSet.Tables(defaultDataSetTableName).Rows(i)("bID") & "=#" & dataSet.Tables(defaultDataSetTableName).Rows(i)("aID")
                ' The same pairs are written as a condition, "bName=#aID" joined by " and ". For
                ' example, "ColA=#3 and ColB=#4".
                idWhereClause &= If(idWhereClause = "", "", " and ") & _
                        dataSet.Tables(defaultDataSetTableName).Rows(i)("bName") & "=#" & dataSet.Tables(defaultDataSetTableName).Rows(i)("aID")

            Next i

        End Sub
        '_________________________________________________________________________________________________________
        Public Sub MakeMGRReportViewerParameterValue(ByVal formTypeID As Long, ByVal reportID As Long, _
                                                      ByRef parameterValueStr As String)
            '_________________________________________________________________________________________________________
            Dim dataSet As DataSet

            ' These columns become the select list over the joined tables below. bParameterID is
            ' what each output pair is keyed on.
            Dim newColumns As New ArrayList
            newColumns.Add("a.ID aID")
            newColumns.Add("a.FormTypeID")
            newColumns.Add("b.ParameterID as bParameterID")

            ' Links each control on the form to each report parameter whose column is the
            ' dependent side of a relationship. Only this one direction is considered, and only
            ' ControlTypeID 1001 controls are excluded.
            dataSet = SelectFrom("tblBelrovioFormControl a inner join tblBelrovioColumn a_c on a.TableColumnID=a_c.ID,tblBelrovioRelatedTables z, tblBelrovioReportParameter b inner join tblBelrovioColumn b_c on b.TableColumnID=b_c.ID", newColumns, " (a_c.TableName=z.ReferenceTable and a_c.Name=z.ReferenceKey and b_c.TableName=z.DependentTable and b_c.Name=z.ForeignKey and a.ControlTypeID<>1001) and a.FormTypeID=" & formTypeID & " and b.ReportID=" & reportID)

            ' No match leaves parameterValueStr untouched.
            If dataSet.Tables(defaultDataSetTableName).Rows.Count = 0 Then
                Return
            End If

            parameterValueStr = ""

            For i As Integer = 0 To dataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                ' Pairs have the form "@ParameterID=#aID", joined by ":". For example, parameter 2
                ' and control 3 give "@2=#3".
                parameterValueStr &= If(parameterValueStr = "", "", ":") & _
                        "@" & dataSet.Tables(defaultDataSetTableName).Rows(i)("bParameterID") & "=#" & dataSet.Tables(defaultDataSetTableName).Rows(i)("aID")
            Next

        End Sub
        '_________________________________________________________________________________________________________
        Public Sub MakeMGRReportViewerInvokedValue(ByVal formTypeID As Long, ByVal controlFormTypeID As Long, _
                                                    ByRef invokedValueStr As String)
            '_________________________________________________________________________________________________________
            Dim dataSet As DataSet

            ' Uses the same column set as the first half of the UNION in
            ' MakeInvokedValueAndIDWhereClause.
            Dim newColumns As New ArrayList
            newColumns.Add("a.ID as aID")
            newColumns.Add("a.FormTypeID")
            newColumns.Add("b.ID as bID")
            newColumns.Add("b.FormTypeID")
            newColumns.Add("b.Name as bName")

            ' Unlike MakeInvokedValueAndIDWhereClause there is no reverse direction and no
            ' BROWSER_ filter, so a different set of pairs can come back.
            dataSet = SelectFrom("tblBelrovioFormControl a inner join tblBelrovioColumn a_c on a.TableColumnID=a_c.ID, tblBelrovioRelatedTables z,  tblBelrovioFormControl b inner join tblBelrovioColumn b_c on b.TableColumnID=b_c.ID ", _
                                  newColumns, " (a_c.TableName=z.ReferenceTable and a_c.Name=z.ReferenceKey " & _
                                              " and b_c.TableName=z.DependentTable and b_c.Name=z.ForeignKey " & _
                                              " and a.ControlTypeID<>1001 and b.ControlTypeID<>1001) " & _
                                              " and a.FormTypeID=" & formTypeID & " and b.FormTypeID=" & controlFormTypeID)

            ' No pairs leaves invokedValueStr as the caller passed it.
            If dataSet.Tables(defaultDataSetTableName).Rows.Count = 0 Then
                Return
            End If

            invokedValueStr = ""

            For i As Integer = 0 To dataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                ' Same "$bID=#aID" format, joined by ":".
                invokedValueStr &= If(invokedValueStr = "", "", ":") & _
                        "$" & dataSet.Tables(defaultDataSetTableName).Rows(i)("bID") & "=#" & dataSet.Tables(defaultDataSetTableName).Rows(i)("aID")
            Next
        End Sub
#End Region
        '_________________________________________________________________________________________________________
        Public Sub MakeInvokedRelForm(ByVal formTypeID As Long, _
                                       ByVal relTableName As String, _
                                       ByVal tableName As String, _
                                       ByVal updateWhere As String, _
                                       ByRef invokedRelForm As String)
            '_________________________________________________________________________________________________________
            If Not DataExists(tableName, updateWhere) Then
                ' Nothing is appended when no row of tableName matches updateWhere.
                Return
            End If

            Dim colName As String = ""
            Dim relColName As String = ""
            Dim colID As String = ""
            Dim values As String
            Dim types As String

            Dim newColumns As New ArrayList
            Dim dataSet As DataSet

            ' The first pass pairs relationship rows that share the same reference table and key,
            ' one with tableName and one with relTableName as the dependent side. The value of
            ' tableName's foreign key is then carried into the control bound to relTableName's
            ' foreign key.
            newColumns.Add("a.ForeignKey as ColName")
            newColumns.Add("b.ForeignKey as RelColName")
            ' ColID is the lowest matching control ID on the form, excluding BROWSER_Subject and
            ' ControlTypeID 1001. It is NULL, and so "", when no control is bound to the column.
            newColumns.Add("(Select min(ID) from tblBelrovioFormControl Where Name<>'BROWSER_Subject' and ControlTypeID<>1001 and FormTypeID=" & formTypeID & " and TableColumnID in " & _
                            "(Select ID from tblBelrovioColumn Where Name=b.ForeignKey and TableName='" & relTableName & "')) as ColID")

            dataSet = SelectFrom("tblBelrovioRelatedTables a, " & _
                                  "tblBelrovioRelatedTables b", newColumns, _
                                  "a.ReferenceTable=b.ReferenceTable and a.ReferenceKey=b.ReferenceKey and a.DependentTable='" & tableName & "' and b.DependentTable='" & relTableName & "'")

            If dataSet.Tables(defaultDataSetTableName).Rows.Count <> 0 Then
                For i As Integer = 0 To dataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                    colName = String.Concat(dataSet.Tables(defaultDataSetTableName).Rows(i)("ColName"))
                    relColName = String.Concat(dataSet.Tables(defaultDataSetTableName).Rows(i)("RelColName"))
                    colID = String.Concat(dataSet.Tables(defaultDataSetTableName).Rows(i)("ColID"))
                    ' Reads the column value from the row chosen by updateWhere. When several rows
                    ' match, SelectScalar keeps the first.
                    values = GetTableColumnStringValue(tableName, colName, updateWhere)
                    ' The type starts as "int" and is replaced only when a control ID was found.
                    types = "int" 'Default
                    If Not (colID = "") Then types = GetTableColumnType(Long.Parse(colID))

                    If Util.IsNumericDBType(types) Then
                        ' Entries are appended to the existing invokedRelForm with no separator.
                        ' For example, two numeric entries give "$12=5$13=8".
                        invokedRelForm &= "$" & colID & "=" & values
                    Else
                        ' Values for non-numeric types are wrapped in single quotes, for example
                        ' "$13='abc'".
                        invokedRelForm &= "$" & colID & "='" & values & "'"
                    End If
                Next
            End If

            ' The list is reused for the second pass: columns with the same name in both tables,
            ' except ID, Code, CreatorID, CreateDate and PVCreateDate.
            newColumns.Clear()
            newColumns.Add("a.Name as ColName")
            newColumns.Add("b.Name as RelColName")
            newColumns.Add("(Select min(ID) from tblBelrovioFormControl Where Name<>'BROWSER_Subject' and ControlTypeID<>1001 and FormTypeID=" & formTypeID & " and TableColumnID in " & _
                            "(Select ID from tblBelrovioColumn Where Name=b.Name and TableName='" & relTableName & "')) as ColID")

            dataSet = SelectFrom("tblBelrovioColumn a, " & _
                                  "tblBelrovioColumn b", newColumns, _
                                  "a.TableName='" & tableName & "' and b.TableName='" & relTableName & "' and a.Name=b.Name and a.Name not in ('ID','Code','CreatorID','CreateDate','PVCreateDate')")

            ' Returns here only after the first pass has already appended its entries.
            If dataSet.Tables(defaultDataSetTableName).Rows.Count = 0 Then
                Return
            End If

            For i As Integer = 0 To dataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                colName = String.Concat(dataSet.Tables(defaultDataSetTableName).Rows(i)("ColName"))
                relColName = String.Concat(dataSet.Tables(defaultDataSetTableName).Rows(i)("RelColName"))
                colID = String.Concat(dataSet.Tables(defaultDataSetTableName).Rows(i)("ColID"))
                ' Each shared column's value is copied from the matching row, with the same type
                ' choice as in the first pass.
                values = GetTableColumnStringValue(tableName, colName, updateWhere)
                types = "int" 'Default
                If Not (colID = "") Then types = GetTableColumnType(Long.Parse(colID))

                If Util.IsNumericDBType(types) Then
                    invokedRelForm &= "$" & colID & "=" & values
                Else
                    invokedRelForm &= "$" & colID & "='" & values & "'"
                End If
            Next

        End Sub

        '_________________________________________________________________________________________________________
        Public Function MakeInvokedValueStr(ByVal formTypeID As Long, ByVal reportID As Long, ByVal invokedValueStr As String, ByVal paramChar As String) As String
            '_________________________________________________________________________________________________________
            Dim dataSet As DataSet

            ' Maps form controls to report parameters through their shared TableColumnID. Controls
            ' with ControlTypeID 1001 are left out.
            Dim newColumns As New ArrayList
            newColumns.Add("ParameterID")
            newColumns.Add("ID")
            dataSet = SelectFrom("tblBelrovioReportParameter inner join tblBelrovioFormControl on tblBelrovioReportParameter.TableColumnID = tblBelrovioFormControl.TableColumnID", newColumns, "tblBelrovioFormControl.ControlTypeID<>1001 and FormTypeID =" & formTypeID & " and ReportID = " & reportID)
            ' With no mapping, or a blank input, the literal "DUMMY" is returned instead of an
            ' empty string.
            If dataSet.Tables(defaultDataSetTableName).Rows.Count = 0 OrElse invokedValueStr.Trim = "" Then
                MakeInvokedValueStr = "DUMMY"
                Return MakeInvokedValueStr
            End If

            MakeInvokedValueStr = invokedValueStr
            For i As Integer = 0 To dataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                ' Each "$ID" token is replaced with paramChar followed by the parameter ID. For
                ' example, with "$7=#3", control 7 mapped to parameter 2 and paramChar "@", the
                ' result is "@2=#3".
                MakeInvokedValueStr = MakeInvokedValueStr.Replace("$" & dataSet.Tables(defaultDataSetTableName).Rows(i)("ID"), paramChar & dataSet.Tables(defaultDataSetTableName).Rows(i)("ParameterID"))
            Next

        End Function

        '_________________________________________________________________________________________________________
        Public Function GetFormFileName(ByVal formTypeID As Long) As String
            '_________________________________________________________________________________________________________
            Return GetTableColumnStringValue("tblBelrovioFormType", "FileName", "ID=" & formTypeID)
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetKGWorkID(ByVal formTypeID As Long, ByVal formID As Long, ByVal positionID As Long) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object

            ' Finds the work item for this form instance at the given position, skipping status
            ' types 3 and 4. The first matching row wins, and none gives -1.
            tempObject = GetTableColumnValue("tblBelrovioWFWork", "ID", "FormTypeID = " & formTypeID & _
                                                                     " And FormID = " & formID & _
                                                                     " And CurrentPositionID=" & positionID & _
                                                                     " And StatusTypeID<>3 And StatusTypeID<>4")

            If tempObject Is Nothing Then
                Return -1
            Else
                Return Long.Parse(tempObject)
            End If

        End Function

        '________________________________________________________________________________________________________-
        Public Sub GetGoodPropertiesByBarcode(ByVal barcode As String, ByRef code As String, ByRef name As String)
            '________________________________________________________________________________________________________-
            Dim columns As New ArrayList
            Dim dataSet As DataSet

            ' Outputs are reset first, so an unknown barcode returns two empty strings.
            code = ""
            name = ""

            columns.Add("Barcode")
            columns.Add("isnull(Code,'') as Code")
            columns.Add("Name")

            ' Single quotes in the barcode are doubled before it is embedded in the condition.
            ' isnull makes Code come back as "" instead of NULL.
            dataSet = SelectFrom("tblGood", columns, "Barcode='" & barcode.Replace("'", "''") & "'")

            If dataSet.Tables(defaultDataSetTableName).Rows.Count = 0 Then Return
            ' Only the first matching good is used when several share a barcode.
            code = String.Concat(dataSet.Tables(defaultDataSetTableName).Rows(0)("Code"))
            name = String.Concat(dataSet.Tables(defaultDataSetTableName).Rows(0)("Name"))
        End Sub
#End Region

#End Region

#Region "Insert Or (Update Or Delete) Jobs"

#Region "tblBelrovioFormEvent "
        '_________________________________________________________________________________________________________
        Public Sub AddEvent(ByVal eventID As Long, ByVal formCode As String, _
                             ByVal formTypeID As Long, ByVal description As String, _
                             ByVal userID As Integer, ByVal eventDate As Date, _
                             ByVal pvEventDate As String, ByVal eventTime As Integer)
            '_________________________________________________________________________________________________________
            Dim columns As New ArrayList
            ' Builds parallel column and value lists for Insert. Values keep their SQL form, so
            ' text fields must arrive already quoted.
            Dim values As New ArrayList

            columns.Add("EventID")
            values.Add(eventID)
            columns.Add("FormCode")
            values.Add(formCode)
            columns.Add("FormTypeID")
            values.Add(formTypeID)
            columns.Add("Description")
            values.Add(description)
            columns.Add("UserID")
            values.Add(userID)
            columns.Add("EventDate")
            ' The date is quoted here and formatted with ToShortDateString, whose form follows the
            ' current culture. The server must be able to read that form.
            values.Add("'" & eventDate.ToShortDateString & "'")
            columns.Add("PVEventDate")
            ' Passed as written, like formCode and description. Insert doubles inner quotes only
            ' when the value starts with a single quote.
            values.Add(pvEventDate)
            columns.Add("EventTime")
            values.Add(eventTime)

            ' Insert returns silently on mismatched lists. Here the two lists always have eight
            ' entries each.
            Insert("tblBelrovioFormEvents", columns, values)
        End Sub
#End Region

#Region "Back to Temp State"
        '_________________________________________________________________________________________________________
        Public Sub BackToTempState(ByVal formID As Long, ByVal codeValue As String, _
                                    ByVal tableName As String, _
                                    ByVal curWhereClause As String)
            '_________________________________________________________________________________________________________
            Update(tableName, "Code", "NULL", curWhereClause)
            ' Renumbering happens only when CodingMethodTypeID is 1 or NULL for the form type,
            ' here matched by formID. The record's own Code is set to NULL first, so the "code is
            ' not null" filter below excludes it.
            If DataExists("tblBelrovioFormType", "isnull(CodingMethodTypeID,1)=1 and ID=" & formID) Then
                ' Every later code across the whole table moves down by one. For example, after
                ' codes 5, 6 and 7, removing 5 turns 6 into 5 and 7 into 6.
                Update(tableName, "Code", "convert(varchar, convert(int, Code)-1)", "code is not null and convert(int, code) > convert(int, " & codeValue & ")")
            End If
            ' The record ID is the text after the first "ID=" in curWhereClause. The clause must
            ' look like "ID=42", with nothing after the number and no earlier "ID=" text;
            ' otherwise Long.Parse throws. Detail rows are deleted before their headers.
            Delete("tblACITransDetailDetail", "TransID in (Select ID from tblACITrans Where FormTypeID=" & formID & " and FormID=" & Long.Parse(curWhereClause.Substring(curWhereClause.IndexOf("ID=") + 3).Trim) & ")")
            Delete("tblACITransDetail", "TransID in (Select ID from tblACITrans Where FormTypeID=" & formID & " and FormID=" & Long.Parse(curWhereClause.Substring(curWhereClause.IndexOf("ID=") + 3).Trim) & ")")
            Delete("tblACITrans", "FormTypeID=" & formID & " and FormID=" & Long.Parse(curWhereClause.Substring(curWhereClause.IndexOf("ID=") + 3).Trim))
            ' Inventory entries are removed the same way: the detail rows through the EnterID
            ' subquery first, then the header.
            Delete("tblInvEnterDetail", "EnterID in (Select ID from tblInvEnter Where FormTypeID=" & formID & " and FormID=" & Long.Parse(curWhereClause.Substring(curWhereClause.IndexOf("ID=") + 3).Trim) & ")")
            Delete("tblInvEnter", "FormTypeID=" & formID & " and FormID=" & Long.Parse(curWhereClause.Substring(curWhereClause.IndexOf("ID=") + 3).Trim))
            ' Inventory exits follow the same child-before-parent order.
            Delete("tblInvExitDetail", "ExitID in (Select ID from tblInvExit Where FormTypeID=" & formID & " and FormID=" & Long.Parse(curWhereClause.Substring(curWhereClause.IndexOf("ID=") + 3).Trim) & ")")
            Delete("tblInvExit", "FormTypeID=" & formID & " and FormID=" & Long.Parse(curWhereClause.Substring(curWhereClause.IndexOf("ID=") + 3).Trim))

            ' Budget transactions are cleared last, again from the deepest detail level upward.
            Delete("tblBDGTransDetailDetail", "TransID in (Select ID from tblBDGTrans Where FormTypeID=" & formID & " and FormID=" & Long.Parse(curWhereClause.Substring(curWhereClause.IndexOf("ID=") + 3).Trim) & ")")
            Delete("tblBDGTransDetail", "TransID in (Select ID from tblBDGTrans Where FormTypeID=" & formID & " and FormID=" & Long.Parse(curWhereClause.Substring(curWhereClause.IndexOf("ID=") + 3).Trim) & ")")
            Delete("tblBDGTrans", "FormTypeID=" & formID & " and FormID=" & Long.Parse(curWhereClause.Substring(curWhereClause.IndexOf("ID=") + 3).Trim))

        End Sub
#End Region

#Region "Security"
        '_________________________________________________________________________________________________________
        Public Function UserHasRole(ByVal userID As Long, ByVal formID As Long, ByVal formRole As FormRoles) As Boolean
            '_________________________________________________________________________________________________________
            Dim dataSet As DataSet
            ' A new list is created for each row below, because RunStoredProcedure writes output
            ' values back into the list it receives.
            Dim parameterValues As ArrayList

            ' Membership in any full-permission role grants every form role without further
            ' checks.
            If DataExists("tblUserRole", "UserID=" & userID & " And RoleID in (select ID from tblRole where IsFullPermission=1)") Then
                Return True
            End If

            ' Collects the role-form rows for this form type that belong to any of the user's
            ' roles.
            dataSet = SelectFrom("tblRoleForms", "*", "FormTypeID=" & formID & " And RoleID in (select RoleID from tblUserRole where UserID=" & userID & ")")

            If dataSet.Tables(defaultDataSetTableName).Rows.Count <> 0 Then
                For i As Integer = 0 To dataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                    parameterValues = New ArrayList
                    parameterValues.Add(dataSet.Tables(defaultDataSetTableName).Rows(i)("AccessTypeID"))
                    parameterValues.Add(CInt(formRole))
                    ' The procedure receives the row's AccessTypeID and the role as an Integer.
                    ' The first row that returns 1 grants access, and if none does the result is
                    ' False.
                    If CInt(RunStoredProcedure("spBelrovioAccessTypeRole", parameterValues)) = 1 Then
                        Return True
                    End If
                Next
            End If

            Return False
        End Function

        '_________________________________________________________________________________________________________
        Public Function PositionCanEdit(ByVal positionID As Long, ByVal formID As Long, ByVal formTypeID As Long) As Boolean
            '_________________________________________________________________________________________________________
            Dim parameterValues As New ArrayList

            ' The order must match the procedure's declared parameters: position, form, then form
            ' type.
            parameterValues.Add(positionID)
            parameterValues.Add(formID)
            parameterValues.Add(formTypeID)

            ' Any non-zero return counts as editable. A missing return value becomes 0 in
            ' RunStoredProcedure, so it counts as not editable.
            Return If(CInt(RunStoredProcedure("spBelrovioCanFormBeEdited", parameterValues)) = 0, False, True)
        End Function

        '_________________________________________________________________________________________________________
        Public Sub FillSecurePosition(ByVal formID As Long, ByVal formTypeID As Long, _
                                      ByVal securePositionID As Long, ByVal secureUserID As Long, _
                                      ByVal isActive As Integer, ByVal activatorUserID As Long, _
                                      ByVal activateDate As Date, ByVal pvActivateDate As String, _
                                      ByVal deactivatorUserID As Long, ByVal deactivateDate As Date, _
                                      ByVal pvDeactivateDate As String)
            '_________________________________________________________________________________________________________
            Dim securePositions(9999) As Pos
            ' The fixed array has 10,000 slots, which is the largest position set FindSecurePos
            ' can build here.
            Dim securePosNumber As Integer = 0
            Dim parameterValues As ArrayList

            ' Fills securePositions with the start position, its ancestors and its same-level
            ' peers, and sets securePosNumber to how many slots are used.
            FindSecurePos(-1, formTypeID, securePositionID, securePositions, securePosNumber)

            For i As Integer = 0 To securePosNumber - 1
                ' Only missing allowable-position rows are inserted. Existing rows keep their
                ' EditPermission, as in SearchLegalPos.
                If Not DataExists("tblBelrovioAllowablePosition", "FormID=" & formID & "  and FormTypeID=" & formTypeID & " and PositionID=" & securePositions(i).PositionID) Then
                    parameterValues = New ArrayList
                    parameterValues.Add(formID)
                    parameterValues.Add(formTypeID)
                    parameterValues.Add(securePositions(i).PositionID)
                    ' The same fixed -1 as the fourth argument in SearchLegalPos. The list order
                    ' must match the procedure's declared parameters.
                    parameterValues.Add(-1)
                    parameterValues.Add(isActive)
                    parameterValues.Add(activatorUserID)
                    parameterValues.Add(activateDate)
                    parameterValues.Add(pvActivateDate)
                    parameterValues.Add(deactivatorUserID)
                    parameterValues.Add(deactivateDate)
                    parameterValues.Add(pvDeactivateDate)
                    RunStoredProcedure("spBelrovioInsertFormAllowablePositions", parameterValues)

                    ' Only the start position is made editable. For example, for start 12 with
                    ' peers 30 and 45, only the row for 12 gets 1.
                    If securePositionID = securePositions(i).PositionID Then
                        ' "1" and "0" do not start with a quote, so Update writes them as numbers.
                        Update("tblBelrovioAllowablePosition", "EditPermission", "1", "FormID=" & formID & " and FormTypeID=" & formTypeID & " and PositionID=" & securePositions(i).PositionID)
                    Else
                        Update("tblBelrovioAllowablePosition", "EditPermission", "0", "FormID=" & formID & " and FormTypeID=" & formTypeID & " and PositionID=" & securePositions(i).PositionID)
                    End If
                End If
            Next
        End Sub

        '_________________________________________________________________________________________________________
        Private Sub FindSecurePos(ByVal formID As Long, ByVal formTypeID As Long, ByVal positionID As Long, _
                                  ByRef aSecurePos As Pos(), ByRef securePosNumber As Integer)
            '_________________________________________________________________________________________________________
            Dim i As Integer
            ' Instance counterpart of SearchLegalPosition. It works on a caller-owned array
            ' through SelectFrom, so it does not touch the shared list or DataHub.
            Dim flagControlPos, flagAddedPos As Boolean
            Dim cntPos, lastPos, k As Long
            Dim tempDataSet As DataSet

            ' Resets every slot, so leftovers from earlier use of the array cannot satisfy the
            ' duplicate check.
            For i = 0 To aSecurePos.Length - 1
                aSecurePos(i).PositionID = 0
                aSecurePos(i).FlagFirstPeriod = False
            Next

            ' Starts from one entry, the given position. formID is not used in any query below.
            securePosNumber = 1
            aSecurePos(securePosNumber - 1).PositionID = positionID
            aSecurePos(securePosNumber - 1).FlagFirstPeriod = False

            flagControlPos = True
            cntPos = 1
            lastPos = securePosNumber
            ' k starts at -1 because indexes here are zero-based, so index 0 gets its
            ' tblPositionParent lookup in the first pass.
            k = -1
            While flagControlPos
                ' Only the entries that existed when the pass began are visited. Positions
                ' appended during the pass are expanded in the next pass.
                cntPos = securePosNumber
                lastPos = securePosNumber
                For i = 0 To cntPos - 1
                    flagAddedPos = False
                    If i > k Then
                        ' Parents are appended in NoLevel order. Long.Parse below needs the ID
                        ' column to be non-null.
                        tempDataSet = SelectFrom("tblPositionParent", "*", "ChildID=" & aSecurePos(i).PositionID, "Order By NoLevel")
                        For j As Integer = 0 To tempDataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                            If Not ExistINASecurePOS(Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(j)("ID")), aSecurePos, securePosNumber) Then
                                flagAddedPos = True
                                ' No bounds check is made against the array length; the fixed size
                                ' set by the caller is the limit.
                                securePosNumber = securePosNumber + 1
                                aSecurePos(securePosNumber - 1).PositionID = Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(j)("ID"))
                                aSecurePos(securePosNumber - 1).FlagFirstPeriod = False
                            End If
                        Next
                    End If
                    ' Records the last index that added a parent. Later passes skip parent lookups
                    ' up to that index.
                    If flagAddedPos Then k = i

                    ' The flag is set directly on the array element, so each entry's same-level
                    ' lookups run once over the whole search.
                    If Not aSecurePos(i).FlagFirstPeriod Then
                        aSecurePos(i).FlagFirstPeriod = True

                        ' Active same-level rows for this form type where the entry is the base
                        ' position contribute their related positions.
                        tempDataSet = SelectFrom("tblBelrovioSamePermLevelPosition", "*", "BasePositionID=" & aSecurePos(i).PositionID & " And FormTypeID=" & formTypeID & " And IsActive=1")
                        For j As Integer = 0 To tempDataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                            If Not ExistINASecurePOS(Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(j)("RelatedPositionID")), aSecurePos, securePosNumber) Then
                                securePosNumber = securePosNumber + 1
                                aSecurePos(securePosNumber - 1).PositionID = Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(j)("RelatedPositionID"))
                                aSecurePos(securePosNumber - 1).FlagFirstPeriod = False
                            End If
                        Next

                        ' The reverse direction: rows where the entry is the related position
                        ' contribute their base position.
                        tempDataSet = SelectFrom("tblBelrovioSamePermLevelPosition", "*", "RelatedPositionID=" & aSecurePos(i).PositionID & " And FormTypeID=" & formTypeID & " And IsActive=1")
                        For j As Integer = 0 To tempDataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                            If Not ExistINASecurePOS(Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(j)("BasePositionID")), aSecurePos, securePosNumber) Then
                                securePosNumber = securePosNumber + 1
                                aSecurePos(securePosNumber - 1).PositionID = Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(j)("BasePositionID"))
                                aSecurePos(securePosNumber - 1).FlagFirstPeriod = False
                            End If
                        Next
                    End If
                Next

                ' The search ends after a pass adds no entries, at which point securePosNumber
                ' holds the final count.
                If lastPos = securePosNumber Then flagControlPos = False
            End While
        End Sub

        '_________________________________________________________________________________________________________
        Private Function ExistINASecurePOS(ByVal positionID As Long, ByRef aSecurePos As Pos(), ByVal securePosNumber As Long) As Boolean
            '_________________________________________________________________________________________________________
            Dim flag As Boolean = False
            ' Scans only the used slots, so the zeroed slots past securePosNumber never produce a
            ' false match on position 0.
            For i As Integer = 0 To securePosNumber - 1
                If aSecurePos(i).PositionID = positionID Then
                    flag = True
                    Exit For
                End If
            Next
            Return flag
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetCompanyID() As Long
            '_________________________________________________________________________________________________________
            Dim result As String = String.Concat(SelectScalar("tblCoCompany", "ID", ""))
            ' Takes the ID of the first tblCoCompany row. An empty table, or a NULL ID, gives -1.
            Return If(result = "", -1, Long.Parse(result))
        End Function

        '_________________________________________________________________________________________________________
        Public Function MakeDescription(ByVal formTypeID As Long, ByVal formID As Long) As String
            '_________________________________________________________________________________________________________
            Dim description As String = ""
            Dim tableName As String = ""
            ' The form type's master table is where the record's own descriptive columns are read
            ' from.
            tableName = GetFormPrimaryTable(formTypeID)

            Dim columnsDataSet As DataSet
            Dim i As Integer
            Dim columnExpr, columnName, curDesc As String
            Dim refID As Long
            Dim refDataSet As DataSet
            Dim refColumnName As String

            ' A form type with no master table gives an empty description.
            If tableName = "" Then
                Return ""
            End If

            ' The first half of the UNION lists the table's own text columns, with an empty
            ' ReferenceTable. The second half lists foreign keys pointing to the ID of
            ' tblOrganizations or tblEmployee when that table is the master of a public form type.
            columnsDataSet = QuerySelect("Select Name,'' as ReferenceTable,'' as ForeignKey from tblBelrovioColumn Where TableName='" & tableName & _
                                         "' and (Name='Name' or Name='Title' or Name='Description' or Name='SureName' or Name='Alias' or Name='Subject') " & _
                                         " Union Select Name,ReferenceTable,ForeignKey from tblBelrovioColumn,tblBelrovioRelatedTables Where tblBelrovioColumn.Name=tblBelrovioRelatedTables.ForeignKey and tblBelrovioColumn.TableName=tblBelrovioRelatedTables.DependentTable and tblBelrovioRelatedTables.ReferenceKey='ID' and tblBelrovioRelatedTables.ReferenceTable in (Select TableName from tblBelrovioTableFormRelationship Where (TableName='tblOrganizations' or TableName='tblEmployee') and IsMaster=1 and FormTypeID in (Select ID from tblBelrovioFormType Where IsPublic=1)) and TableName='" & tableName & "'")
            columnsDataSet.Tables(defaultDataSetTableName).DefaultView.Sort = "ReferenceTable"

            If columnsDataSet.Tables(defaultDataSetTableName).Rows.Count <> 0 Then
                For i = 0 To columnsDataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                    ' An empty ReferenceTable marks the table's own column. Foreign-key rows take
                    ' the Else branch.
                    If String.Concat(columnsDataSet.Tables(defaultDataSetTableName).Rows(i)("ReferenceTable")) = "" Then
                        columnExpr = ""
                        columnName = String.Concat(columnsDataSet.Tables(defaultDataSetTableName).Rows(i)("Name"))
                        ' SureName is combined with FirstName, separated by a space, and NULL
                        ' parts become "".
                        If columnName.ToUpper = "SURENAME" Then
                            columnExpr = "isnull(FirstName,'') + ' ' + isnull(SureName,'') as CurDesc"
                        Else
                            columnExpr = "isnull(" & columnName & ",'') as CurDesc"
                        End If
                        curDesc = String.Concat(SelectScalar(tableName, columnExpr, "ID=" & formID))
                        ' Each non-empty piece is prefixed with "-". The leading hyphen is removed
                        ' at the end.
                        description &= If(curDesc = "", "", "-" & curDesc)
                    Else
                        refID = -1
                        ' A NULL foreign key becomes -1 through isnull, and the referenced record
                        ' is then skipped.
                        refID = Long.Parse(String.Concat(SelectScalar(tableName, "isnull(" & columnsDataSet.Tables(defaultDataSetTableName).Rows(i)("ForeignKey") & ",-1) as MyColValue", "ID=" & formID)))
                        If refID <> -1 Then
                            ' Ranks the candidate label columns of the referenced table: Name 1,
                            ' Title 2, Description 3, SureName 4, Alias 5.
                            refDataSet = QuerySelect("Select Name,1 as ColOrder from tblBelrovioColumn Where TableName='" & columnsDataSet.Tables(defaultDataSetTableName).Rows(i)("ReferenceTable") & "' and Name='Name' " & _
                                                     " Union Select Name,2 as ColOrder from tblBelrovioColumn Where TableName='" & columnsDataSet.Tables(defaultDataSetTableName).Rows(i)("ReferenceTable") & "' and Name='Title' " & _
                                                     " Union Select Name,3 as ColOrder from tblBelrovioColumn Where TableName='" & columnsDataSet.Tables(defaultDataSetTableName).Rows(i)("ReferenceTable") & "' and Name='Description' " & _
                                                     " Union Select Name,4 as ColOrder from tblBelrovioColumn Where TableName='" & columnsDataSet.Tables(defaultDataSetTableName).Rows(i)("ReferenceTable") & "' and Name='SureName' " & _
                                                     " Union Select Name,5 as ColOrder from tblBelrovioColumn Where TableName='" & columnsDataSet.Tables(defaultDataSetTableName).Rows(i)("ReferenceTable") & "' and Name='Alias' ")
                            refDataSet.Tables(defaultDataSetTableName).DefaultView.Sort = "ColOrder"
                            refColumnName = ""
                            If refDataSet.Tables(defaultDataSetTableName).Rows.Count <> 0 Then
                                ' DefaultView follows the ColOrder sort, so item 0 is the
                                ' best-ranked column that exists. For example, a table with both
                                ' Title and Alias yields Title.
                                refColumnName = String.Concat(refDataSet.Tables(defaultDataSetTableName).DefaultView(0)("Name"))
                            End If
                            If refColumnName <> "" Then
                                columnExpr = ""
                                If refColumnName.ToUpper = "SURENAME" Then
                                    columnExpr = "isnull(FirstName,'') + ' ' + isnull(SureName,'') as CurDesc"
                                Else
                                    columnExpr = "isnull(" & refColumnName & ",'') as CurDesc"
                                End If
                                ' Reads the chosen label from the referenced row. SureName again
                                ' gets the FirstName prefix.
                                curDesc = String.Concat(SelectScalar(String.Concat(columnsDataSet.Tables(defaultDataSetTableName).Rows(i)("ReferenceTable")), columnExpr, "ID=" & refID))
                                description &= If(curDesc = "", "", "-" & curDesc)
                            End If
                        End If
                    End If
                Next
            End If

            If description <> "" Then
                ' Removes the leading hyphen. For example, pieces "X" and "Y" build "-X-Y", which
                ' becomes "X-Y".
                If description.Substring(0, 1) = "-" Then description = description.Substring(1)
            End If

            Return description
        End Function
#End Region

#Region "Save Childs State"

        '_________________________________________________________________________________________________________
        Public Sub SaveChilds(ByVal tableName As String, _
                                ByVal id As Long, _
                                ByVal ParentID As Long, _
                                ByVal oldParentID As Long, _
                                ByVal isNewState As Boolean)
            '_________________________________________________________________________________________________________
            Dim IDColName As String = ""
            Dim childIDColName As String = ""
            Dim levelColName As String = ""
            Dim childWithoutIDTableName As String = ""

            Dim tempDataSet As DataSet
            Dim i As Integer
            Dim tempColumnName As String

            Dim tempObject As String

            Dim newColumns As ArrayList

            Dim TempParentID As Long

            Dim tempAnotherParentID As Long

            ' Keeps the previous parent for comparison, because ParentID itself is overwritten
            ' while the ancestor chain is walked.
            TempParentID = oldParentID

            ' Only tables whose metadata has a ParentID column keep an ancestor table. Other
            ' tables return immediately.
            If Not DataExists("tblBelrovioColumn", "TableName='" & tableName & "' and  Name='ParentID'") Then
                Return
            End If

            ' Candidates have a name containing the first half of tableName and at least two
            ' relationships to tableName.ID. For example, "tblAccount", with 10 characters,
            ' searches for names containing "tblAc".
            tempDataSet = SelectFrom("tblBelrovioTable", "Name", _
                                      "Name like '%" & tableName.Substring(0, tableName.Length \ 2) & "%' and " & _
                                      "(Select count(*) from tblBelrovioRelatedTables Where ReferenceTable='" & tableName & "' and DependentTable=tblBelrovioTable.Name and ReferenceKey='ID')>=2")

            If tempDataSet.Tables(defaultDataSetTableName).Rows.Count = 0 Then
                Return
            End If

            For i = 0 To tempDataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                tempColumnName = String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Name"))

                ' The first candidate whose name contains "CHILD" in any case becomes the ancestor
                ' table. None found means nothing is saved.
                If tempColumnName.ToUpper.IndexOf("CHILD") <> -1 Then
                    childWithoutIDTableName = tempColumnName
                    Exit For
                End If
            Next

            If childWithoutIDTableName = "" Then
                Return
            End If

            tempDataSet = SelectFrom("tblBelrovioColumn", "Name", "TableName='" & childWithoutIDTableName & "'")

            If tempDataSet.Tables(defaultDataSetTableName).Rows.Count = 0 Then
                Return
            End If

            For i = 0 To tempDataSet.Tables(defaultDataSetTableName).Rows.Count - 1

                tempColumnName = String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Name"))

                ' Any column that is not ChildID and has no "LEVEL" in its name, or that is named
                ' ID, becomes the ancestor column. When several qualify, the last one listed wins.
                If tempColumnName.ToUpper = "ID" OrElse (tempColumnName.ToUpper <> "CHILDID" AndAlso tempColumnName.ToUpper.IndexOf("LEVEL") = -1) Then
                    IDColName = tempColumnName
                End If
                If tempColumnName.ToUpper = "CHILDID" Then
                    childIDColName = tempColumnName
                End If
                ' The level column is the last column whose name contains "LEVEL".
                If tempColumnName.ToUpper.IndexOf("LEVEL") <> -1 Then
                    levelColName = tempColumnName
                End If
            Next

            ' A new record gets one row per ancestor. The direct parent is at level 1, the
            ' grandparent at level 2, and so on.
            If isNewState Then
                Dim i2 As Long = 1
                Dim tempID As Long = id

                While ParentID > 0
                    newColumns = New ArrayList
                    Dim values As New ArrayList

                    newColumns.Add(IDColName)
                    values.Add(ParentID)

                    newColumns.Add(childIDColName)
                    values.Add(tempID)

                    newColumns.Add(levelColName)
                    values.Add(i2)

                    ' For example, with id 40, parent 30 and grandparent 20, this inserts (30, 40,
                    ' 1), then (20, 40, 2).
                    Insert(childWithoutIDTableName, newColumns, values)

                    tempObject = ""
                    ' Moves up one level. isnull turns a missing parent into 0, which ends the
                    ' loop.
                    tempObject = String.Concat(SelectScalar(tableName, "isnull(ParentID,0) as ParentID", "ID=" & ParentID))

                    If tempObject <> "" Then
                        ParentID = Long.Parse(tempObject)
                    End If

                    i2 = i2 + 1
                End While
            Else
                Dim i2 As Long = 1
                Dim tempID As Long = id

                ' An edited record is rebuilt only when its parent actually changed. Otherwise its
                ' ancestor rows stay as they are.
                If ParentID <> TempParentID Then

                    ' Removes links between the record's old ancestors and its descendants: rows
                    ' whose ancestor is an ancestor of id and whose child is a descendant of id.
                    Delete(childWithoutIDTableName, "(" & IDColName & " in " & _
                                    " (select " & IDColName & _
                                    " From " & childWithoutIDTableName & _
                                    " where " & childIDColName & " = " & id & "))" & _
                                    "  and (  " & _
                                    childIDColName & _
                                    " in " & _
                                    " (select " & childIDColName & _
                                    " From " & childWithoutIDTableName & _
                                    " where " & IDColName & "= " & id & "))")

                    ' Then removes the record's own ancestor rows, so they can be rebuilt from the
                    ' new parent.
                    Delete(childWithoutIDTableName, childIDColName & "=" & id)


                    tempAnotherParentID = ParentID

                    i2 = 1

                    ' The same upward walk as for a new record, starting from the new parent, with
                    ' levels counted from 1.
                    While tempAnotherParentID > 0
                        newColumns = New ArrayList
                        Dim values As New ArrayList

                        newColumns.Add(IDColName)
                        values.Add(tempAnotherParentID)

                        newColumns.Add(childIDColName)
                        values.Add(id)

                        newColumns.Add(levelColName)
                        values.Add(i2)

                        Insert(childWithoutIDTableName, newColumns, values)

                        tempObject = ""
                        tempObject = String.Concat(SelectScalar(tableName, "isnull(ParentID,0) as ParentID", "ID=" & tempAnotherParentID))

                        If tempObject <> "" Then
                            tempAnotherParentID = Long.Parse(tempObject)
                        End If

                        i2 = i2 + 1
                    End While

                    ' QuerySelect is used only to run this INSERT ... SELECT. It pairs each new
                    ' ancestor of id (TA) with each descendant of id (TB). The level starts from
                    ' the descendant's level below id, plus the subquery's value or 0.
                    QuerySelect("Insert into " & childWithoutIDTableName & " " & _
                                            " select TA." & IDColName & ", TB." & childIDColName & ", (TB." & _
                                            levelColName & " " & _
                                            " + isnull((select isnull(" & levelColName & ",0) from " & _
                                             childWithoutIDTableName & _
                                            " where " & childIDColName & _
                                            "=" & IDColName & _
                                            " and " & IDColName & _
                                            "=TA." & IDColName & _
                                            "),0))" & _
                                            " from " & childWithoutIDTableName & " as TA,  " & childWithoutIDTableName & " as TB " & _
                                            " where TA." & childIDColName & " = " & id & _
                                            " and TB." & IDColName & " = " & id)

                End If


            End If

        End Sub

        '_________________________________________________________________________________________________________
        Public Function GetLastSerialCode(ByVal tableName As String, ByVal curID As Long) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object
            ' An aggregate without GROUP BY always returns one row, so -1 appears only when
            ' tableName is blank. An empty table gives 0.
            tempObject = SelectScalar(tableName, "isnull(max(convert(bigint, Code)),0) as MCode", "ID<>" & curID)
            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetLastFloatSerialCode(ByVal tableName As String, ByVal curID As Long) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object
            ' Same maximum, limited to rows whose DoneDate is on or before the current record's
            ' DoneDate.
            tempObject = SelectScalar(tableName, "isnull(max(convert(bigint, Code)),0) as MCode", "ID<>" & curID & " And " & tableName & _
                                                 ".DoneDate<=(select DoneDate from " & tableName & _
                                                 " where ID=" & curID & ")")

            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetAccPeriodDates(ByVal tableName As String, ByVal curID As Long, ByRef accPeriodBeginDate As String, ByRef accPeriodEndDate As String) As Long
            '_________________________________________________________________________________________________________
            Dim dataSet As DataSet
            ' Outputs are reset, so a record outside every accounting period leaves them empty and
            ' the function returns -1.
            accPeriodBeginDate = ""
            accPeriodEndDate = ""

            ' Finds the accounting period whose BeginDate to EndDate range contains the current
            ' record's DoneDate. The first matching period wins.
            dataSet = SelectFrom("tblAccPeriodSpec", "*", "tblAccPeriodSpec.BeginDate<=(select DoneDate from " & tableName & _
                                                          " where ID=" & curID & ") " & _
                                                          " and   " & _
                                                          "(select DoneDate from " & tableName & _
                                                          " where ID=" & curID & ")" & _
                                                          "<=tblAccPeriodSpec.EndDate ")


            If dataSet.Tables(defaultDataSetTableName).Rows.Count <> 0 Then
                ' CStr formats the dates in the current culture. GetLastFinancialFloatSerialCode
                ' parses them back with Date.Parse in the same culture.
                accPeriodBeginDate = CStr(dataSet.Tables(defaultDataSetTableName).Rows(0)("BeginDate"))
                accPeriodEndDate = CStr(dataSet.Tables(defaultDataSetTableName).Rows(0)("EndDate"))
            Else
                Return -1
            End If


            ' On success the result is the next code within the period, as computed by
            ' GetLastFinancialFloatSerialCode.
            Return GetLastFinancialFloatSerialCode(tableName, curID, accPeriodBeginDate, accPeriodEndDate)

        End Function

        '_________________________________________________________________________________________________________
        Public Function GetLastFinancialFloatSerialCode(ByVal tableName As String, ByVal curID As Long, ByVal accPeriodBeginDate As String, ByVal accPeriodEndDate As String) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object
            ' Only codes dated inside the period and on or before the current record count. There
            ' is no isnull here, so no earlier row gives DBNull instead of 0.
            tempObject = SelectScalar(tableName, "max(convert(bigint, Code)) as MCode", "ID <> " & curID & " And  '" & Date.Parse(accPeriodBeginDate) & "'<=" & tableName & _
                                                 ".DoneDate and '" & Date.Parse(accPeriodEndDate) & "'>=" & tableName & _
                                                 ".DoneDate " & " And  " & tableName & _
                                                 ".DoneDate<=(select DoneDate from " & tableName & _
                                                 " where ID=" & curID & ")")

            ' Returns the next free code, not the maximum. For example, earlier codes 3, 4 and 7
            ' give 8. No earlier code in the period gives -1.
            If Not tempObject Is Nothing AndAlso Not tempObject Is DBNull.Value Then
                Return Long.Parse(tempObject) + 1
            Else
                Return -1
            End If
        End Function

#End Region

#End Region


#Region "Log"

        '_________________________________________________________________________________________________________
        Public Function GetLog(ByVal tableName As String, ByVal id As Long) As LogInformation
            '_________________________________________________________________________________________________________
            Dim tempDataSet As DataSet
            ' Collects the audit data of one record. If no log row exists, the cleared value is
            ' returned with TableName and ID unset.
            Dim tempLog As LogInformation

            tempLog.Clear()

            tempDataSet = SelectFrom("tblBelrovioLog", "*", "TableName = '" & tableName & "' And ID = " & id)

            If tempDataSet.Tables(defaultDataSetTableName).Rows.Count = 0 Then
                Return tempLog
            End If

            ' TableName and ID are set from the arguments, not from the row.
            tempLog.TableName = tableName
            tempLog.ID = id

            tempLog.Code = String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("Code"))
            ' NULL or empty numeric fields become -1 instead of raising a parse error.
            tempLog.FormTypeID = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("FormTypeID")) = "", -1, Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("FormTypeID")))
            tempLog.Description = String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("Description"))
            tempLog.CreatorUserID = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("CreatorUserID")) = "", -1, Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("CreatorUserID")))
            ' A NULL date becomes Today, so the result always holds a date even when the event
            ' never happened.
            tempLog.CreateDate = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("CreateDate")) = "", Today, CType(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("CreateDate"), Date))
            ' A missing PV date is filled from Util.ChrisToPars(Today), in the same way as the
            ' Date fields.
            tempLog.PVCreateDate = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("PVCreateDate")) = "", Util.ChrisToPars(Today), String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("PVCreateDate")))
            tempLog.LastUpdaterUserID = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("LastUpdaterUserID")) = "", -1, Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("LastUpdaterUserID")))
            tempLog.LastUpdateDate = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("LastUpdateDate")) = "", Today, CType(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("LastUpdateDate"), Date))
            tempLog.PVLastUpdateDate = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("PVLastUpdateDate")) = "", Util.ChrisToPars(Today), String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("PVLastUpdateDate")))
            tempLog.BeforeLastUpdaterUserID = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("BeforeLastUpdaterUserID")) = "", -1, Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("BeforeLastUpdaterUserID")))
            tempLog.BeforeLastUpdateDate = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("BeforeLastUpdateDate")) = "", Today, CType(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("BeforeLastUpdateDate"), Date))
            tempLog.PVBeforeLastUpdateDate = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("PVBeforeLastUpdateDate")) = "", Util.ChrisToPars(Today), String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("PVBeforeLastUpdateDate")))
            tempLog.CompanyID = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("CompanyID")) = "", -1, Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("CompanyID")))
            tempLog.FinalSaveUserID = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("FinalSaveUserID")) = "", -1, Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("FinalSaveUserID")))
            tempLog.FinalSaveDate = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("FinalSaveDate")) = "", Today, CType(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("FinalSaveDate"), Date))
            tempLog.PVFinalSaveDate = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("PVFinalSaveDate")) = "", Util.ChrisToPars(Today), String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("PVFinalSaveDate")))
            tempLog.ReturnToTempUserID = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("ReturnToTempUserID")) = "", -1, Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("ReturnToTempUserID")))
            tempLog.ReturnToTempDate = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("ReturnToTempDate")) = "", Today, CType(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("ReturnToTempDate"), Date))
            ' The last field. The function then returns the filled value to the caller.
            tempLog.PVReturnToTempDate = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("PVReturnToTempDate")) = "", Util.ChrisToPars(Today), String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("PVReturnToTempDate")))

            Return tempLog
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetLogInfo(ByVal tableName As String, ByVal logID As Long) As SqlDataReader
            '_________________________________________________________________________________________________________
            Dim queryString As String
            ' The reader is returned still open, and the caller owns it.
            Dim tempDataReader As SqlDataReader

            ' Each time becomes hour:minute:second without zero padding, for example 9:5:3. A NULL
            ' date gives "".
            queryString = "select  " & _
                            "ISNULL(CONVERT(varchar, DATEPART(hour, CreateDate)) + ':' + " & _
                            "CONVERT(varchar, DATEPART(minute, CreateDate)) + ':' + " & _
                            "CONVERT(varchar, DATEPART(second, CreateDate)), '') as CreateTime " & _
                            ", " & _
                            "ISNULL(CONVERT(varchar, DATEPART(hour, LastUpdateDate)) + ':' + " & _
                            "CONVERT(varchar, DATEPART(minute, LastUpdateDate)) + ':' + " & _
                            "CONVERT(varchar, DATEPART(second, LastUpdateDate)), '') as LastUpdateTime" & _
                            ",  " & _
                            "ISNULL(CONVERT(varchar, DATEPART(hour, BeforeLastUpdateDate)) + ':' + " & _
                            "CONVERT(varchar, DATEPART(minute, BeforeLastUpdateDate)) + ':' + " & _
                            "CONVERT(varchar, DATEPART(second, BeforeLastUpdateDate)), '') as BeforeLastUpdateTime" & _
                            ",  " & _
                            "ISNULL(CONVERT(varchar, DATEPART(hour, FinalSaveDate)) + ':' + " & _
                            "CONVERT(varchar, DATEPART(minute, FinalSaveDate)) + ':' + " & _
                            "CONVERT(varchar, DATEPART(second, FinalSaveDate)), '') as FinalSaveTime " & _
                            ", " & _
                            "ISNULL(CONVERT(varchar, DATEPART(hour, ReturnToTempDate)) + ':' + " & _
                            "CONVERT(varchar, DATEPART(minute, ReturnToTempDate)) + ':' + " & _
                            "CONVERT(varchar, DATEPART(second, ReturnToTempDate)), '') as ReturnToTempTime " & _
                            ", " & _
                            "isnull((select isnull(Name,'') as Company From tblCoCompany Where ID=CompanyID),'') as Company, " & _
                            " isnull(Description,'') as Description, " & _
                            " isnull((select isnull(Alias,'') from tblUser Where ID=CreatorUserID),'') as CreatorUser, " & _
                            " isnull((select isnull(Alias,'') from tblUser Where ID=LastUpdaterUserID),'') as LastUpdaterUser, " & _
                            " isnull((select isnull(Alias,'') from tblUser Where ID=BeforeLastUpdaterUserID),'') as BeforeLastUpdaterUser, " & _
                            " isnull((select isnull(Alias,'') from tblUser Where ID=FinalSaveUserID),'') as FinalSaveUser, " & _
                            " isnull((select isnull(Alias,'') from tblUser Where ID=ReturnToTempUserID),'') as ReturnToTempUser, " & _
                            " isnull(PVCreateDate,'') as PVCreateDate, " & _
                            " isnull(PVLastUpdateDate,'') as PVLastUpdateDate," & _
                            " isnull(PVBeforeLastUpdateDate,'') as PVBeforeLastUpdateDate, " & _
                            "isnull(PVFinalSaveDate,'') as PVFinalSaveDate, " & _
                            "isnull(PVReturnToTempDate,'') as PVReturnToTempDate " & _
                            "from tblBelrovioLog " & _
                            "where TableName='" & tableName & "' and ID=" & logID

            ' The reader was opened with CloseConnection, so closing it also closes the shared
            ' connection. Until then no other query on this instance may run.
            tempDataReader = QuerySelectForSmallResult(queryString)
            GetLogInfo = tempDataReader
        End Function

#End Region

        '_________________________________________________________________________________________________________
        Public Sub GetFormColor(ByVal formTypeID As Long, ByRef darkColor As Color, ByRef foreColor As Color, ByRef lightColor As Color, ByRef midColor As Color)
            '_________________________________________________________________________________________________________
            If formTypeID > 0 Then

            End If
        End Sub

        '_________________________________________________________________________________________________________
        Public Function FormIDNamePicker(ByVal tableName As String) As String
            '_________________________________________________________________________________________________________
            Return String.Concat(SelectScalar("tblBelrovioColumn", "Name", "TableName = '" & tableName & "' And Name Like '%FormID%'"))
        End Function

        '_________________________________________________________________________________________________________
        Public Function FormTypeIDNamePicker(ByVal tableName As String) As String
            '_________________________________________________________________________________________________________
            Return String.Concat(SelectScalar("tblBelrovioColumn", "Name", "TableName = '" & tableName & "' And Name Like '%FormTypeID%'"))
        End Function

        '_________________________________________________________________________________________________________
        Public Sub FillFormProperties(ByRef curForm As FormInformation)
            '_________________________________________________________________________________________________________
            If curForm.FormTypeID <= 0 Then
                ' An unset form type, 0 or less, leaves curForm untouched.
                Return
            End If

            Dim tempDataSet As DataSet
            Dim newColumns As ArrayList
            Dim i As Integer

            ' A NULL IsMaster counts as master. Among several matches, the alphabetically first
            ' table name wins.
            curForm.TableName = String.Concat(SelectScalar("tblBelrovioTableFormRelationship", "TableName", _
                                                   "FormTypeID=" & curForm.FormTypeID & " AND IsNull(IsMaster, 1)=1", _
                                                   "Order By TableName"))

            ' Without a master table the method stops, so every field assigned below keeps its
            ' earlier value.
            If curForm.TableName = "" Then
                Return
            End If

            curForm.TableIsSecured = False

            ' A NULL SecurityTypeID becomes 0. The value is then turned to text and parsed as a
            ' Boolean, so the column must come back as a Boolean-typed value.
            Dim securityTypeObject As Object = SelectScalar("tblBelrovioFormType", "Isnull(SecurityTypeID,0) as IsSecured", "ID = " & curForm.FormTypeID)
            If securityTypeObject IsNot Nothing Then
                curForm.TableIsSecured = Not (securityTypeObject Is DBNull.Value) AndAlso Boolean.Parse(String.Concat(securityTypeObject))
            End If

            ' SystemID starts at -1 and keeps that value when the form type row is missing.
            curForm.SystemID = -1

            tempDataSet = SelectFrom("tblBelrovioFormType", "*", "ID=" & curForm.FormTypeID)
            If tempDataSet.Tables(defaultDataSetTableName).Rows.Count <> 0 Then
                curForm.SystemID = Util.DBVal(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("SystemID")))
                curForm.FormName = String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("Name"))
                ' A NULL SearchReportID gives -1 for ReportID.
                curForm.ReportID = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("SearchReportID")) = "", -1, Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("SearchReportID")))
                curForm.CodingMethodTypeID = If(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("CodingMethodTypeID")) = "", -1, Integer.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("CodingMethodTypeID")))
            End If

            ' Rules are built in Sequence order. Rules stays as it was when the form type has no
            ' rules.
            tempDataSet = SelectFrom("tblBelrovioFormAssignment", "*", "FormTypeID=" & curForm.FormTypeID, "Order By Sequence")
            If tempDataSet.Tables(defaultDataSetTableName).Rows.Count <> 0 Then
                curForm.Rules = New ArrayList

                For i = 0 To tempDataSet.Tables(defaultDataSetTableName).Rows.Count - 1

                    Dim newRule As New RuleType

                    newRule.Equation = String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Equation"))
                    newRule.Seq = Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Sequence"))
                    newRule.Title = String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Name"))
                    newRule.Type = Util.DBVal(String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("IsStoredProcedure")))

                    ' Any value other than SP is normalised to Equation, so Type is always one of
                    ' those two.
                    newRule.Type = If(newRule.Type = RuleTypeEnum.SP, RuleTypeEnum.SP, RuleTypeEnum.Equation)

                    curForm.Rules.Add(newRule)
                Next

            End If

            newColumns = New ArrayList

            ' The grid extent is the largest Col + ColSpan and the largest Row + RowSpan.
            ' ControlTypeID 1005 and 1001 are excluded, and a NULL Visible counts as visible.
            newColumns.Add("Max(Col + ColSpan) as Cols")
            newColumns.Add("Max(Row + RowSpan) as Rows")

            tempDataSet = SelectFrom("tblBelrovioFormControl", newColumns, "IsNull(Visible, 1)=1 AND ControlTypeID <> 1005 and ControlTypeID <> 1001 and FormTypeID = " & curForm.FormTypeID)

            If tempDataSet.Tables(defaultDataSetTableName).Rows.Count <> 0 Then
                Dim rows, cols As Integer
                rows = Integer.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("Rows"))
                cols = Integer.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("Cols"))
                ' Converts grid units to size with curForm's own ColWidth and RowHeight, so those
                ' must be set before the call. For example, 6 columns at width 100 give 600.
                curForm.Width = cols * curForm.ColWidth
                curForm.Height = rows * curForm.RowHeight
            End If


            ' These two flags are reset on every fill, not taken from the database.
            curForm.IsTempSave = False

            curForm.NumOfPrimaryKeys = 0

            newColumns.Clear()
            newColumns.Add("tblBelrovioFormControl.*")
            newColumns.Add("isnull(tblBelrovioFormControl.RightToLeft,1) as IsRTL")
            newColumns.Add("isnull(tblBelrovioFormControl.Alignment,1) as Alignment")
            newColumns.Add("Type")
            newColumns.Add("tblBelrovioColumn.Name as ColumnName")
            newColumns.Add("isnull(tblBelrovioColumn.IsIdenTity,0) as IsIdentity")
            newColumns.Add("isnull(tblBelrovioColumn.IsNullable,0) as IsNullable")
            newColumns.Add("isnull(tblBelrovioColumn.IsPrimaryKey,0) as IsPrimaryKey")
            newColumns.Add("tblBelrovioColumn.DefaultValue")

            ' The left join keeps controls that have no bound column, whose column fields come
            ' back NULL. Components are listed in Row, then Col order.
            tempDataSet = SelectFrom("tblBelrovioFormControl left join tblBelrovioColumn on TableColumnID = tblBelrovioColumn.ID", newColumns, "FormTypeID = " & curForm.FormTypeID, "Order By Row, Col")
            If tempDataSet.Tables(defaultDataSetTableName).Rows.Count <> 0 Then
                Dim _comp As ComponentInformation
                curForm.Components = New ArrayList

                For i = 0 To tempDataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                    _comp = New ComponentInformation
                    With _comp
                        ' NULL handling varies by field: numbers default to 0 or -1 and text
                        ' defaults to "".
                        .Alignment = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Alignment") Is DBNull.Value, 0, Integer.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Alignment")))
                        .CanVaryHeight = True
                        .CanVaryWidth = True
                        .Col = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Col") Is DBNull.Value, -1, Integer.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Col")))
                        .ColSpan = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("ColSpan") Is DBNull.Value, -1, Integer.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("ColSpan")))
                        .ColumnName = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("ColumnName") Is DBNull.Value, "", CType(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("ColumnName"), String))
                        .ColumnType = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Type") Is DBNull.Value, "", CType(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Type"), String))
                        .ComponentTypeID = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("ControlTypeID") Is DBNull.Value, -1, Integer.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("ControlTypeID")))
                        .DefaultExpr = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("DefaultExpression") Is DBNull.Value, "", CType(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("DefaultExpression"), String))
                        .DefaultValue = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("DefaultValue") Is DBNull.Value, "", CType(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("DefaultValue"), String))
                        .Description = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Description") Is DBNull.Value, "", CType(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Description"), String))
                        .Hint = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Hint") Is DBNull.Value, "", CType(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Hint"), String))
                        .ID = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("ID") Is DBNull.Value, -1, Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("ID")))
                        .IsIdentity = Not (tempDataSet.Tables(defaultDataSetTableName).Rows(i)("IsIdentity") Is DBNull.Value) AndAlso Boolean.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("IsIdentity"))
                        ' IsNullable and Visible default to True when NULL. IsIdentity,
                        ' IsPrimaryKey and IsRTL default to False.
                        .IsNullable = (tempDataSet.Tables(defaultDataSetTableName).Rows(i)("IsNullable") Is DBNull.Value) OrElse Boolean.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("IsNullable"))
                        .IsPrimaryKey = Not (tempDataSet.Tables(defaultDataSetTableName).Rows(i)("IsPrimaryKey") Is DBNull.Value) AndAlso Boolean.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("IsPrimaryKey"))
                        .IsRTL = Not (tempDataSet.Tables(defaultDataSetTableName).Rows(i)("IsRTL") Is DBNull.Value) AndAlso Boolean.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("IsRTL"))
                        ' The language is fixed at 5 for every component.
                        .LanguageID = 5
                        .Name = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Name") Is DBNull.Value, "", CType(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Name"), String))
                        .OperationTypeID = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("OperationTypeID") Is DBNull.Value, -1, Integer.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("OperationTypeID")))
                        .PropertyString = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("PropertyString") Is DBNull.Value, "", CType(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("PropertyString"), String))
                        .Row = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Row") Is DBNull.Value, -1, Integer.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Row")))
                        .RowSpan = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("RowSpan") Is DBNull.Value, -1, Integer.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("RowSpan")))
                        .TableColumnID = If(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("TableColumnID") Is DBNull.Value, -1, Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("TableColumnID")))
                        .Visible = (tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Visible") Is DBNull.Value) OrElse Boolean.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Visible"))
                    End With
                    curForm.Components.Add(_comp)
                Next
            End If
        End Sub

        '________________________________________________________________________________________________________
        Public Function GetSystemConfigValue(ByVal ParameterID As Long) As Long
            '________________________________________________________________________________________________________
            Dim result As String = SelectScalar("tblBelrovioSystemParameters", "isnull(Value,0)", "ID=" & ParameterID)
            ' A missing parameter row makes SelectScalar return Nothing. VB treats Nothing as
            ' equal to "", so it becomes "0" and the result is 0.
            If result = "" Then result = "0"
            Return Long.Parse(result)
        End Function

        '_________________________________________________________________________________________________________
        Public Function GetFinalSaveUserID(ByVal TableName As String, ByVal ID As Long) As Long
            '_________________________________________________________________________________________________________

            Dim result As String = SelectScalar("tblBelrovioLog", "isnull(FinalSaveUserID,0)", "TableName ='" & TableName & "'and ID= " & ID)
            ' No log row or a NULL FinalSaveUserID both give 0.
            If result = "" Then result = "0"
            Return Long.Parse(result)
        End Function

        '_________________________________________________________________________________________________________
        Public Sub GetMasterPickerItems(ByVal masterView As String, ByVal filter As String, ByRef ids As ArrayList, ByRef names As ArrayList, ByRef alts As ArrayList, ByVal onlyLeaves As Boolean, ByVal listWhereClause As String)
            '_________________________________________________________________________________________________________
            Dim tempDataSet As DataSet
            ' ID and Name are always selected. Alt is added only when the view has that column.
            Dim newColumns As New ArrayList

            newColumns.Add("ID")
            newColumns.Add("Name")

            If TableHaveColumn(masterView, "Alt") Then
                newColumns.Add("Alt")
            End If

            If Not (filter = "") Then
                ' Quotes in the filter are doubled. N'' keeps Unicode text intact in the LIKE
                ' match, which finds the filter anywhere in Name, or in Name or Alt.
                Dim filterLiteral As String = filter.Replace("'", "''")
                If TableHaveColumn(masterView, "Alt") Then
                    ' onlyLeaves adds a NOT EXISTS check for rows whose ParentID points at the
                    ' current row, so only rows with no children remain.
                    tempDataSet = SelectFrom(masterView, newColumns, "(Name Like N'%" & filterLiteral & "%' or Alt Like N'%" & filterLiteral & "%')" & _
                                                                     If(listWhereClause = "", "", " And " & listWhereClause) & _
                                                                     If(onlyLeaves, " And Not Exists(Select * from " & masterView & " as tmp where ParentID = " & masterView & ".ID)", ""), _
                                             "Order By Name")
                Else
                    tempDataSet = SelectFrom(masterView, newColumns, "Name Like N'%" & filterLiteral & "%'" & _
                                                                     If(listWhereClause = "", "", " And " & listWhereClause) & _
                                                                     If(onlyLeaves, " And Not Exists(Select * from " & masterView & " as tmp where ParentID = " & masterView & ".ID)", ""), _
                                             "Order By Name")
                End If
            Else
                ' Without a filter the condition is listWhereClause plus the optional leaf test.
                ' If both are empty, SelectFrom adds no Where.
                tempDataSet = SelectFrom(masterView, newColumns, _
                                         listWhereClause & _
                                         If(onlyLeaves, If(listWhereClause <> "", " And", "") & " Not Exists(Select * from " & masterView & " as tmp where ParentID = " & masterView & ".ID)", ""), _
                                         "Order By Name")
            End If


            ' Appends to the caller's lists without clearing them. ids, names and alts stay
            ' index-aligned.
            For i As Integer = 0 To tempDataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                ids.Add(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("ID"))
                names.Add(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Name"))
                If TableHaveColumn(masterView, "Alt") Then
                    alts.Add(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Alt"))
                Else
                    ' Without an Alt column, the name is repeated so alts always has one entry per
                    ' row.
                    alts.Add(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Name"))
                End If
            Next
        End Sub

        '_________________________________________________________________________________________________________
        Public Sub GetMasterPickerChildNodes(ByVal masterView As String, ByVal ParentID As Long, ByRef ids As ArrayList, ByRef names As ArrayList, ByRef alts As ArrayList, ByVal treeWhereClause As String)
            '_________________________________________________________________________________________________________
            Dim tempDataSet As DataSet
            ' Returns the direct children of one node for tree display, sorted by Name.
            Dim newColumns As New ArrayList

            newColumns.Add("ID")
            newColumns.Add("Name")

            If TableHaveColumn(masterView, "Alt") Then
                newColumns.Add("Alt")
            End If

            ' ParentID -1 asks for root nodes, whose ParentID is NULL. Any other value asks for
            ' that node's children.
            tempDataSet = SelectFrom(masterView, newColumns, If(ParentID = -1, "ParentID Is Null", "ParentID = " & ParentID) & _
                                     If(treeWhereClause = "", "", " And " & treeWhereClause), _
                                     "Order By Name")

            For i As Integer = 0 To tempDataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                ids.Add(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("ID"))
                names.Add(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Name"))
                If TableHaveColumn(masterView, "Alt") Then
                    ' Alt is used when present; otherwise the Name is repeated, as in
                    ' GetMasterPickerItems.
                    alts.Add(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Alt"))
                Else
                    alts.Add(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Name"))
                End If
            Next
        End Sub

        '_________________________________________________________________________________________________________
        Public Sub GetFormViews(ByVal formTypeID As Long, ByRef masterView As String, ByRef childView As String)
            '_________________________________________________________________________________________________________
            Dim tempDataSet As DataSet

            ' Reads the master and child view names stored for the form type.
            Dim newColumns As New ArrayList

            newColumns.Add("vwMaster")
            newColumns.Add("vwChild")

            tempDataSet = SelectFrom("tblBelrovioFormType", newColumns, "ID=" & formTypeID)

            ' When the form type is not found, both outputs keep the values the caller passed in.
            If tempDataSet.Tables(defaultDataSetTableName).Rows.Count > 0 Then
                masterView = String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("vwMaster"))
                childView = String.Concat(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("vwChild"))

            End If

        End Sub

        '________________________________________________________________________________________________________
        Public Function getQueryResult(ByVal sql As String) As Double
            '________________________________________________________________________________________________________
            Dim queryString As String
            ' Runs arbitrary scalar SQL and returns it as a Double, with 0 as the fallback.
            queryString = sql

            ' The query runs once for this NULL check and again below to read the value.
            If QuerySelectScalar(queryString) Is DBNull.Value Then
                Return 0
            End If
            ' A query with no rows gives Nothing, and Nothing.ToString throws. That error and
            ' non-numeric text are both caught and give 0.
            Try
                Return Double.Parse(QuerySelectScalar(queryString).ToString())
            Catch
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Public passthrough that runs any SQL text through QuerySelect. The result table is named
        ''' by defaultDataSetTableName.
        ''' </summary>
        Public Function SelectFrom(ByVal query As String) As DataSet
            Return QuerySelect(query)
        End Function


        ''' <summary>
        ''' Shared wrapper so that the static position methods above can call Util.DBVal without an
        ''' instance.
        ''' </summary>
        Public Shared Function DBVal(ByVal Str As String) As Integer
            Return Util.DBVal(Str)
        End Function

#Region "Bazargani"
#Region "Budgeting "
        '_________________________________________________________________________________________________________
        Public Function GetInvokeBDGTransID(ByVal formTypeID As Long, ByVal formID As Long) As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object

            ' Finds the budget transaction created for this form instance, or -1 when none exists.
            tempObject = GetTableColumnValue("tblBDGTrans", "ID", "FormTypeID=" & formTypeID & " and FormID=" & formID)

            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If

        End Function

        '_________________________________________________________________________________________________________
        Public Function GetInvokeBDGTransFormTypeID() As Long
            '_________________________________________________________________________________________________________
            Dim tempObject As Object


            ' The form type whose master table is tblBDGTrans, or -1.
            tempObject = GetTableColumnValue("tblBelrovioTableFormRelationship", "FormTypeID", "TableName='tblBDGTrans' and IsMaster=1")

            If Not tempObject Is Nothing Then
                Return Long.Parse(tempObject)
            Else
                Return -1
            End If

        End Function

        '_________________________________________________________________________________________________________
        Public Function FormHasBudgetInfection(ByVal formTypeID As Long) As Boolean
            '_________________________________________________________________________________________________________
            Return DataExists("tblBelrovioFormType", "ID = " & formTypeID & " And HaveBudgetInfection >= 1")
        End Function

        ' Check if the form has been defined in the system
        '_________________________________________________________________________________________________________
        Public Function FormExists(ByVal formTypeID As Long) As Boolean
            '_________________________________________________________________________________________________________
            Return DataExists("tblBelrovioFormType", "ID = " & formTypeID)
        End Function

        ' What is the form size

        '_________________________________________________________________________________________________________
        Public Sub GetFormSize(ByVal formTypeID As Long, ByRef width As Long, ByRef height As Long)
            '_________________________________________________________________________________________________________
            Dim tempDataSet As DataSet
            ' Size in grid units, counting only controls whose Visible is exactly 1. Unlike
            ' FillFormProperties, a NULL Visible is not counted and no control types are excluded.
            Dim newColumns As New ArrayList

            newColumns.Add("Max(Col+Colspan) as Width")
            newColumns.Add("Max(Row+Rowspan) as Height")

            tempDataSet = SelectFrom("tblBelrovioFormControl", newColumns, "FormTypeID = " & formTypeID & " And Visible = 1")

            ' The aggregate always returns one row. For example, the largest Col + ColSpan of 8
            ' gives width 8.
            width = Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("Width"))
            height = Long.Parse(tempDataSet.Tables(defaultDataSetTableName).Rows(0)("Height"))
        End Sub

        ' Returns the caption of the form

        '_________________________________________________________________________________________________________
        Public Function GetFormCaption(ByVal formTypeID As Long) As String
            '_________________________________________________________________________________________________________
            Return String.Concat(SelectScalar("tblBelrovioFormType", "Description", "ID = " & formTypeID))
        End Function

        ' Returns an arraylist of the rules of the form
        '_________________________________________________________________________________________________________
        Public Sub GetFormRules(ByVal formTypeID As Long, ByRef rules As ArrayList)
            '_________________________________________________________________________________________________________
            Dim tempDataSet As DataSet
            ' The caller's list is cleared first, so it holds only this form type's rules
            ' afterwards.
            rules.Clear()
            ' Only equation rules, those with IsStoredProcedure = 0, are included, in Sequence
            ' order.
            tempDataSet = SelectFrom("tblBelrovioFormAssignment", "Equation", "FormTypeID = " & formTypeID & " And IsStoredProcedure = 0", " Order By Sequence")
            For i As Integer = 0 To tempDataSet.Tables(defaultDataSetTableName).Rows.Count - 1
                rules.Add(tempDataSet.Tables(defaultDataSetTableName).Rows(i)("Equation"))
            Next

        End Sub

        ' Returns True if the given component has any rule formula associated with it,
        ' otherwise returns false
        Public Function ComponentHasRule(ByVal formTypeID As Long, ByVal componentName As String) As Boolean
            ' A rule matches when its equation, after leading spaces are removed, starts with the
            ' component name. Because this is a prefix LIKE, "Total" also matches an equation
            ' starting with "Total2".
            Return DataExists("tblBelrovioFormAssignment", "FormTypeID = " & formTypeID & _
                                                        " And  LTrim(Equation) Like '" & componentName & "%'")
        End Function
#End Region

#End Region

    End Class

End Namespace
