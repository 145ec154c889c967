' Stands in for the polygon of "ms1138", the COM geometry library GarvoTo was built against
' (not to be had here). It holds parts, counted from 1.
Public Class CPolygon
    Implements IShape, IEnumerable(Of CPart)

    Private ReadOnly m_parts As New List(Of CPart)

    Public Sub Add(ByVal part As CPart)
        m_parts.Add(part)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As CPart
        Get
            Return m_parts(index - 1)
        End Get
    End Property

    ''' <summary>True while the polygon holds no point.</summary>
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

' The library's creatable class; usable wherever a CPolygon is.
Public Class CPolygonClass
    Inherits CPolygon
End Class
