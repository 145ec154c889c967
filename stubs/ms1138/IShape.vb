' Stands in for the shape interface of "ms1138", the COM geometry library GarvoTo was built
' against (not to be had here). Polygons and polylines are handled through it.
Public Interface IShape
    ReadOnly Property IsNull() As Boolean
End Interface
