' Stands in for the polyline of "ms1138", the COM geometry library GarvoTo was built against
' (not to be had here). Its parts are read with For Each.
Public Class CPolyLine
    Implements IShape, IEnumerable(Of CPart)

    Private ReadOnly m_parts As New List(Of CPart)

    Public Sub Add(ByVal part As CPart)
        m_parts.Add(part)
    End Sub

    ''' <summary>True while the line holds no point.</summary>
    Public ReadOnly Property IsNull() As Boolean Implements IShape.IsNull
        Get
            For Each part As CPart In m_parts
                If part.Count > 0 Then Return False
            Next
            Return True
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of CPart) Implements IEnumerable(Of CPart).GetEnumerator
        Return m_parts.GetEnumerator()
    End Function

    Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_parts.GetEnumerator()
    End Function
End Class
