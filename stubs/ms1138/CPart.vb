' Stands in for the part (one ring or line of points) of "ms1138", the COM geometry library
' GarvoTo was built against (not to be had here). Points count from 1. The bounds are worked
' out from the points each time, since callers move points after adding them.
Public Class CPart
    Implements IEnumerable(Of CPoint)

    Private ReadOnly m_points As New List(Of CPoint)

    Public Sub Add(ByVal point As CPoint)
        m_points.Add(point)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As CPoint
        Get
            Return m_points(index - 1)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return m_points.Count
        End Get
    End Property

    ''' <summary>Smallest X.</summary>
    Public ReadOnly Property Left() As Double
        Get
            Return Bound(Function(p) p.X, -1)
        End Get
    End Property

    ''' <summary>Largest X.</summary>
    Public ReadOnly Property Right() As Double
        Get
            Return Bound(Function(p) p.X, 1)
        End Get
    End Property

    ''' <summary>Largest Y.</summary>
    Public ReadOnly Property Top() As Double
        Get
            Return Bound(Function(p) p.Y, 1)
        End Get
    End Property

    ''' <summary>Smallest Y.</summary>
    Public ReadOnly Property Bottom() As Double
        Get
            Return Bound(Function(p) p.Y, -1)
        End Get
    End Property

    ' The value of the point that is furthest in the direction sign (1 largest, -1 smallest).
    Private Function Bound(ByVal value As Func(Of CPoint, Double), ByVal sign As Integer) As Double
        Dim result As Double = value(m_points(0))
        For Each p As CPoint In m_points
            If sign * value(p) > sign * result Then result = value(p)
        Next
        Return result
    End Function

    Public Function GetEnumerator() As IEnumerator(Of CPoint) Implements IEnumerable(Of CPoint).GetEnumerator
        Return m_points.GetEnumerator()
    End Function

    Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_points.GetEnumerator()
    End Function
End Class

' The library's creatable class; usable wherever a CPart is.
Public Class CPartClass
    Inherits CPart
End Class
