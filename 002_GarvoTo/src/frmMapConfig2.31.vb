' Responds to a new map choice in cboMaps. It clears the calling form's address, street and zoom
' lists and this form's field combos, and reselects the map on the calling form. It then refreshes
' two temporary working copies of the map's .gis file and calls LoadMapConfig.
Option Compare Text

Imports System.IO
Imports System.Drawing.Color
Imports ADODB
Imports TLI
Imports Scripting

Partial Public Class frmMapConfig2
    Inherits System.Windows.Forms.Form

    Private Sub cboMaps_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMaps.SelectedIndexChanged
        Dim strFiletoShow As String

        ' m_isInit blocks re-entry, so selection changes raised while it is set are ignored; the
        ' Finally block always clears it.
        If m_isInit = True Then Exit Sub
        m_isInit = True
        Try

            Cursor = Cursors.WaitCursor

            'Refresh the map...
            m_Map = CStr(cboMaps.SelectedItem)
            strFiletoShow = m_Map

            lblMapName.Text = m_Map

            ' DataSource is set to Nothing before Items.Clear, since the Items of a bound list
            ' cannot be cleared directly.
            callingForm.lstAddress.DataSource = Nothing
            callingForm.lstStreet.DataSource = Nothing
            callingForm.lstZoom2.DataSource = Nothing
            callingForm.lstZoom4.DataSource = Nothing

            'reset the lists and configuration settings!
            callingForm.lstAddress.Items.Clear()
            callingForm.lstStreet.Items.Clear()
            callingForm.lstZoom2.Items.Clear()
            callingForm.lstZoom4.Items.Clear()

            C_comboAZlayer.Items.Clear()
            cboLJF.Items.Clear()
            cboTJF.Items.Clear()
            C_comboAZstreet.Items.Clear()
            C_comboRZfield.Items.Clear()
            C_comboAddressField.Items.Clear()
            C_comboRZfield2.Items.Clear()

            C_comboAZlayer.Text = ""
            cboLJF.Text = ""
            txtJT.Text = ""
            cboTJF.Text = ""
            C_comboAZstreet.Text = ""
            C_comboRZfield.Text = ""
            C_comboAddressField.Text = ""
            C_comboRZfield2.Text = ""

            g_isRefreshZoomLists = True
            ' Setting Nothing first makes the next assignment a real change even when the same map
            ' was already selected; g_isRefreshZoomLists is True only around this reselection.
            callingForm.comboOpenMap.SelectedItem = Nothing
            callingForm.comboOpenMap.SelectedItem = m_Map
            g_isRefreshZoomLists = False

            ' For a map named Town, this gives g_ProjectPath & "Town.gis" and g_TempPath &
            ' "Town_tmp1.gis".
            m_strGISMain = g_ProjectPath & strFiletoShow & ".gis"
            m_strGISTemp1 = g_TempPath & strFiletoShow & "_tmp1.gis"
            m_strGISTemp2 = g_TempPath & strFiletoShow & "_tmp2.gis"

            If System.IO.File.Exists(m_strGISMain) = False Then
                ' An empty selection shows no message; only a named map whose file is absent does.
                If strFiletoShow = "" Then
                Else
                    MsgBox(m_strGISMain & " not found")
                End If
            Else
                'delete the two working copies used internally..
                If System.IO.File.Exists(m_strGISTemp1) = True Then
                    ' File.Copy without overwrite throws if the target exists, so any old copy is
                    ' deleted first.
                    System.IO.File.Delete(m_strGISTemp1)
                End If
                System.IO.File.Copy(m_strGISMain, m_strGISTemp1)

                If System.IO.File.Exists(m_strGISTemp2) = True Then
                    System.IO.File.Delete(m_strGISTemp2)
                End If
                System.IO.File.Copy(m_strGISMain, m_strGISTemp2)
            End If

            ' This is set even when the main .gis file was not found.
            m_isMapLoaded = True
            LoadMapConfig()

        Finally
            m_isInit = False

            Cursor = Nothing
        End Try
    End Sub
End Class
