' Stand-in for BriveViaLx's print class, which runs a report file through the report engine. It
' keeps the report file, connection and formulas it is given; it has no engine, so printing and
' Action produce no output.
Imports System.Collections.Generic
Imports System.Runtime.InteropServices

<CoClass(GetType(BelrovioPrintClassClass))>
Public Interface BelrovioPrintClass
    Property ReportFileName As String
    Property Connect As String
    Property Formulas(ByVal index As Short) As String
    Property Action As Short
    Property Enabled As Boolean
    Sub Reset()
    Sub PrintReport()
End Interface

Public Class BelrovioPrintClassClass
    Implements BelrovioPrintClass

    Private ReadOnly m_Formulas As New Dictionary(Of Short, String)

    Public Property ReportFileName As String = "" Implements BelrovioPrintClass.ReportFileName
    Public Property Connect As String = "" Implements BelrovioPrintClass.Connect
    Public Property Action As Short Implements BelrovioPrintClass.Action
    Public Property Enabled As Boolean Implements BelrovioPrintClass.Enabled

    Public Property Formulas(ByVal index As Short) As String Implements BelrovioPrintClass.Formulas
        Get
            Dim value As String = Nothing
            If m_Formulas.TryGetValue(index, value) Then Return value
            Return ""
        End Get
        Set(ByVal value As String)
            m_Formulas(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Clears the report file, connection and formulas of the previous report.
    ''' </summary>
    Public Sub Reset() Implements BelrovioPrintClass.Reset
        ReportFileName = ""
        Connect = ""
        Action = 0
        m_Formulas.Clear()
    End Sub

    Public Sub PrintReport() Implements BelrovioPrintClass.PrintReport
    End Sub
End Class
