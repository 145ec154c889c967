' Stands in for Microsoft.VisualBasic.Compatibility.dll, the VB6 compatibility library of the
' .NET Framework SDK (not to be had here). GeneralizeShapes calls only VB6.CopyArray.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        ''' <summary>
        ''' A new array of the same type and bounds holding the same elements, so the caller can
        ''' change the copy without touching the source.
        ''' </summary>
        Public Function CopyArray(ByVal source As Array) As Array
            Return CType(source.Clone(), Array)
        End Function
    End Module
End Namespace
