Option Compare Text

Imports System.Data.OleDb
Imports System.io
Imports System.ServiceProcess
Imports System.Data.SqlClient

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Lets the user pick one text color and applies it to the listed controls on callingForm. It
    ''' records the color as a decimal ARGB string in modPublic.m_strTextColor, then rewrites the
    ''' whole config file so the new color is saved along with every other setting held in
    ''' modPublic.
    ''' </summary>
    Private Sub C_btnForTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_btnForTextColor.Click
        ' While m_isInit is True the handler returns at once, so the dialog never opens and the
        ' config file is not rewritten during that time.
        If m_isInit = True Then Exit Sub


        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Seeding the dialog with the swatch panel's color makes the current text color the
        ' starting choice.
        ColorDialog1.Color = Panel1.BackColor

        ' Only OK goes on to recolor and save; any other dialog result takes the Else branch.
        If ColorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim myColor As System.Drawing.Color
            myColor = ColorDialog1.Color
            ' The same color goes to each control listed here; a control left out of this list
            ' keeps its old fore color even though the saved value changes.
            callingForm.txtTitle.ForeColor = myColor
            callingForm.txtHeader.ForeColor = myColor
            callingForm.lblLayers.ForeColor = myColor
            callingForm.lblZoomL.ForeColor = myColor
            callingForm.lblZoomAddress.ForeColor = myColor
            callingForm.lblZoomR.ForeColor = myColor
            callingForm.lblXY.ForeColor = myColor
            callingForm.lblX.ForeColor = myColor
            callingForm.txtMeasure.ForeColor = myColor
            callingForm.lblLoadMap.ForeColor = myColor
            callingForm.lblPlugin.ForeColor = myColor
            callingForm.lblNext.ForeColor = myColor
            callingForm.lblLast.ForeColor = myColor

            ' Panel1 is the on-screen swatch, so the next opening of the dialog starts from this
            ' color.
            Panel1.BackColor = myColor


            ' ToArgb packs alpha, red, green and blue into one signed Int32, so CStr yields a
            ' decimal string; opaque red is &HFFFF0000, which gives "-65536". Reading it back from
            ' txtHeader gives the same value as myColor, since it was assigned just above.
            modPublic.m_strTextColor = CStr(callingForm.txtHeader.ForeColor.ToArgb())
        Else
            ' Cancelling restores the default cursor and leaves before the file is touched, so
            ' both modPublic and the file keep the previous color.
            Me.Cursor = Nothing
            Exit Sub
        End If

        Dim SW As StreamWriter
        Dim fs As FileStream
        'Note: the Write method of the StreamWriter class does not automatically append a CrLf.
        'Therefore, the WriteLine method MUST be used to add a line to the file
        If File.Exists(modPublic.g_ConfigPath) Then
            ' File.OpenWrite opens an existing file without truncating it, so without this delete
            ' a shorter new text would leave the tail of the old file behind the new lines.
            File.Delete(modPublic.g_ConfigPath)  'Delete the previous version of the file 
        End If

        ' If the folder in g_ConfigPath does not exist or the file is locked, OpenWrite throws and
        ' the exception leaves this handler.
        fs = File.OpenWrite(modPublic.g_ConfigPath)
        ' With no encoding argument, StreamWriter writes UTF-8 without a byte order mark.
        SW = New StreamWriter(fs)
        SW.Write(modEncrypt.Crypt("C:\", "CONFIG_KEY"))
        SW.WriteLine()  'Add a CR LF combination for subsequent lines

        SW.Write(modEncrypt.Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("..", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Maps\", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Data\", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackgroundDir, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackground, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackgroundType, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackgroundColor, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDefaultMap, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBrowserTitle, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strStreetZoomLayerName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strZoomLayerName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strZoomFieldName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Temp\", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Logo\", "CONFIG_KEY"))
        SW.WriteLine()

        'write the colors
        SW.Write(modEncrypt.Crypt(modPublic.m_strTextColor, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strListBoxColor, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strListBoxText, "CONFIG_KEY"))
        SW.WriteLine()
        'end of colors

        SW.Write(modEncrypt.Crypt(modPublic.m_strBlockConfigure, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strPasswordProtect, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strPassword, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDisplayText1, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDisplayText2, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDisplayText3, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strHyperlinkLayer, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strHyperlinkField, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strKioskMode, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strAllowPrinting, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strHideOpenMap, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strHideExport, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strHidePlugins, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strPrintPrice, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strPrintMessage, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_strNetworkMapDir, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strPrintInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_GetInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_Selection, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_Buffer, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_BufferFeature, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_GetInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_Selection, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_Buffer, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_BufferFeature, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_GetInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_Selection, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_Buffer, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_BufferFeature, "CONFIG_KEY"))
        SW.WriteLine()

        'Finished - Close the file
        SW.Close()
        'Change the Cursor to Default
        Me.Cursor = Nothing
    End Sub

    ''' <summary>
    ''' Turns password protection on or off in modPublic, prompting only when the stored password is
    ''' the "NONE" marker, and then rewrites the config file in the same 52-line layout as the text
    ''' color handler.
    ''' </summary>
    Private Sub C_chkPasswordProtect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_chkPasswordProtect.CheckedChanged
        ' The guard also matters here: setting C_chkPasswordProtect.Checked while m_isInit is True
        ' changes the box without prompting or writing.
        If m_isInit = True Then Exit Sub

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim SW As StreamWriter
        Dim fs As FileStream

        If C_chkPasswordProtect.Checked = True Then

            ' The flag is set to "1" first and stays so unless the prompt below is declined.
            modPublic.m_strPasswordProtect = "1"
            ' Under Option Compare Text this comparison ignores case, so a stored "none" also
            ' counts as no password. When a real password is already stored, checking the box
            ' turns the flag on and keeps that password without asking.
            If modPublic.m_strPassword = "NONE" Then
                ' InputBox returns an empty string both when the user cancels and when the box is
                ' left empty, so both cases land in the first branch.
                Dim newPassword As String = InputBox("Please enter a password:")
                If newPassword = "" Then
                    ' Setting Checked changes the value, so WinForms raises CheckedChanged again.
                    ' Unless m_isInit is set, this handler runs once more through the Else branch
                    ' and writes the file; the outer call then carries on and writes it a second
                    ' time with the same "0" and "NONE".
                    C_chkPasswordProtect.Checked = False
                    modPublic.m_strPassword = "NONE"
                    modPublic.m_strPasswordProtect = "0"
                Else
                    modPublic.m_strPasswordProtect = "1"
                    modPublic.m_strPassword = newPassword
                End If

            End If
        Else
            ' Unchecking resets the password to the "NONE" marker, so turning protection on again
            ' later always prompts for a new one.
            modPublic.m_strPasswordProtect = "0"
            modPublic.m_strPassword = "NONE"
        End If

        'Note: the Write method of the StreamWriter class does not automatically append a CrLf.
        'Therefore, the WriteLine method MUST be used to add a line to the file
        If File.Exists(modPublic.g_ConfigPath) Then
            ' As in the text color handler, deleting first keeps OpenWrite from leaving old bytes
            ' after the new, possibly shorter, text.
            File.Delete(modPublic.g_ConfigPath)  'Delete the previous version of the file 
        End If

        fs = File.OpenWrite(modPublic.g_ConfigPath)
        SW = New StreamWriter(fs)
        SW.Write(modEncrypt.Crypt("C:\", "CONFIG_KEY"))
        SW.WriteLine()  'Add a CR LF combination for subsequent lines

        SW.Write(modEncrypt.Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("..", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Maps\", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Data\", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackgroundDir, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackground, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackgroundType, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackgroundColor, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDefaultMap, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBrowserTitle, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strStreetZoomLayerName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strZoomLayerName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strZoomFieldName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Temp\", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Logo\", "CONFIG_KEY"))
        SW.WriteLine()

        'write the colors
        SW.Write(modEncrypt.Crypt(modPublic.m_strTextColor, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strListBoxColor, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strListBoxText, "CONFIG_KEY"))
        SW.WriteLine()
        'end of colors

        SW.Write(modEncrypt.Crypt(modPublic.m_strBlockConfigure, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strPasswordProtect, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strPassword, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDisplayText1, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDisplayText2, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDisplayText3, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strHyperlinkLayer, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strHyperlinkField, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strKioskMode, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strAllowPrinting, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strHideOpenMap, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strHideExport, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strHidePlugins, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strPrintPrice, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strPrintMessage, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_strNetworkMapDir, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strPrintInfo, "CONFIG_KEY"))
        SW.WriteLine()

        ' The four colors, four fill switches and four fills follow in the same grouped order as
        ' in the other writers.
        SW.Write(modEncrypt.Crypt(modPublic.g_COL_GetInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_Selection, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_Buffer, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_BufferFeature, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_GetInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_Selection, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_Buffer, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_BufferFeature, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_GetInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_Selection, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_Buffer, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_BufferFeature, "CONFIG_KEY"))
        SW.WriteLine()

        'Finished - Close the file
        SW.Close()

        'Change the Cursor to Default
        Me.Cursor = Nothing

    End Sub

    ''' <summary>
    ''' Replaces the stored password with one the user types and rewrites the config file;
    ''' m_strPasswordProtect is left as it stands, so this handler never turns protection on or off.
    ''' </summary>
    Private Sub C_btnSetPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_btnSetPassword.Click
        ' The same m_isInit guard as the other handlers keeps the prompt from appearing while that
        ' flag is set.
        If m_isInit = True Then Exit Sub

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim SW As StreamWriter
        Dim fs As FileStream

        ' An empty result covers both Cancel and an empty entry, because InputBox returns an empty
        ' string in each case.
        Dim newPassword As String = InputBox("Please enter a password:")
        ' Cancel or an empty answer keeps the password that stands.
        If newPassword = "" Then
            Me.Cursor = Nothing
            Exit Sub
        End If
        ' Since the flag is not touched, a password set while protection is off is still saved.
        ' Checking the box later finds a value other than "NONE" and skips its own prompt.
        modPublic.m_strPassword = newPassword

        'Note: the Write method of the StreamWriter class does not automatically append a CrLf.
        'Therefore, the WriteLine method MUST be used to add a line to the file
        If File.Exists(modPublic.g_ConfigPath) Then
            ' Removing the file first means the rewritten file holds only the 52 new lines.
            File.Delete(modPublic.g_ConfigPath)  'Delete the previous version of the file 
        End If

        ' OpenWrite creates the file again at g_ConfigPath; an exception here leaves the handler
        ' before anything is written.
        fs = File.OpenWrite(modPublic.g_ConfigPath)
        SW = New StreamWriter(fs)
        SW.Write(modEncrypt.Crypt("C:\", "CONFIG_KEY"))
        SW.WriteLine()  'Add a CR LF combination for subsequent lines

        SW.Write(modEncrypt.Crypt("Program Files\Synelia\MunicipalGIS", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("..", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Maps\", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Data\", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackgroundDir, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackground, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackgroundType, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBackgroundColor, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDefaultMap, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strBrowserTitle, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strStreetZoomLayerName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strStreetZoomStreetFieldName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strStreetZoomAddressFieldName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strZoomLayerName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strZoomFieldName, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Utilities\bin\engine.exe", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Temp\", "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt("\Logo\", "CONFIG_KEY"))
        SW.WriteLine()

        'write the colors
        SW.Write(modEncrypt.Crypt(modPublic.m_strTextColor, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strListBoxColor, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strListBoxText, "CONFIG_KEY"))
        SW.WriteLine()
        'end of colors

        SW.Write(modEncrypt.Crypt(modPublic.m_strBlockConfigure, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strPasswordProtect, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strPassword, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDisplayText1, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDisplayText2, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strDisplayText3, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strHyperlinkLayer, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.m_strHyperlinkField, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strKioskMode, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strAllowPrinting, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strHideOpenMap, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strHideExport, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strHidePlugins, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strShutdownOnClose, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strPrintPrice, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strPrintMessage, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_strNetworkMapDir, "CONFIG_KEY"))
        SW.WriteLine()
        SW.Write(modEncrypt.Crypt(modPublic.g_PMB_strPrintInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_GetInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_Selection, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_Buffer, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_COL_BufferFeature, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_GetInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_Selection, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_Buffer, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_isFILL_BufferFeature, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_GetInfo, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_Selection, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_Buffer, "CONFIG_KEY"))
        SW.WriteLine()

        SW.Write(modEncrypt.Crypt(modPublic.g_FILL_BufferFeature, "CONFIG_KEY"))
        SW.WriteLine()

        'Finished - Close the file
        SW.Close()

        'Change the Cursor to Default
        Me.Cursor = Nothing

    End Sub

End Class
