' Wraps a SQL Server query result in a forward-moving cursor. Open runs the query on its own
' connection built from the stored connection string, keeps the first result table and puts the
' cursor on row 0. MoveNext advances both curRow and AbsolutePosition, EOF compares the cursor
' with the row count, and the field accessors read columns of the current row. The accessors read
' dt without a null check, so a caller should test EOF after Open before reading fields. Close
' only sets State and keeps the table.
Imports System.Data.SqlClient

Namespace Classes
Public Class ADORecordSet : Implements IDisposable
	Public curConnection As SqlConnection
	Private curRow As Integer
	Private dt As DataTable
	Public Source As String = ""
	Public Filter As String
	Public RecordCount As Integer
	Public AbsolutePosition As Integer = 0
	Public Sub Dispose() Implements IDisposable.Dispose
	End Sub
	Public Enum ADORecordSetStates
		adStateOpen
		adStateClosed
	End Enum
	Public State As ADORecordSetStates = ADORecordSetStates.adStateClosed
	''' <summary>
	''' Only the connection string of inConnection is ever used; Open never opens or queries this
	''' connection itself.
	''' </summary>
	Public Sub New(ByVal inConnection As SqlConnection)
		Me.State = ADORecordSetStates.adStateClosed
		Me.curConnection = inConnection
	End Sub
	Public Sub Open()
		Me.Open(Me.Source)
	End Sub

	Public Sub Open(ByVal SQL As String)
		Try
            ' A separate connection is made for each Open and closed when the Using block ends,
            ' while dt keeps the filled rows for later reading.
            Using connectionToPrivateDb As New SqlConnection(curConnection.ConnectionString)
                Using commandToSelectRecords As New SqlCommand(SQL, connectionToPrivateDb)
                    ' A timeout of zero removes the limit, so a slow query blocks the caller until
                    ' it finishes.
                    commandToSelectRecords.CommandTimeout = 0
                    Dim isToPrivateDbOpen As Boolean = (connectionToPrivateDb.State = ConnectionState.Open)
                    If Not isToPrivateDbOpen Then
                        connectionToPrivateDb.Open()
                    End If
                    Using adapter As New SqlDataAdapter(commandToSelectRecords)
                        Using ds As New DataSet()
                            Me.Source = SQL
                            adapter.Fill(ds, "CurModelType")
                            ' Only the first result table is kept; a batch returning several
                            ' result sets loses the later ones.
                            If ds.Tables.Count > 0 Then
                                dt = ds.Tables(0)
                                Me.RecordCount = dt.Rows.Count
                            Else
                                dt = Nothing
                                Me.RecordCount = 0
                            End If
                            ' Every successful Open rewinds the cursor, so reopening starts
                            ' reading from the first row again.
                            Me.curRow = 0
                            Me.AbsolutePosition = 0
                            Me.State = ADORecordSetStates.adStateOpen
                        End Using 'ds
                    End Using 'adapter
                End Using 'commandToSelectRecords
            End Using 'connectionToPrivateDb
		Catch myException As System.Exception
			' Errors are shown, not rethrown. The caller gets no exception, and the recordset is
			' left empty and closed.
			dt = Nothing
			Me.RecordCount = 0
			Me.curRow = 0
			Me.AbsolutePosition = 0
			Me.State = ADORecordSetStates.adStateClosed
			MessageBox.Show(myException.Message + ControlChars.CrLf + " Query : """ + SQL + """", "خطا")
		End Try
	End Sub
	Public Function getDataSet() As DataTable
		Return dt
	End Function
	Public Sub Close()
		Me.State = ADORecordSetStates.adStateClosed
	End Sub
	Public Sub MoveNext()
		Me.curRow = Me.curRow + 1
		Me.AbsolutePosition = Me.AbsolutePosition + 1
	End Sub
	Public Function EOF() As Boolean
		' With 3 rows, three MoveNext calls bring curRow to 3 and EOF turns true; an empty result
		' is at EOF at once, since 0 >= 0.
		Return Me.dt Is Nothing OrElse Me.curRow >= Me.dt.Rows.Count
	End Function
	Public Function Fields(ByVal ColumnName As String) As Object
		Return Me.dt.Rows(Me.curRow)(ColumnName)
	End Function
	Public Function IsNullFields(ByVal ColumnName As String) As Boolean
		Return Me.dt.Rows(Me.curRow).IsNull(ColumnName)
	End Function

	''' <summary>
	''' The value is turned into a string before conversion, so a database null reaches Util.DBVal
	''' as an empty string.
	''' </summary>
	Public Function DBVal_Fields(ByVal ColumnName As String) As Integer
		Return Classes.Util.DBVal(Me.dt.Rows(Me.curRow)(ColumnName).ToString())
	End Function

	Public Function Val_Fields(ByVal ColumnName As String) As Integer
		Return Classes.Util.Val(Me.dt.Rows(Me.curRow)(ColumnName).ToString())
	End Function
	Public Function DBBool_Fields(ByVal ColumnName As String) As Boolean
		Return Me.DBBool_Fields(ColumnName, False)
	End Function
	Public Function DBBool_Fields(ByVal ColumnName As String, ByVal NullValue As Boolean) As Boolean
		If Me.IsNullFields(ColumnName) Then
			Return NullValue
		Else
			' A null column yields NullValue (False in the one-argument overload); any other value
			' is False only when Util.DBVal maps it to zero.
			Return Not (Classes.Util.DBVal(Me.dt.Rows(Me.curRow)(ColumnName).ToString()) = 0)
		End If
	End Function

	Public Function Fields(ByVal ColumnIndex As Integer) As Object
		Return Me.dt.Rows(Me.curRow)(ColumnIndex)
	End Function

	''' <summary>
	''' Gives the result's columns, for example to list their names, rather than a value of the
	''' current row.
	''' </summary>
	Public Function Fields() As DataColumnCollection
		Return Me.dt.Columns
	End Function
End Class
End Namespace
