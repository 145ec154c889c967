Option Compare Text

Imports System.IO

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    Private Sub chkPMBAllowPrinting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPMBAllowPrinting.CheckedChanged

        If m_isInit = True Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        If Me.chkPMBAllowPrinting.Checked = True Then
            g_PMB_strAllowPrinting = "1"
            g_PMB_isAllowPrinting = True
            Me.txtPMBprice.Enabled = True
            Me.txtPMBmessage.Enabled = True
            Me.Button14.Enabled = True
            Me.Button15.Enabled = True
            Me.chkPMBPrintInfo.Enabled = True
            Me.Label25.Enabled = True
            Me.Label47.Enabled = True
            Me.chkPMBPrintInfo.Enabled = True
        Else
            g_PMB_strAllowPrinting = "0"
            g_PMB_isAllowPrinting = False
            Me.txtPMBprice.Enabled = False
            Me.txtPMBmessage.Enabled = False
            Me.Button14.Enabled = False
            Me.Button15.Enabled = False
            Me.chkPMBPrintInfo.Enabled = False
            Me.Label25.Enabled = False
            Me.Label47.Enabled = False
            Me.chkPMBPrintInfo.Enabled = False
        End If

        If System.IO.File.Exists(g_ConfigPath) Then System.IO.File.Delete(g_ConfigPath)

        Dim fs As FileStream = File.OpenWrite(g_ConfigPath)

        Dim sw As New StreamWriter(fs)
        sw.Write(Crypt("C:\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("Program Files\Synelia\MunicipalGIS", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("..", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Maps\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Data\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundDir, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackground, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundType, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundColor, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDefaultMap, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBrowserTitle, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomLayerName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomStreetFieldName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomAddressFieldName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomLayerName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomFieldName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Utilities\bin\engine.exe", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Temp\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Logo\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strTextColor, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxColor, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxText, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBlockConfigure, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPasswordProtect, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPassword, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText1, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText2, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText3, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkLayer, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkField, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strKioskMode, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strAllowPrinting, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideOpenMap, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideExport, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHidePlugins, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strShutdownOnClose, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintPrice, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintMessage, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_strNetworkMapDir, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintInfo, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_GetInfo, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_Selection, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_Buffer, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_BufferFeature, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_GetInfo, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_Selection, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_Selection, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_BufferFeature, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_GetInfo, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_Selection, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_Buffer, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_BufferFeature, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Close()
        Me.Cursor = Nothing
    End Sub

    Private Sub chkPMBHideExport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPMBHideExport.CheckedChanged

        If m_isInit = True Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        If Me.chkPMBHideExport.Checked = True Then
            g_PMB_strHideExport = "1"
            g_PMB_isHideExport = True
        Else
            g_PMB_strHideExport = "0"
            g_PMB_isHideExport = False
        End If

        If System.IO.File.Exists(g_ConfigPath) Then System.IO.File.Delete(g_ConfigPath)

        Dim fs As FileStream = File.OpenWrite(g_ConfigPath)

        Dim sw As New StreamWriter(fs)
        sw.Write(Crypt("C:\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("Program Files\Synelia\MunicipalGIS", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("..", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Maps\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Data\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundDir, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackground, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundType, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundColor, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDefaultMap, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBrowserTitle, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomLayerName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomStreetFieldName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomAddressFieldName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomLayerName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomFieldName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Utilities\bin\engine.exe", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Temp\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Logo\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strTextColor, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxColor, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxText, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBlockConfigure, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPasswordProtect, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPassword, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText1, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText2, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText3, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkLayer, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkField, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strKioskMode, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strAllowPrinting, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideOpenMap, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideExport, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHidePlugins, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strShutdownOnClose, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintPrice, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintMessage, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_strNetworkMapDir, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintInfo, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Close()
        Me.Cursor = Nothing
    End Sub


    Private Sub chkPMBHideOpenMap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPMBHideOpenMap.CheckedChanged

        If m_isInit = True Then Exit Sub

        If m_strDefaultMap = "" Or m_strDefaultMap = "NONE" Then
            MsgBox("Please select a default map from the Browser tab before hiding the Map menu")
            m_isInit = True
            chkPMBHideOpenMap.Checked = False
            m_isInit = False
            Exit Sub
        End If


        Me.Cursor = Cursors.WaitCursor
        If Me.chkPMBHideOpenMap.Checked = True Then
            g_PMB_strHideOpenMap = "1"
            g_PMB_isHideOpenMap = True
        Else
            g_PMB_strHideOpenMap = "0"
            g_PMB_isHideOpenMap = False
        End If


        If System.IO.File.Exists(g_ConfigPath) Then System.IO.File.Delete(g_ConfigPath)

        Dim fs As FileStream = File.OpenWrite(g_ConfigPath)

        Dim sw As New StreamWriter(fs)
        sw.Write(Crypt("C:\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("Program Files\Synelia\MunicipalGIS", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("..", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Maps\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Data\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundDir, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackground, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundType, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundColor, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDefaultMap, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBrowserTitle, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomLayerName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomStreetFieldName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomAddressFieldName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomLayerName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomFieldName, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Utilities\bin\engine.exe", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Temp\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt("\Logo\", "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strTextColor, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxColor, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxText, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBlockConfigure, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPasswordProtect, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPassword, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText1, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText2, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText3, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkLayer, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkField, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strKioskMode, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strAllowPrinting, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideOpenMap, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideExport, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHidePlugins, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strShutdownOnClose, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintPrice, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintMessage, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_strNetworkMapDir, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintInfo, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_GetInfo, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_Selection, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_Buffer, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_BufferFeature, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_GetInfo, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_Selection, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_Selection, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_BufferFeature, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_GetInfo, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_Selection, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_Buffer, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_BufferFeature, "YOUR_CRYPT_KEY"))
        sw.WriteLine()
        sw.Close()
        Me.Cursor = Nothing
    End Sub

End Class
