' Stand-in for MSHierarchicalFlexGridLib's MSHFlexGrid: a plain grid that holds the text of its
' cells, row by row.
Imports System.Collections.Generic

Public Class MSHFlexGrid

    Private ReadOnly m_Rows As New List(Of Dictionary(Of Integer, String))

    Public Sub New()
        Rows = 2
    End Sub

    ''' <summary>
    ''' The number of rows. Rows added are empty; rows taken away lose their text.
    ''' </summary>
    Public Property Rows As Integer
        Get
            Return m_Rows.Count
        End Get
        Set(ByVal value As Integer)
            While m_Rows.Count < value
                m_Rows.Add(New Dictionary(Of Integer, String))
            End While
            If m_Rows.Count > value Then m_Rows.RemoveRange(value, m_Rows.Count - value)
        End Set
    End Property

    ''' <summary>
    ''' The text of a cell; a cell never set reads "". A row outside 0 to Rows - 1 throws.
    ''' </summary>
    Public Property TextMatrix(ByVal Row As Integer, ByVal Col As Integer) As String
        Get
            Dim text As String = Nothing
            If m_Rows(Row).TryGetValue(Col, text) Then Return text
            Return ""
        End Get
        Set(ByVal value As String)
            m_Rows(Row)(Col) = value
        End Set
    End Property
End Class
