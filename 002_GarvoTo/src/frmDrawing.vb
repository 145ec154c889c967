' A drawing tool window that puts the calling map form into drawing mode while it is open and
' keeps the shared g_ drawing globals (mode, colour, font, brush, line and point size) in step
' with its controls. On load it freezes the caller's navigation, tool and list controls, makes the
' EDIT parts of its five combo boxes read-only, fills them and saves the picture box image for
' restore. The radio buttons choose the draw mode and the picture box cursor and show only the
' matching options panel. Combo and checkbox handlers rewrite the globals, and the size combos
' also switch to their own mode. Closing re-enables the frozen controls, hides the caller's text
' box and clears the drawing flags.
Option Compare Text

Public Class frmDrawing
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set True at the start of frmDrawing_Load and False just before RadioButton4 is checked, so
	''' it is True only while the combo selections and defaults are being seeded.
	''' </summary>
	Private m_isLoading As Boolean

	''' <summary>
	''' The map form this tool freezes, restores and draws on. Load, Closed and nearly every handler
	''' dereference it, so the form must be created through the one-argument constructor before it
	''' is shown.
	''' </summary>
	Private callingForm As Form1

	''' <summary>
	''' InitializeComponent runs before callingForm is stored, so no control event handler can run
	''' while the field is still unset during construction.
	''' </summary>
	Public Sub New(ByVal newCallingForm As Form1)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		callingForm = newCallingForm

	End Sub

	''' <summary>
	''' Leaves callingForm as Nothing, so a form built this way cannot pass frmDrawing_Load, which
	''' reads callingForm.PB1.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

#Region "LockComboElements"
	'==============================================
	'USED TO LOCK THE ELEMENTS INSIDE COMBO BOXES
	'==============================================

#Region "EDITDECLARATIONS"
	' value indicating that the user can see text
	' but cannot type in it
	Private Const EM_SETREADONLY As Integer = &HCF

	''' <summary>
	''' hWnd2 is the child to search after; passing 0 starts the search at the first child of the
	''' combo box, so the first EDIT child is returned.
	''' </summary>
	Private Declare Ansi Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hWnd1 As IntPtr, ByVal hWnd2 As Integer, _
	ByVal lpsz1 As String, ByVal lpsz2 As String) As IntPtr

	' function used to send a message to a window
	Private Declare Ansi Function SendMessage Lib "user32.dll" Alias "SendMessageA" _
	  (ByVal hwnd As IntPtr, ByVal wMsg As Integer, _
	  ByVal wParam As Boolean, ByVal lParam As Integer) As Integer
#End Region

