''' <summary>
''' Keeps the part of a text reply from its first line break onward, and replaces any reply
''' mentioning a MapServer message with a no-feature notice.
''' </summary>
Module modEngine
    Public Function GetOutText(ByVal strGetInfoText As String) As String
        ' The break itself is kept: "Head" CR LF "Body" becomes LF "Body" here, and the later
        ' steps leave it unchanged.
        If strGetInfoText.IndexOf(vbLf) > -1 Then strGetInfoText = strGetInfoText.Substring(strGetInfoText.IndexOf(vbLf), strGetInfoText.Length - strGetInfoText.IndexOf(vbLf))
        If strGetInfoText.IndexOf(vbCr) > -1 Then strGetInfoText = strGetInfoText.Substring(strGetInfoText.IndexOf(vbCr), strGetInfoText.Length - strGetInfoText.IndexOf(vbCr))
        If strGetInfoText.IndexOf(vbLf) > -1 Then strGetInfoText = strGetInfoText.Substring(strGetInfoText.IndexOf(vbLf), strGetInfoText.Length - strGetInfoText.IndexOf(vbLf))
        If strGetInfoText.IndexOf(vbCr) > -1 Then strGetInfoText = strGetInfoText.Substring(strGetInfoText.IndexOf(vbCr), strGetInfoText.Length - strGetInfoText.IndexOf(vbCr))
        If strGetInfoText.IndexOf("MapServer Message") > -1 Then strGetInfoText = "No feature found"

        Return strGetInfoText

    End Function
End Module
