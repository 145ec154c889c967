Option Compare Text
Imports System.Runtime.InteropServices
Imports ms1138
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class GeneralizeShapes
	'********************************************************************************
	'This class provides methods to do data compression of polygon and polyline shape
	'objects.  The name of the class comes from the fact that this class only works
	'on the data originating from 1:100,000 scale maps or smaller map scales.
	'Generalization can be done on polyline object by using the method, LetPolyline().
	'Another method, LetPolyline2(), makes it possible to generalize 2D polygon shape
	'objects.  After data compression, the results can be retrieved through the method,
	'GetResultDeleted(), to find out the deleted vertices or by the method,
	'GetResultCPoly() to obtain the result polygon.

	'Must call the Generalize method
	'to analyze the data for deleted points.  To retrieve the deleted points,
	'call the GetResultDeleted method by passing in the boolean array.

	'Finally, each element of the boolean array should be checked for the False
	'condition which denotes that the vertex at that location should be deleted.


	'Private Structures
	'Private Structure for Point
	Private Structure Type_Point
		Dim X As Double
		Dim Y As Double
		Dim Z As Double
	End Structure

	'Private Structure for Stack
	Private Structure Type_Stack
		Dim LB() As Integer 'First Point
		Dim UB() As Integer 'Last Point
		Dim CurElement As Integer
		Dim EmptyElem As Integer
		Dim zMaxDepth As Integer
		Dim zTotalIter As Integer
	End Structure


	'Private Member Variables
	Private m_uPoly() As CPoint         'Array of CPoint object
	Private m_uStack As Type_Stack      'Stack object
	Private m_blRetain() As Boolean     'Tells which pt to retain
	'Private Sub assigned Windows API CopyMemory
	'*****************************************
	Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef pDst As Integer, ByRef pSrc As Integer, ByVal ByteLen As Integer)
	'*****************************************
	Private Sub Class_Initialize_Renamed()
		ReDim m_uPoly(1)
	End Sub
	Public ReadOnly Property MaxDepth() As Integer
		Get
			MaxDepth = m_uStack.zMaxDepth
		End Get
	End Property
	Public ReadOnly Property Iterations() As Integer
		Get
			Iterations = m_uStack.zTotalIter
		End Get
	End Property
	''' <summary>
	''' Each record is three Doubles, 24 bytes, so the element count is lByteLen \ 24. For example,
	''' 240 bytes give ReDim m_uPoly(10), and the copy fills from index 1, so index 0 is not
	''' written.
	''' </summary>
	Public Sub LetPolyline(ByVal lPtr As Integer, ByVal lByteLen As Integer)
		'Parameters
		'lptr - Memory address of first array point
		'lbytelen - Size in bytes of the array

		'Local variables
		Dim tmpPoint As Type_Point

		'Allocate memory for CPoints() and point to first element
		'*******************************************************
		ReDim m_uPoly(lByteLen \ Marshal.SizeOf(tmpPoint))
		'Access memory and assign point values
		Dim i As Integer, pPt As CPoint
		For i = 1 To UBound(m_uPoly)
			tmpPoint = CType(Marshal.PtrToStructure(New IntPtr(CLng(lPtr) + CLng(i - 1) * Marshal.SizeOf(tmpPoint)), GetType(Type_Point)), Type_Point)
			pPt = New CPoint
			pPt.X = tmpPoint.X
			pPt.Y = tmpPoint.Y
			m_uPoly(i) = pPt
		Next i
		'*******************************************************
	End Sub
	Public Sub LetPolyline2(ByVal PolyIn As CPolygon)
		'Paramter
		'PolyIn - input polygon shape

		'Local variables
		Dim i, Idx As Integer, J As CPart
		Dim pPt As CPoint, Pts() As CPoint
		Dim iShape As IShape

		iShape = PolyIn
		If Not iShape.IsNull Then
			For Each J In PolyIn
				For Each pPt In J
					Idx = Idx + 1
				Next pPt
				' Exit For stops after the first part, so only the first part's points are counted
				' and copied. Any further parts are ignored.
				Exit For
			Next J
		End If

		' Pts(0) to Pts(Idx-1) receive the points, while Pts(Idx), and so m_uPoly(Idx), stays
		' Nothing.
		ReDim Pts(Idx)
		If Not iShape.IsNull Then
			For Each J In PolyIn
				For Each pPt In J
					Pts(i) = pPt
					i = i + 1
				Next pPt
				Exit For
			Next J
		End If

		' Generalize takes UBound - 1 as the last vertex, so with this layout the search spans
		' indices 1 to Idx-1 and index 0 is outside it. GetResultCPoly forces index 0 to be kept.
		ReDim m_uPoly(Idx)
		'Assign value to polygon
		For i = 0 To Idx
			m_uPoly(i) = Pts(i)
		Next i
	End Sub
	''' <summary>
	''' True means keep the vertex and False means drop it. The caller gets a copy, so changing it
	''' has no effect on GetResultCPoly.
	''' </summary>
	Public Sub GetResultDeleted(ByRef blDeletedVertices() As Boolean)
		'Parameter
		'blDeletedVertices - boolean array contains deleted vertices

		blDeletedVertices = VB6.CopyArray(m_blRetain)
	End Sub
	Public Sub GetResultCPoly(ByRef outPoly As CPolygon)
		'Parameter
		'outPoly - output polygon

		'Local variables
		Dim New_array() As Boolean, i As Integer
		Dim pPart As CPart, pPt As CPoint
		Dim outPolygon As CPolygon
		'Start the array
		New_array = VB6.CopyArray(m_blRetain)
		' Index 0 lies outside the search and indices 1 and the last are its ends, so all three
		' are always kept in the output.
		New_array(0) = True
		New_array(1) = True
		New_array(UBound(New_array)) = True

		'create the polygon object
		outPolygon = New CPolygon
		'create a subcontour
		pPart = New CPart
		outPolygon.Add(pPart)
		'Put the new array into a CPolygon object
		For i = 0 To UBound(New_array)
			If New_array(i) = True Then
				' Only X and Y are copied; Z values are not carried into the output polygon.
				pPt = New CPoint
				pPt.X = m_uPoly(i).X
				pPt.Y = m_uPoly(i).Y
				outPolygon(1).Add(pPt)
			End If
		Next i
		'Assign CPolygon to memory address pointed to by OutPoly
		outPoly = outPolygon
	End Sub
	Public Function Generalize(Optional ByVal dTolerance As Double = 0, Optional ByVal bl3D As Boolean = False) As Integer
		'Parameters
		'dTolerance - tolerate value
		'bl3D - determine if there is a Z value
		'Generalize returns 1 when the points were processed, otherwise 0

		'Local variables
		Dim iPoints As Integer
		' Vertices are numbered from 1, so the last one searched is UBound - 1.
		iPoints = UBound(m_uPoly) - 1
		'Point degeneration
		If iPoints > 0 Then
			ReDim m_blRetain(iPoints)
			'Dimension the stack arrays
			ReDim m_uStack.LB(iPoints)
			ReDim m_uStack.UB(iPoints)
			m_uStack.CurElement = 1
			' EmptyElem is 0, so the stack is empty once CurElement drops to 0. CurElement always
			' indexes the top entry.
			m_uStack.EmptyElem = m_uStack.CurElement - 1
			'Prepare for search
			'Add first and last points to stack
			m_uStack.LB(m_uStack.CurElement) = 1
			m_uStack.UB(m_uStack.CurElement) = iPoints
			'We start the search at depth 1 and 1 iteration
			m_uStack.zMaxDepth = 1
			m_uStack.zTotalIter = 1
			'Always retain first and last points
			m_blRetain(1) = True
			m_blRetain(iPoints) = True
			If bl3D Then
				DouglasPeucker3D(dTolerance)
			Else
				'Call a subroutine that contains the Douglas_peucker code
				DouglasPeucker2D(dTolerance)
			End If
			'Signal that the points were processed
			Generalize = 1
		Else
			' When iPoints is 0 or less, nothing is processed and the function returns 0.
			' m_blRetain keeps whatever an earlier call left in it.
			m_uStack.zMaxDepth = 0
			m_uStack.zTotalIter = 0
		End If
	End Function

	'Private Methods Called by Generalize
	'***************************************************************************************************
	Private Sub DouglasPeucker2D(Optional ByVal dTolerance As Double = 0)
		'Parameter
		'dTolerance - tolerance to perform Douglas Peucker operation

		'Local variables
		Dim i, iK, J, iMax As Integer, A As Double, Dx As Double, Dy As Double
		Dim D2Max As Double, X0 As Double, Y0 As Double
		'Do Douglas_peucker algorithm
		'Using a stack to drive the process
		'Treat data as 2D
		'Square the tolerance
		dTolerance = dTolerance * (dTolerance)
		' The tolerance was squared because it is compared with squared distances. Vertices whose
		' flag is never set stay False and are reported as deleted.
		Do While Not StackIsEmpty()
			'Get the next set of points from the stack
			StackNext(J, iK)
			'Find the farthest vertex along [LB, UB]
			D2Max = 0
			'Segment from point J to iK
			X0 = m_uPoly(J).X
			Y0 = m_uPoly(J).Y
			Dx = m_uPoly(iK).X - X0
			Dy = m_uPoly(iK).Y - Y0
			'Two dimensional segment
			'Verify that J and iK are not coincident
			If (Dx <> 0) Or (Dy <> 0) Then
				'Step through the points from J to iK -1
				For i = J + 1 To iK - 1
					'Use largest distance
					A = Math.Abs((Y0 - m_uPoly(i).Y) * Dx - (X0 - m_uPoly(i).X) * Dy)
					' A is the cross product, distance times segment length. For J=(0,0), iK=(4,0)
					' and point (2,3): Dx=4, Dy=0, A=12, and the line below gives 144/16 = 9, the
					' squared distance 3. Strict > keeps the first vertex on ties.
					If A > D2Max Then D2Max = A : iMax = i
				Next
				'Two dimensional segment
				D2Max = D2Max * D2Max / (Dx * Dx + Dy * Dy)

				'Set the tolerance to approximately 1 meter
				If dTolerance = 0 Then dTolerance = D2Max * D2Max / (10 ^ 10)
			Else
				'J and iK are coincident so add the first point i.e. leave out last point;
				'it will be included on the next iteration
				StackAdd(J, iK - 1)
			End If
			'If the vertex most distant from [J, iK] is < tolerance then remove all
			'of the in-between vertices.  Else add the segment [J, iMax] and [iMax, iK]
			'to the stack for a new search, retaining point iMax
			If dTolerance <> 0 Then
				' A zero tolerance is replaced at the first segment with nonzero length and then
				' kept for the rest of the loop; for example, D2Max = 1e6 gives 1e12/1e10 = 100.
				' If that D2Max is 0, the tolerance stays 0 and the segment is not split.
				If D2Max > dTolerance Then
					'This point exceeds tolerance, therefore retain it
					m_blRetain(iMax) = True
					'Search the first line segment
					StackAdd(J, iMax)
					'Search the second line segment
					StackAdd(iMax, iK)
				End If
			End If
		Loop
	End Sub
	Private Sub DouglasPeucker3D(Optional ByVal dTolerance As Double = 0)
	End Sub
	'***************************************************************************************************
	'***************************************************************************************************
	Private Function StackIsEmpty() As Boolean
		StackIsEmpty = m_uStack.CurElement <= m_uStack.EmptyElem
	End Function
	Private Sub StackNext(ByRef LB As Integer, ByRef UB As Integer)
		LB = m_uStack.LB(m_uStack.CurElement)
		UB = m_uStack.UB(m_uStack.CurElement)
		m_uStack.CurElement = m_uStack.CurElement - 1
	End Sub
	Private Sub StackAdd(ByVal LB As Integer, ByVal UB As Integer)
		' Spans with no vertex between their ends are never pushed, as there is nothing to test.
		' zTotalIter counts pushes, including the initial one made in Generalize.
		If UB - LB > 1 Then
			'We pushed one set of starting, ending points onto the stack
			m_uStack.CurElement = m_uStack.CurElement + 1
			m_uStack.LB(m_uStack.CurElement) = LB
			m_uStack.UB(m_uStack.CurElement) = UB
			m_uStack.zTotalIter = m_uStack.zTotalIter + 1
			'Check for a new max depth
			If m_uStack.CurElement > m_uStack.zMaxDepth Then m_uStack.zMaxDepth = m_uStack.CurElement
		End If
	End Sub
	'***************************************************************************************************
	Public Function VarPtr(ByVal o As Object) As Integer
		'Parameters
		'Any type of variable

		'Description
		'VarPtr is used to find the address in memory of a variable.
		'Use VarPtr when you need to determine the address in memory
		'of a particular variable.

		'Return
		'VarPtr returns a Long value which represents the
		'address in memory of the specified variable or expression.

		'Replacement for intrisic VarPtr function.
		'Returns zero based pointer.
		'********************************************
		Dim hnd As GCHandle
		hnd = GCHandle.Alloc(o, GCHandleType.Pinned)
		VarPtr = hnd.AddrOfPinnedObject.ToInt32()
		hnd.Free()
		Return VarPtr
		'********************************************
	End Function
End Class
