Option Compare Text

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    Private Sub Button18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button18.Click

        If m_isInit Then Exit Sub

        ColorDialog1.Color = cpanelSEL.BackColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Dim sColor As System.Drawing.Color = ColorDialog1.Color
            cpanelSEL.BackColor = sColor
            g_COL_Selection = sColor.ToArgb

            If System.IO.File.Exists(g_ConfigPath) = True Then
                System.IO.File.Delete(g_ConfigPath)
            End If
            Dim mFileStream As System.IO.FileStream = System.IO.File.OpenWrite(g_ConfigPath)
            Dim sw As New System.IO.StreamWriter(mFileStream)
            sw.Write(Crypt("xC:\", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("xProgram Files\Synelia\MunicipalGIS", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x..", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x\Maps\", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x\Data\", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBackgroundDir, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBackground, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBackgroundType, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBackgroundColor, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strDefaultMap, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBrowserTitle, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strStreetZoomLayerName, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strStreetZoomStreetFieldName, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strStreetZoomAddressFieldName, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strZoomLayerName, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strZoomFieldName, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x\Utilities\bin\engine.exe", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x\Temp\", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x\Logo\", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strTextColor, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strListBoxColor, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strListBoxText, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBlockConfigure, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strPasswordProtect, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strPassword, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strDisplayText1, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strDisplayText2, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strDisplayText3, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strHyperlinkLayer, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strHyperlinkField, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strKioskMode, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strAllowPrinting, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strHideOpenMap, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strHideExport, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strHidePlugins, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strShutdownOnClose, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strPrintPrice, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strPrintMessage, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_strNetworkMapDir, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strPrintInfo, "skywalker"))
            sw.WriteLine()

            sw.Write(Crypt(g_COL_GetInfo, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_COL_Selection, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_COL_Buffer, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_COL_BufferFeature, "skywalker"))
            sw.WriteLine()

            sw.Write(Crypt(g_isFILL_GetInfo, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_isFILL_Selection, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_isFILL_Selection, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_isFILL_BufferFeature, "skywalker"))
            sw.WriteLine()

            sw.Write(Crypt(g_FILL_GetInfo, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_FILL_Selection, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_FILL_Buffer, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_FILL_BufferFeature, "skywalker"))
            sw.WriteLine()
            sw.Close()
            Me.Cursor = Nothing
        Else
            Me.Cursor = Nothing
            Exit Sub
        End If

    End Sub

    Private Sub Button19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button19.Click

        If m_isInit Then Exit Sub

        ColorDialog1.Color = cpanelB.BackColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Dim sColor As System.Drawing.Color = ColorDialog1.Color
            cpanelB.BackColor = sColor
            modPublic.g_COL_Buffer = CStr(sColor.ToArgb)

            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            If System.IO.File.Exists(g_ConfigPath) = True Then
                System.IO.File.Delete(g_ConfigPath)
            End If
            Dim mFileStream As System.IO.FileStream = System.IO.File.OpenWrite(g_ConfigPath)
            Dim sw As New System.IO.StreamWriter(mFileStream)
            sw.Write(Crypt("xC:\", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("xProgram Files\Synelia\MunicipalGIS", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x..", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x\Maps\", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x\Data\", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBackgroundDir, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBackground, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBackgroundType, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBackgroundColor, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strDefaultMap, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBrowserTitle, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strStreetZoomLayerName, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strStreetZoomStreetFieldName, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strStreetZoomAddressFieldName, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strZoomLayerName, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strZoomFieldName, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x\Utilities\bin\engine.exe", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x\Temp\", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt("x\Logo\", "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strTextColor, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strListBoxColor, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strListBoxText, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strBlockConfigure, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strPasswordProtect, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strPassword, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strDisplayText1, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strDisplayText2, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strDisplayText3, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strHyperlinkLayer, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(m_strHyperlinkField, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strKioskMode, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strAllowPrinting, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strHideOpenMap, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strHideExport, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strHidePlugins, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strShutdownOnClose, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strPrintPrice, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strPrintMessage, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_strNetworkMapDir, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_PMB_strPrintInfo, "skywalker"))
            sw.WriteLine()

            sw.Write(Crypt(g_COL_GetInfo, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_COL_Selection, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_COL_Buffer, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_COL_BufferFeature, "skywalker"))
            sw.WriteLine()

            sw.Write(Crypt(g_isFILL_GetInfo, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_isFILL_Selection, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_isFILL_Selection, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_isFILL_BufferFeature, "skywalker"))
            sw.WriteLine()

            sw.Write(Crypt(g_FILL_GetInfo, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_FILL_Selection, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_FILL_Buffer, "skywalker"))
            sw.WriteLine()
            sw.Write(Crypt(g_FILL_BufferFeature, "skywalker"))
            sw.WriteLine()
            sw.Close()
            Me.Cursor = Nothing
        Else
            Me.Cursor = Nothing
            Exit Sub
        End If
    End Sub

    Private Sub optColGI_O_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub optColGI_F_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub optColB_O_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub optColB_F_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub optColBF_O_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cpanelSEL_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles cpanelSEL.Paint

    End Sub

    Private Sub optColBF_F_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hatchBF.SelectedIndexChanged
        If m_isInit Then Exit Sub
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        If System.IO.File.Exists(g_ConfigPath) = True Then
            System.IO.File.Delete(g_ConfigPath)
        End If
        Dim sFill As String = CStr(hatchBF.SelectedItem)
        Select Case sFill
            Case "NONE" : g_isFILL_BufferFeature = "FALSE"
            Case "SOLID" : g_isFILL_BufferFeature = "TRUE"
        End Select
        g_FILL_BufferFeature = sFill

        Dim mFileStream As System.IO.FileStream = System.IO.File.OpenWrite(g_ConfigPath)
        Dim sw As New System.IO.StreamWriter(mFileStream)
        sw.Write(Crypt("xC:\", "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt("xProgram Files\Synelia\MunicipalGIS", "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt("x..", "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt("x\Maps\", "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt("x\Data\", "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundDir, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackground, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundType, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBackgroundColor, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDefaultMap, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBrowserTitle, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomLayerName, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomStreetFieldName, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strStreetZoomAddressFieldName, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomLayerName, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strZoomFieldName, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt("x\Utilities\bin\engine.exe", "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt("x\Temp\", "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt("x\Logo\", "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strTextColor, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxColor, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strListBoxText, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strBlockConfigure, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPasswordProtect, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strPassword, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText1, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText2, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strDisplayText3, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkLayer, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(m_strHyperlinkField, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strKioskMode, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strAllowPrinting, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideOpenMap, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHideExport, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strHidePlugins, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strShutdownOnClose, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintPrice, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintMessage, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_strNetworkMapDir, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_PMB_strPrintInfo, "skywalker"))
        sw.WriteLine()

        sw.Write(Crypt(g_COL_GetInfo, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_Selection, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_Buffer, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_COL_BufferFeature, "skywalker"))
        sw.WriteLine()

        sw.Write(Crypt(g_isFILL_GetInfo, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_Selection, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_Selection, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_isFILL_BufferFeature, "skywalker"))
        sw.WriteLine()

        sw.Write(Crypt(g_FILL_GetInfo, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_Selection, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_Buffer, "skywalker"))
        sw.WriteLine()
        sw.Write(Crypt(g_FILL_BufferFeature, "skywalker"))
        sw.WriteLine()
        sw.Close()
        Me.Cursor = Nothing
    End Sub

    Private Sub Label85_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label85.Click

    End Sub
End Class
