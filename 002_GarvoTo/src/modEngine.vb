Module modEngine
    Public Function GetOutText(ByVal strGetInfoText As String) As String
        strGetInfoText = strGetInfoText.Substring(strGetInfoText.IndexOf(vbLf), strGetInfoText.Length - strGetInfoText.IndexOf(vbLf))
        strGetInfoText = strGetInfoText.Substring(strGetInfoText.IndexOf(vbCr), strGetInfoText.Length - strGetInfoText.IndexOf(vbCr))
        strGetInfoText = strGetInfoText.Substring(strGetInfoText.IndexOf(vbLf), strGetInfoText.Length - strGetInfoText.IndexOf(vbLf))
        strGetInfoText = strGetInfoText.Substring(strGetInfoText.IndexOf(vbCr), strGetInfoText.Length - strGetInfoText.IndexOf(vbCr))
        If strGetInfoText.IndexOf("MapServer Message") > -1 Then strGetInfoText = "No feature found"

        Return strGetInfoText

    End Function
End Module
