Option Compare Text
Option Explicit On

Imports System.IO
Imports ADODB
Imports MSTLib
Imports Microsoft.VisualBasic.Compatibility


Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    Private Sub radioKioskOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioKioskOff.CheckedChanged
        If m_isInit Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        If radioKioskOff.Checked = True Then
            g_PMB_strKioskMode = "0"
        Else
            g_PMB_strKioskMode = "1"

            chkPMBAllowPrinting.Enabled = True
            txtPMBprice.Enabled = True
            txtPMBmessage.Enabled = True

            chkPMBHideOpenMap.Enabled = True
            chkPMBHideExport.Enabled = True
            chkPMBHidePlugins.Enabled = True

            chkPMBShutdown.Enabled = True

            Button14.Enabled = True
            Button15.Enabled = True

        End If
        '---- Take Care of Checkboxes
        If chkPMBAllowPrinting.Checked = True Then
            g_PMB_strAllowPrinting = "1"
        Else
            g_PMB_strAllowPrinting = "0"
        End If


        If chkPMBHideExport.Checked = True Then
            g_PMB_strHideExport = "1"
        Else
            g_PMB_strHideExport = "0"
        End If
        If chkPMBHideOpenMap.Checked = True Then
            g_PMB_strHideOpenMap = "1"
        Else
            g_PMB_strHideOpenMap = "0"
        End If
        If chkPMBHidePlugins.Checked = True Then
            g_PMB_strHidePlugins = "1"
        Else
            g_PMB_strHidePlugins = "0"
        End If

        If chkPMBShutdown.Checked = True Then
            g_PMB_strShutdownOnClose = "1"
        Else
            g_PMB_strShutdownOnClose = "0"
        End If

        If chkPMBPrintInfo.Checked = True Then
            g_PMB_strPrintInfo = "1"
        Else
            g_PMB_strPrintInfo = "0"
        End If

        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If

        Dim configfile As System.IO.FileStream = File.OpenWrite(g_ConfigPath)

        Dim writer As New System.IO.StreamWriter(configfile)
        writer.Write(Crypt("C:\", "skywalker"))
        writer.WriteLine()


        writer.Write(Crypt("Program Files\Synelia\MunicipalGIS", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("..", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Maps\", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Data\", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strBackgroundDir, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackground, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundType, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundColor, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDefaultMap, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBrowserTitle, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strStreetZoomLayerName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomStreetFieldName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomAddressFieldName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomLayerName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomFieldName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Utilities\bin\engine.exe", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Temp\", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Logo\", "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strTextColor, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxColor, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxText, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBlockConfigure, "skywalker"))

        writer.WriteLine()

        writer.Write(Crypt(m_strPasswordProtect, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strPassword, "skywalker"))

        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText1, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText2, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText3, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkLayer, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkField, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(g_PMB_strKioskMode, "skywalker"))
        writer.WriteLine()


        writer.Write(Crypt(g_PMB_strAllowPrinting, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(g_PMB_strHideOpenMap, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHideExport, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHidePlugins, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strShutdownOnClose, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintPrice, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintMessage, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_strNetworkMapDir, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintInfo, "skywalker"))
        writer.WriteLine()
        '----------------------------------------
        '--   Localizing Crosshairs             --
        '----------------------------------------
        writer.Write(Crypt(g_COL_GetInfo, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Buffer, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_BufferFeature, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_GetInfo, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_BufferFeature, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_GetInfo, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Buffer, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_BufferFeature, "skywalker"))
        writer.WriteLine()
        writer.Close()

        Me.Cursor = Nothing
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        If m_isInit Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        Dim configfile As System.IO.FileStream
        Dim writer As System.IO.StreamWriter
        Dim strTemp As String

        strTemp = txtPMBprice.Text
        strTemp = strTemp.Trim(" "c)

        g_PMB_strPrintPrice = strTemp

        If strTemp = "NONE" Then
            g_PMB_strPrintPrice = "NONE"
        End If

        If strTemp = "" Then
            g_PMB_strPrintPrice = "NONE"
        End If

        If strTemp = "0" Then
            g_PMB_strPrintPrice = "NONE"
        End If

        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If

        configfile = File.OpenWrite(g_ConfigPath)

        writer = New System.IO.StreamWriter(configfile)
        writer.Write(Crypt("C:\", "skywalker"))
        writer.WriteLine()


        writer.Write(Crypt("Program Files\Synelia\MunicipalGIS", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("..", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Maps\", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Data\", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strBackgroundDir, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackground, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundType, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundColor, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDefaultMap, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBrowserTitle, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strStreetZoomLayerName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomStreetFieldName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomAddressFieldName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomLayerName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomFieldName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Utilities\bin\engine.exe", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Temp\", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Logo\", "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strTextColor, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxColor, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxText, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBlockConfigure, "skywalker"))

        writer.WriteLine()

        writer.Write(Crypt(m_strPasswordProtect, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strPassword, "skywalker"))

        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText1, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText2, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText3, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkLayer, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkField, "skywalker"))
        writer.WriteLine()

        '----------------------------------------
        '--       PMB UPDATE                   --
        '----------------------------------------


        writer.Write(Crypt(g_PMB_strKioskMode, "skywalker"))
        writer.WriteLine()


        writer.Write(Crypt(g_PMB_strAllowPrinting, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(g_PMB_strHideOpenMap, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHideExport, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHidePlugins, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strShutdownOnClose, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintPrice, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintMessage, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_strNetworkMapDir, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintInfo, "skywalker"))
        writer.WriteLine()
        '----------------------------------------
        '--   Localizing Crosshairs             --
        '----------------------------------------
        writer.Write(Crypt(g_COL_GetInfo, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Buffer, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_BufferFeature, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_GetInfo, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_BufferFeature, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_GetInfo, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Buffer, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_BufferFeature, "skywalker"))
        writer.WriteLine()
        writer.Close()
        Me.Cursor = Nothing

    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click

        If m_isInit Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        Dim configfile As System.IO.FileStream
        Dim writer As System.IO.StreamWriter
        Dim strTemp As String

        strTemp = txtPMBmessage.Text
        strTemp = strTemp.Trim(" "c)

        g_PMB_strPrintMessage = strTemp

        If strTemp = "NONE" Then
            g_PMB_strPrintMessage = "NONE"
        End If

        If strTemp = "" Then
            g_PMB_strPrintMessage = "NONE"
        End If

        If strTemp = "0" Then
            g_PMB_strPrintMessage = "NONE"
        End If

        If File.Exists(g_ConfigPath) Then
            File.Delete(g_ConfigPath)
        End If

        configfile = File.OpenWrite(g_ConfigPath)

        writer = New System.IO.StreamWriter(configfile)
        writer.Write(Crypt("C:\", "skywalker"))
        writer.WriteLine()


        writer.Write(Crypt("Program Files\Synelia\MunicipalGIS", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("..", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Maps\", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Data\", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strBackgroundDir, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackground, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundType, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBackgroundColor, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDefaultMap, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBrowserTitle, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strStreetZoomLayerName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomStreetFieldName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strStreetZoomAddressFieldName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomLayerName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strZoomFieldName, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Utilities\bin\engine.exe", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Temp\", "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt("\Logo\", "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strTextColor, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxColor, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strListBoxText, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strBlockConfigure, "skywalker"))

        writer.WriteLine()

        writer.Write(Crypt(m_strPasswordProtect, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(m_strPassword, "skywalker"))

        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText1, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText2, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strDisplayText3, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkLayer, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(m_strHyperlinkField, "skywalker"))
        writer.WriteLine()

        '----------------------------------------
        '--       PMB UPDATE                   --
        '----------------------------------------


        writer.Write(Crypt(g_PMB_strKioskMode, "skywalker"))
        writer.WriteLine()


        writer.Write(Crypt(g_PMB_strAllowPrinting, "skywalker"))
        writer.WriteLine()

        writer.Write(Crypt(g_PMB_strHideOpenMap, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHideExport, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strHidePlugins, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strShutdownOnClose, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintPrice, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintMessage, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_strNetworkMapDir, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_PMB_strPrintInfo, "skywalker"))
        writer.WriteLine()

        '----------------------------------------
        '--   Localizing Crosshairs             --
        '----------------------------------------
        writer.Write(Crypt(g_COL_GetInfo, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_Buffer, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_COL_BufferFeature, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_GetInfo, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_isFILL_BufferFeature, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_GetInfo, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Selection, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_Buffer, "skywalker"))
        writer.WriteLine()
        writer.Write(Crypt(g_FILL_BufferFeature, "skywalker"))
        writer.WriteLine()
        writer.Close()
        Me.Cursor = Nothing

    End Sub
End Class
