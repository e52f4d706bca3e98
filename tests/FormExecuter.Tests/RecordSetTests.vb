' Job: every screen walks its query results with ADORecordSet, in "Do While Not rs.EOF" loops.
Public Class RecordSetTests
    ' A recordset that holds no result table, as after a failed query, is at its end, so the
    ' loops read nothing instead of throwing.
    <Fact>
    Public Sub RecordSetWithoutTable_IsAtEnd()
        Using rs As New ADORecordSet(New System.Data.SqlClient.SqlConnection())
            Assert.True(rs.EOF())
        End Using
    End Sub
End Class
