' Stands in for the point of "ms1138", the COM geometry library GarvoTo was built against
' (not to be had here). A class, so a point changed through one reference is changed everywhere.
Public Class CPoint
    Public X As Double
    Public Y As Double
End Class

' The library's creatable class; usable wherever a CPoint is.
Public Class CPointClass
    Inherits CPoint
End Class
