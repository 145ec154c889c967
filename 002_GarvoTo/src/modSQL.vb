Option Compare Text

Module modSQL

    ' --------------------------------------------------------------------------------
    ' - Name    : CreateInClause
    ' - Purpose : Creates a list with strArray values separated by commas,
    '             each inside of surround characters
    '             e.g. CreateInClause(ArrayXYZ, "'") => 's1', 's2', 's3'
    ' - Parameter Notes:
    '           : strSurround like '"' is a literal string quote and "'" is a single
    '             apostrophe.
    ' - Notes   : a surround character inside a value is doubled.
    ' --------------------------------------------------------------------------------
    Public Function CreateInClause(ByVal strItems() As String, _
                                   ByVal strSurround As String) As String
        Dim iX As Integer
        Dim strTemp As String
        Dim strItem As String

        ' strItems must be dimensioned, because LBound on a Nothing array throws. strTemp starts
        ' as Nothing, which compares equal to "" here.
        For iX = LBound(strItems) To UBound(strItems)
            strItem = strItems(iX)
            ' With an empty surround, items are joined without quoting or escaping. With "'", the
            ' items Elm's and Oak become 'Elm''s', 'Oak'.
            If strSurround <> "" Then strItem = Replace(strItem, strSurround, strSurround & strSurround)
            If strTemp = "" Then
                strTemp = strSurround & strItem & strSurround
            Else
                strTemp = strTemp & ", " & strSurround & strItem & strSurround
            End If
        Next
        CreateInClause = strTemp

        Exit Function
    End Function

End Module
