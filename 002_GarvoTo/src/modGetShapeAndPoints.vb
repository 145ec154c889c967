Option Compare Text
Option Strict Off
Option Explicit On
Imports ms1138
''' <summary>
''' Turns shapefile records into ms1138 geometry in map coordinates: a CPoint for a point feature, a
''' CPolyLine (one CPart per part) for a line feature, a CPolygon (one CPart per ring, closing vertex
''' kept) for a polygon feature.
''' </summary>
Module modGetShapeAndPoints

    ''' <summary>
    ''' The shape of feature gisId: CPoint, CPolyLine, CPolygon, or Nothing for a null, missing or other shape.
    ''' </summary>
    Public Function GetShape(ByVal shpPath As String, ByVal gisId As Integer) As Object
        Dim bytRecord() As Byte = ReadShapeRecord(shpPath, gisId)
        If bytRecord Is Nothing OrElse bytRecord.Length < 20 Then Return Nothing
        Dim intType As Integer = BitConverter.ToInt32(bytRecord, 0) Mod 10
        Select Case intType
            Case 1
                Return GetPoint(bytRecord, 4)
            Case 3, 5
                ' Box (32 bytes), part count, point count, part starts, then X,Y pairs.
                Dim intParts As Integer = BitConverter.ToInt32(bytRecord, 36)
                Dim intPoints As Integer = BitConverter.ToInt32(bytRecord, 40)
                Dim poly As Object
                If intType = 3 Then poly = New CPolyLine Else poly = New CPolygon
                Dim p, k, intLast As Integer
                For p = 0 To intParts - 1
                    Dim part As New CPart
                    If p < intParts - 1 Then intLast = BitConverter.ToInt32(bytRecord, 48 + 4 * p) Else intLast = intPoints
                    For k = BitConverter.ToInt32(bytRecord, 44 + 4 * p) To intLast - 1
                        part.Add(GetPoint(bytRecord, 44 + 4 * intParts + 16 * k))
                    Next
                    poly.Add(part)
                Next
                If intParts > 0 Then Return poly
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The selection type of a shape: 1 point, 2 line, 3 polygon, 0 none (g_CurrentSelectionType).
    ''' </summary>
    Public Function GetShapeSelectionType(ByVal shape As Object) As Integer
        If TypeOf shape Is CPoint Then Return 1
        If TypeOf shape Is CPolyLine Then Return 2
        If TypeOf shape Is CPolygon Then Return 3
        Return 0
    End Function

    Private Function GetPoint(ByVal bytRecord() As Byte, ByVal intOffset As Integer) As CPoint
        GetPoint = New CPoint
        GetPoint.X = BitConverter.ToDouble(bytRecord, intOffset)
        GetPoint.Y = BitConverter.ToDouble(bytRecord, intOffset + 8)
    End Function

End Module