#End Region

	Private Sub frmDrawing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' g_IsDrawingMode stays True until frmDrawing_Closed clears it.
		m_isLoading = True
		g_IsDrawingMode = True

		Dim myBitmap As Bitmap, myImage As Image

		' handle to comboxEdit first component (TextBox)
		Dim hWndEdit1 As IntPtr
		' handle to comboxEdit second component (TextBox)
		Dim hWndEdit2 As IntPtr
		' handle to comboxEdit third component (TextBox)
		Dim hWndEdit3 As IntPtr
		' handle to comboxEdit fourth component (TextBox)
		Dim hWndEdit4 As IntPtr
		' handle to comboxEdit fifth component (TextBox)
		Dim hWndEdit5 As IntPtr

		' Used as the "child after" argument of every FindWindowEx call below; zero means search
		' from the first child.
		Dim p As Integer
		p = 0

		'---------------------------------------------------------------------------
		' find a window with edit class inside 
		' a window handle to the combobox
		' the first class
		' the window name
		' returns a windows handle (IntPtr)
		'---------------------------------------------------------------------------
		hWndEdit1 = _
		 FindWindowEx(Me.comboPointSize.Handle, p, "EDIT", _
		  String.Empty)

		'---------------------------------------------------------------------------
		' if hWndEdit is not Zero send a message 
		' to make first edit TextBox readonly
		' Note: The most vital codeline , parameter ReadOnly=True
		'---------------------------------------------------------------------------
		If Not hWndEdit1.Equals(IntPtr.Zero) Then
			' wParam True turns read-only on, so the user can still pick from the list but cannot
			' type a value that CInt or CSng would later have to convert.
			SendMessage(hWndEdit1, EM_SETREADONLY, True, 0)
		End If


		'---------------------------------------------------------------------------
		' find a window with edit class inside 
		' a window handle to the combobox
		' the first class
		' the window name
		' returns a windows handle (IntPtr)
		'---------------------------------------------------------------------------
		hWndEdit2 = _
		 FindWindowEx(Me.comboLineWidth.Handle, p, "EDIT", _
		  String.Empty)

		'---------------------------------------------------------------------------
		' if hWndEdit is not Zero send a message 
		' to make second edit TextBox readonly
		' Note: The most vital codeline , parameter ReadOnly=True
		'---------------------------------------------------------------------------
		If Not hWndEdit2.Equals(IntPtr.Zero) Then
			SendMessage(hWndEdit2, EM_SETREADONLY, True, 0)
		End If


		' The same lookup is repeated for the brush, font and font size combos. A combo without an
		' edit part has no EDIT child, so the handle comes back zero and the message is skipped.
		hWndEdit3 = _
		 FindWindowEx(Me.comboPaintBrush.Handle, p, "EDIT", _
		  String.Empty)


		If Not hWndEdit3.Equals(IntPtr.Zero) Then
			SendMessage(hWndEdit3, EM_SETREADONLY, True, 0)
		End If


		hWndEdit4 = _
		 FindWindowEx(Me.comboFonts.Handle, p, "EDIT", _
		  String.Empty)


		If Not hWndEdit4.Equals(IntPtr.Zero) Then
			SendMessage(hWndEdit4, EM_SETREADONLY, True, 0)
		End If


		hWndEdit5 = _
		 FindWindowEx(Me.comboFontSize.Handle, p, "EDIT", _
		  String.Empty)


		If Not hWndEdit5.Equals(IntPtr.Zero) Then
			SendMessage(hWndEdit5, EM_SETREADONLY, True, 0)
		End If


		'grab current image screen
		myImage = callingForm.PB1.Image
		' This runs before On Error Resume Next, so PB1 must already hold an image; with none, the
		' Bitmap constructor throws out of Load.
		myBitmap = New Bitmap(myImage)

		' Button2_Click puts this image back into PB1, and frmDrawing_Closed sets it to Nothing.
		' It is the image object PB1 held when the tool opened.
		g_DrawingLastPic = callingForm.PB1.Image

		'Freezes the map controls
		callingForm.btnEast.Enabled = False
		' frmDrawing_Closed re-enables exactly these 24 controls, so any control added to or
		' removed from this list needs the matching line there.
		callingForm.btnWest.Enabled = False
		callingForm.btnNorth.Enabled = False
		callingForm.btnSouth.Enabled = False
		callingForm.btnZoomFull.Enabled = False
		callingForm.btnZoomIn.Enabled = False
		callingForm.btnZoomOut.Enabled = False
		callingForm.lstAddress.Enabled = False
		callingForm.lstLayers.Enabled = False
		callingForm.lstZoom4.Enabled = False
		callingForm.lstStreet.Enabled = False
		callingForm.lstZoom2.Enabled = False

		callingForm.btnToolHyper.Enabled = False
		callingForm.btnToolIdentify.Enabled = False
		callingForm.btnToolMeasure.Enabled = False

		callingForm.btnHandPan.Enabled = False
		callingForm.btnToolZoomIn.Enabled = False
		callingForm.btnToolZoomOut.Enabled = False
		callingForm.btnPREV.Enabled = False
		callingForm.btnNEXT.Enabled = False
		callingForm.btnRefresh.Enabled = False
		callingForm.btnSettings.Enabled = False

		callingForm.comboOpenMap.Enabled = False
		callingForm.comboPlugins.Enabled = False

		Dim fonts As System.Drawing.FontFamily
		Dim i As Integer

		' Lists every installed font family in enumeration order. Index 0, selected below, is
		' simply the first family returned.
		For Each fonts In FontFamily.Families
			comboFonts.Items.Add(fonts.Name)
		Next

		' Item index = size - 4, so SelectedIndex 11 below picks size 15.
		For i = 4 To 128
			comboFontSize.Items.Add(i)
		Next

		' The line width list starts with the string "1" and continues with integers 2 to 64. CInt
		' accepts both kinds, and index 2 therefore picks 3.
		comboLineWidth.Items.Add("1")

		Dim t As Integer

		' For the point and brush lists index 0 is 2, so SelectedIndex 7 gives a point size of 9
		' and SelectedIndex 3 gives a brush size of 5.
		For t = 2 To 64
			comboPointSize.Items.Add(t)
			comboPaintBrush.Items.Add(t)
			comboLineWidth.Items.Add(t)
		Next

		' Each assignment fires that combo's SelectedIndexChanged handler. The point size, brush
		' and line width handlers check RadioButton1, 3 and 2 in turn, and the font handler checks
		' RadioButton4. After this block line mode is selected, which is why RadioButton4 is
		' checked again at the end of Load.
		comboFontSize.SelectedIndex = 11
		comboPointSize.SelectedIndex = 7
		comboPaintBrush.SelectedIndex = 3
		comboFonts.SelectedIndex = 0
		comboLineWidth.SelectedIndex = 2

		' This sets the text mode string directly, while RadioButton2 from the line width handler
		' stays checked until the last statement of Load.
		g_DrawMode = "text"
		g_DrawingBrushSize = CInt(comboPaintBrush.SelectedItem)
		g_DrawingLineSize = CInt(comboLineWidth.SelectedItem)
		g_DrawingPointSize = CInt(comboPointSize.SelectedItem)

		' The caller's text box colour is not set here; only btnBackgroundColor_Click copies the
		' colour to it.
		panelColor.BackColor = Color.Blue
		g_DrawingColor = Color.Blue

		lblFont.ForeColor = Color.Blue

		Dim strFonts As String
		' From here to the end of Load, a failing statement is skipped and the next one runs. If a
		' font cannot be built, g_DrawingFont or the preview keeps its previous value without any
		' message.
		On Error Resume Next

		strFonts = CStr(comboFonts.SelectedItem)
		' g_DrawingFont uses the chosen point size, e.g. 15 with the default index.
		g_DrawingFont = New System.Drawing.Font(strFonts, CSng(comboFontSize.SelectedItem))

		Dim f As Font
		' The preview font takes Label1's size instead of the chosen size, so lblFont shows the
		' face and styles at a fixed size.
		f = New Font(strFonts, Me.Label1.Font.Size)
		If chkBold.Checked = True Then
			' Each checked box ORs one more flag into the style. For example, Bold and Italic
			' checked give Bold Or Italic on both fonts, and the flags accumulate in the order
			' Bold, Italic, Underline, Strikeout.
			f = New Font(f, f.Style Or FontStyle.Bold)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Bold)
		End If
		If chkIt.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Italic)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Italic)

		End If
		If chkUnder.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Underline)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Underline)
		End If
		If chkStrike.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Strikeout)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Strikeout)
		End If
		lblFont.Font = f
		lblFont.Text = "Current Font Text"

		m_isLoading = False

		' The final mode is text. Checking RadioButton4 sets the text cursor on PB1 and shows only
		' fraText, replacing the line mode left by the combo seeding.
		Me.RadioButton4.Checked = True

	End Sub

	''' <summary>
	''' Undoes what Load set up: the saved image reference, the frozen controls, the drawing flags
	''' and the cursors.
	''' </summary>
	Private Sub frmDrawing_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed

		g_DrawingLastPic = Nothing

		callingForm.btnEast.Enabled = True
		callingForm.btnWest.Enabled = True
		callingForm.btnNorth.Enabled = True
		callingForm.btnSouth.Enabled = True
		callingForm.btnZoomFull.Enabled = True
		callingForm.btnZoomIn.Enabled = True
		callingForm.btnZoomOut.Enabled = True
		callingForm.lstAddress.Enabled = True
		callingForm.lstLayers.Enabled = True
		callingForm.lstStreet.Enabled = True
		callingForm.lstZoom2.Enabled = True
		callingForm.lstZoom4.Enabled = True

		callingForm.btnToolHyper.Enabled = True
		callingForm.btnToolIdentify.Enabled = True
		callingForm.btnToolMeasure.Enabled = True

		callingForm.btnHandPan.Enabled = True
		callingForm.btnToolZoomIn.Enabled = True
		callingForm.btnToolZoomOut.Enabled = True
		callingForm.btnPREV.Enabled = True
		callingForm.btnNEXT.Enabled = True
		callingForm.btnRefresh.Enabled = True
		callingForm.btnSettings.Enabled = True

		callingForm.comboOpenMap.Enabled = True
		callingForm.comboPlugins.Enabled = True

		' Any text still being typed on the map is discarded instead of being drawn.
		callingForm.txtDrawingText.Visible = False
		callingForm.txtDrawingText.Text = ""


		g_IsDrawingMode = False
		' g_isDrawingToolOpen is only cleared here.
		g_isDrawingToolOpen = False

		Me.Cursor = System.Windows.Forms.Cursors.Default
		callingForm.PB1.Cursor = System.Windows.Forms.Cursors.Default
		callingForm.Cursor = System.Windows.Forms.Cursors.Default

	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

	End Sub

	''' <summary>
	''' The font combo and the four style checkboxes all run this same rebuild of g_DrawingFont and
	''' the preview; a change to the rule has to be made in all five handlers and in Load. Only this
	''' handler and Load also switch to text mode.
	''' </summary>
	Private Sub comboFonts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboFonts.SelectedIndexChanged
		Dim strFonts As String
		On Error Resume Next

		strFonts = CStr(comboFonts.SelectedItem)
		g_DrawingFont = New System.Drawing.Font(strFonts, CSng(comboFontSize.SelectedItem))

		Dim f As Font
		f = New Font(strFonts, Me.Label1.Font.Size)
		If chkBold.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Bold)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Bold)
		End If
		If chkIt.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Italic)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Italic)
		End If
		If chkUnder.Checked = True Then

			f = New Font(f, f.Style Or FontStyle.Underline)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Underline)
		End If
		If chkStrike.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Strikeout)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Strikeout)
		End If
		lblFont.Font = f
		lblFont.Text = "Current Font Text"

		' The caller's text box takes the full drawing font, so text typed on the map shows at its
		' final size and style.
		callingForm.txtDrawingText.Font = g_DrawingFont

		Me.RadioButton4.Checked = True

	End Sub

	''' <summary>
	''' The body matches comboFonts_SelectedIndexChanged except that the mode is not changed. The
	''' font is rebuilt from every checkbox, so the result depends only on the current states and
	''' not on which box changed.
	''' </summary>
	Private Sub chkBold_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBold.CheckedChanged
		Dim strFonts As String
		On Error Resume Next

		strFonts = CStr(comboFonts.SelectedItem)
		g_DrawingFont = New System.Drawing.Font(strFonts, CSng(comboFontSize.SelectedItem))


		Dim f As Font
		f = New Font(strFonts, Me.Label1.Font.Size)
		If chkBold.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Bold)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Bold)
		End If
		If chkIt.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Italic)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Italic)
		End If
		If chkUnder.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Underline)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Underline)
		End If
		If chkStrike.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Strikeout)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Strikeout)
		End If
		lblFont.Font = f
		lblFont.Text = "Current Font Text"

		callingForm.txtDrawingText.Font = g_DrawingFont
	End Sub

	''' <summary>
	''' The same rebuild, triggered by the italic box.
	''' </summary>
	Private Sub chkIt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIt.CheckedChanged
		Dim strFonts As String
		On Error Resume Next

		strFonts = CStr(comboFonts.SelectedItem)
		g_DrawingFont = New System.Drawing.Font(strFonts, CSng(comboFontSize.SelectedItem))

		Dim f As Font
		f = New Font(strFonts, Me.Label1.Font.Size)
		If chkBold.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Bold)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Bold)
		End If
		If chkIt.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Italic)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Italic)
		End If
		If chkUnder.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Underline)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Underline)
		End If
		If chkStrike.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Strikeout)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Strikeout)
		End If
		lblFont.Font = f
		lblFont.Text = "Current Font Text"

		callingForm.txtDrawingText.Font = g_DrawingFont
	End Sub

	''' <summary>
	''' The same rebuild, triggered by the underline box.
	''' </summary>
	Private Sub chkUnder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnder.CheckedChanged
		Dim strFonts As String
		On Error Resume Next

		strFonts = CStr(comboFonts.SelectedItem)
		g_DrawingFont = New System.Drawing.Font(strFonts, CSng(comboFontSize.SelectedItem))

		Dim f As Font
		f = New Font(strFonts, Me.Label1.Font.Size)
		If chkBold.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Bold)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Bold)

		End If
		If chkIt.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Italic)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Italic)
		End If
		If chkUnder.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Underline)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Underline)
		End If
		If chkStrike.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Strikeout)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Strikeout)
		End If
		lblFont.Font = f
		lblFont.Text = "Current Font Text"

		callingForm.txtDrawingText.Font = g_DrawingFont
	End Sub

	''' <summary>
	''' The same rebuild, triggered by the strikeout box.
	''' </summary>
	Private Sub chkStrike_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStrike.CheckedChanged
		Dim strFonts As String
		On Error Resume Next

		strFonts = CStr(comboFonts.SelectedItem)
		g_DrawingFont = New System.Drawing.Font(strFonts, CSng(comboFontSize.SelectedItem))

		Dim f As Font
		f = New Font(strFonts, Me.Label1.Font.Size)
		If chkBold.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Bold)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Bold)
		End If
		If chkIt.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Italic)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Italic)
		End If
		If chkUnder.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Underline)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Underline)
		End If
		If chkStrike.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Strikeout)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Strikeout)
		End If
		lblFont.Font = f
		lblFont.Text = "Current Font Text"

		callingForm.txtDrawingText.Font = g_DrawingFont
	End Sub

	''' <summary>
	''' Changing the size rebuilds the font at the new size, but unlike the font name combo it does
	''' not switch to text mode.
	''' </summary>
	Private Sub comboFontSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboFontSize.SelectedIndexChanged
		Dim strFonts As String
		On Error Resume Next

		strFonts = CStr(comboFonts.SelectedItem)
		g_DrawingFont = New System.Drawing.Font(strFonts, CSng(comboFontSize.SelectedItem))

		Dim f As Font
		f = New Font(strFonts, Me.Label1.Font.Size)
		If chkBold.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Bold)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Bold)

		End If
		If chkIt.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Italic)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Italic)
		End If
		If chkUnder.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Underline)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Underline)
		End If
		If chkStrike.Checked = True Then
			f = New Font(f, f.Style Or FontStyle.Strikeout)
			g_DrawingFont = New Font(g_DrawingFont, g_DrawingFont.Style Or FontStyle.Strikeout)
		End If
		lblFont.Font = f
		lblFont.Text = "Current Font Text"

		callingForm.txtDrawingText.Font = g_DrawingFont
	End Sub


	''' <summary>
	''' CheckedChanged fires on both the button being checked and the one being unchecked, so each
	''' mode handler acts only when its own button becomes checked.
	''' </summary>
	Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
		If RadioButton4.Checked = True Then

			' Unlike the other modes, text mode leaves callingForm.txtDrawingText as it is.
			g_DrawMode = "text"


			' The cursor is loaded from a resource named DR_text.cur, looked up against Form1's
			' type, so the file must be embedded in that assembly's namespace.
			Dim c As New System.Windows.Forms.Cursor(callingForm.GetType, "DR_text.cur")
			callingForm.PB1.Cursor = c

			Me.fraPoint.Visible = False
			Me.fraLine.Visible = False
			Me.fraPaint.Visible = False
			Me.fraText.Visible = True


		End If
	End Sub

	''' <summary>
	''' Point mode clears and hides any pending map text, uses a cross cursor and shows only
	''' fraPoint.
	''' </summary>
	Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
		If RadioButton1.Checked = True Then
			g_DrawMode = "point"
			callingForm.txtDrawingText.Text = ""
			callingForm.txtDrawingText.Visible = False
			callingForm.PB1.Cursor = System.Windows.Forms.Cursors.Cross

			Me.fraPoint.Visible = True
			Me.fraLine.Visible = False
			Me.fraPaint.Visible = False
			Me.fraText.Visible = False

		End If
	End Sub

	''' <summary>
	''' Line mode follows the same pattern as point mode, with only fraLine shown.
	''' </summary>
	Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
		If RadioButton2.Checked = True Then
			callingForm.txtDrawingText.Text = ""
			callingForm.txtDrawingText.Visible = False
			g_DrawMode = "line"
			callingForm.PB1.Cursor = System.Windows.Forms.Cursors.Cross

			Me.fraPoint.Visible = False
			Me.fraLine.Visible = True
			Me.fraPaint.Visible = False
			Me.fraText.Visible = False

		End If
	End Sub

	''' <summary>
	''' Brush mode follows the same pattern as point mode, with only fraPaint shown.
	''' </summary>
	Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
		If RadioButton3.Checked = True Then
			callingForm.txtDrawingText.Text = ""
			callingForm.txtDrawingText.Visible = False
			g_DrawMode = "brush"

			callingForm.PB1.Cursor = System.Windows.Forms.Cursors.Cross

			Me.fraPoint.Visible = False
			Me.fraLine.Visible = False
			Me.fraPaint.Visible = True
			Me.fraText.Visible = False

		End If
	End Sub

	''' <summary>
	''' Picking a brush size also selects brush mode. In Load this makes each seeded combo briefly
	''' change the mode.
	''' </summary>
	Private Sub comboPaintBrush_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboPaintBrush.SelectedIndexChanged
		g_DrawingBrushSize = CInt(comboPaintBrush.SelectedItem)
		Me.RadioButton3.Checked = True
	End Sub

	''' <summary>
	''' Picking a line width also selects line mode.
	''' </summary>
	Private Sub comboLineWidth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLineWidth.SelectedIndexChanged
		g_DrawingLineSize = CInt(comboLineWidth.SelectedItem)
		Me.RadioButton2.Checked = True
	End Sub

	''' <summary>
	''' Picking a point size also selects point mode.
	''' </summary>
	Private Sub comboPointSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboPointSize.SelectedIndexChanged
		g_DrawingPointSize = CInt(comboPointSize.SelectedItem)
		Me.RadioButton1.Checked = True
	End Sub

	Private Sub btnBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackgroundColor.Click


		' The dialog opens on the current colour. Cancel leaves the panel, the global and both
		' text colours unchanged.
		ColorDialog1.Color = panelColor.BackColor
		If (ColorDialog1.ShowDialog() = DialogResult.OK) Then

			Dim c As System.Drawing.Color
			c = ColorDialog1.Color
			panelColor.BackColor = c

			g_DrawingColor = c
			lblFont.ForeColor = g_DrawingColor
			callingForm.txtDrawingText.ForeColor = g_DrawingColor
		End If

	End Sub

	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		' Puts back the image saved when the tool opened. It can be used any number of times, and
		' it does nothing after Closed has cleared the reference.
		If (Not g_DrawingLastPic Is Nothing) Then
			callingForm.PB1.Image = g_DrawingLastPic
		End If
	End Sub

	Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

		' The pending text is dropped before the map is redrawn.
		callingForm.txtDrawingText.Visible = False
		callingForm.txtDrawingText.Text = ""
		callingForm.PB1.Refresh()
		Dim current_mode As String
		Dim current_zoom As String
		' Mode and zoom are saved so they can be restored after the reload, but IG88_XY is not; it
		' keeps the centre value set below.
		current_mode = GIS.IG88_Mode
		current_zoom = GIS.IG88_Zoom
		GIS.IG88_Mode = "browse"
		' The centre of PB1 is joined with "+". A 600 by 400 box gives "300+200". Width / 2 is
		' floating division, so an odd width such as 601 gives "300.5", with the decimal separator
		' of the current culture.
		GIS.IG88_XY = CStr(callingForm.PB1.Width / 2) & "+" & CStr(callingForm.PB1.Height / 2)
		GIS.IG88_Zoom = "0"
		' loadMap runs while mode is "browse" and zoom is "0", then the two saved values are
		' written back.
		callingForm.loadMap()
		GIS.IG88_Mode = current_mode
		GIS.IG88_Zoom = current_zoom

	End Sub
End Class
