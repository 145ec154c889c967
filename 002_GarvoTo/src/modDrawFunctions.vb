Imports ms1138

Module modDrawFunctions


''' <summary>
''' Gift-wrapping hull: the start point is swapped to index 0, then each step swaps the next hull
''' vertex into the following slot. The caller's array is therefore reordered in place, and its
''' first j_max+1 entries are returned. Empty input gives Nothing, and a single point gives a
''' one-element array holding itself.
''' </summary>
Function GetConvexHull_CPoint(ByVal m_points() As CPoint) As CPoint()
If m_points.Length = 0 Then Return Nothing

Dim i, ind, ind_base As Integer
Dim y_min As Double
Dim x1, y1, A1, A2 As Single
Dim pt As CPoint

Dim n As Integer = m_points.Length - 1

' The start vertex has the smallest Y; the second pass breaks ties by the smallest X among points
' sharing that Y.
y_min = m_points(0).Y
ind_base = 0
For i = 0 To n
If y_min > m_points(i).Y Then
y_min = m_points(i).Y
ind_base = i
End If
Next i

For i = 0 To n
If (m_points(i).Y = m_points(ind_base).Y) AndAlso (m_points(ind_base).X > m_points(i).X) Then
ind_base = i
End If
Next i

Dim j As Integer
j = 0
pt = m_points(j)
m_points(j) = m_points(ind_base)
m_points(ind_base) = pt

Dim prevAngle As Double = 0
Do
x1 = CType(m_points(j), CPoint).X
y1 = CType(m_points(j), CPoint).Y

ind = 0
A1 = 360
' Picks, among points not yet placed, the one with the smallest pseudo-angle not below the
' previous edge's angle; points coincident with the current one score 32400 and are never picked.
For i = j + 1 To n
A2 = AngleValue(x1, y1, CType(m_points(i), CPoint).X, CType(m_points(i), CPoint).Y)
If (A2 >= prevAngle And A1 > A2) Then
A1 = A2
ind = i
End If
Next i

' Closing back to the start wins when its angle is no larger; on the first step point 0 is the
' current point, so it scores 32400 and cannot end the loop.
A2 = AngleValue(x1, y1, CType(m_points(0), CPoint).X, CType(m_points(0), CPoint).Y)
If (A2 >= prevAngle And A1 > A2) Then Exit Do

j = j + 1
If j > m_points.Length - 1 Then
j = j - 1
Exit Do
Else
Try
pt = m_points(j)
Catch
Exit Do
End Try
m_points(j) = m_points(ind)
m_points(ind) = pt
End If

prevAngle = A1
Loop

Dim j_max As Integer = j
Dim myReturnPoints(j_max) As CPoint
For i = 0 To j_max
myReturnPoints(i) = m_points(i)
Next i
Return myReturnPoints
End Function
Function GetConvexHull(ByVal m_points() As System.Drawing.Point) As System.Drawing.Point()
If m_points.Length = 0 Then Return Nothing

Dim i, ind, ind_base As Integer
Dim y_min As Single
Dim x1, y1, A1, A2 As Single
Dim pt As Point

Dim n As Integer = m_points.Length - 1
y_min = m_points(0).Y
ind_base = 0
For i = 0 To n
If y_min > m_points(i).Y Then
y_min = m_points(i).Y

ind_base = i
End If
Next i

For i = 0 To n
If (m_points(i).Y = m_points(ind_base).Y) AndAlso (m_points(ind_base).X > m_points(i).X) Then
ind_base = i
End If
Next i

Dim j As Integer
j = 0
pt = m_points(j)
m_points(j) = m_points(ind_base)
m_points(ind_base) = pt

Dim prevAngle As Single = 0

Do
x1 = m_points(j).X
y1 = m_points(j).Y

ind = 0
A1 = 360
For i = j + 1 To n
A2 = AngleValue(x1, y1, m_points(i).X, m_points(i).Y)
If (A2 >= prevAngle And A1 > A2) Then
A1 = A2
ind = i
End If
Next i

A2 = AngleValue(x1, y1, m_points(0).X, m_points(0).Y)
If (A2 >= prevAngle And A1 > A2) Then Exit Do

j = j + 1
If j > m_points.Length - 1 Then
j = j - 1
Exit Do
Else
Try
pt = m_points(j)
Catch
Exit Do
End Try
m_points(j) = m_points(ind)
m_points(ind) = pt
End If

prevAngle = A1
Loop

Dim j_max As Integer = j
Dim arr(j_max) As System.Drawing.Point
For i = 0 To j_max
arr(i) = m_points(i)
Next

Return arr
End Function

''' <summary>
''' Gives a pseudo-angle from 0 to 360, measured from +X toward +Y, that rises with the true angle
''' without using trigonometry: (1,0) gives 0, (1,1) 45, (0,1) 90, (-1,0) 180 and (0,-1) 270, while
''' identical points give 32400.
''' </summary>
Private Function AngleValue(ByVal x1 As Single, ByVal y1 As Single, _
                            ByVal x2 As Single, ByVal y2 As Single) As Single
  Dim t As Single

  ' DX and DY
  Dim dx As Single = x2 - x1
  Dim ax As Single = Math.Abs(dx)
  Dim dy As Single = y2 - y1
  Dim ay As Single = Math.Abs(dy)

  If (ax + ay = 0) Then
    t = 360
  Else
    t = dy / (ax + ay)
  End If

  If (dx < 0) Then
    t = 2 - t
  ElseIf (dy < 0) Then
    t = 4 + t
  End If

  Return t * 90
End Function
End Module
