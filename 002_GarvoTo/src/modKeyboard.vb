Option Strict Off
Option Explicit On
''' <summary>
''' Only the callback and the API declarations are here; LowLevelKeyboardProc does nothing until it
''' is registered with SetWindowsHookEx using WH_KEYBOARD_LL.
''' </summary>
Module modKeyboard
	' Time-Sensitive Information Access Restriction
	' ---------------------------------------------
	'
	' Description:
	' This low-level keyboard hook illustrates how to prevent applications
	' being run by disabling the <CTRL-ESC>, <ALT-TAB> and <WIN> keys.
	' Furthermore, it shows how to build low-level keyboard hooks.
	'
	
	Public Const HC_ACTION As Integer = 0
	Public Const WM_KEYDOWN As Integer = &H100
	Public Const WM_KEYUP As Integer = &H101
	Public Const WM_SYSKEYDOWN As Integer = &H104
	Public Const WM_SYSKEYUP As Integer = &H105
	Public Const VK_TAB As Integer = &H9
	Public Const VK_CONTROL As Integer = &H11
	Public Const VK_ESCAPE As Integer = &H1B
	''' <summary>
	''' &amp;H5B is the left Windows key.
	''' </summary>
	Public Const VK_STARTKEY As Integer = &H5B
	Private Const VK_RWIN As Integer = &H5C
	Public Const WH_KEYBOARD_LL As Integer = 13
	''' <summary>
	''' This bit is set in KBDLLHOOKSTRUCT.flags while Alt is held, which is how Alt+Tab and Alt+Esc
	''' are recognised. Ctrl has no such flag and is read with GetKeyState.
	''' </summary>
	Public Const LLKHF_ALTDOWN As Integer = &H20
	
	Private Structure KBDLLHOOKSTRUCT
		Dim vkCode As Integer 'Specifies a virtual-key code. The code must be a value in the range 1 to 254.
        Dim scanCode As Integer 'Specifies a hardware scan code for the key.
        Dim flags As Integer 'Specifies the extended-key flag, event-injected flag, context code, and
		' the transition-state flag.
		Dim time As Integer 'Specifies the time stamp for this message.
        Dim dwExtraInfo As IntPtr 'Specifies extra information associated with the message.
    End Structure
    Private p As KBDLLHOOKSTRUCT
	
	Public Declare Sub CopyMemory Lib "kernel32"  Alias "RtlMoveMemory"(ByVal Destination As Object, ByVal Source As Object, ByVal Length As Long)
	''' <summary>
	''' The high bit (&amp;H8000) of the result is set while the key is down.
	''' </summary>
	Public Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Integer) As Integer
	Public Declare Function SetWindowsHookEx Lib "user32" Alias "SetWindowsHookExA" (ByVal idHook As Long, ByVal lpfn As Long, ByVal hmod As Long, ByVal dwThreadId As Long) As Long
	Public Declare Function CallNextHookEx Lib "user32" (ByVal hHook As Long, ByVal nCode As Long, ByVal wParam As Long, ByVal lParam As IntPtr) As Long
	Public Declare Function UnhookWindowsHookEx Lib "user32" (ByVal hHook As Long) As Long
	
	' Notes:
	' ------
	' It is, in general, a bad idea to perform extensive processing within a callback function. System
	' expects these functions to return control in a very timely fashion, generally within a few
	' milliseconds.
	'
	' The LowLevelKeyboardProc callback is called whenever a keyboard event is about to occur.
	' An event might be sent to the message queue by the keyboard driver in response to the user
	' pressing or releasing a key. It also may be synthesized by calling the keybd_event() function
	' that is used to simulate keyboard input. In either case, it is passed to this hook which can then
	' block the event or pass it down the hook chain.
	'
	Public Function LowLevelKeyboardProc(ByVal nCode As Long, ByVal wParam As Long, ByVal lParam As Long) As Long
        ' Stays False unless nCode is HC_ACTION and the message is a key press or release, so
        ' every other call is passed on untouched.
        Dim swallow As Boolean ' Has the event been handled already.

        ' Now we know more about the event ; we can process the WParam and LParam parameters.
        ' Note:  LPARAM Is a pointer To a KBDLLHOOKSTRUCT structure.
        ' If nCode Is HC_ACTION, we should examine this structure for more information.

        ' For illustration, I will monitor the following keys for the reasons given :
        '
        ' Key              Reason
        ' ¯¯¯              ¯¯¯¯¯¯
        ' CTRL-ESC         Circumvent restriction of the <WIN> key - displays the start menu.
        ' ALT-TAB          Circumvent restriction of the <ALT> key - switches between windows.
        '                  Other possible key combinations to circumvent the ALT key:
        '                  ALT-ESC : Circumvent restriction of the <ALT> key.
        '                  ALT-SPACE : Display the application menu of top level window.
        ' F4               Circumvent restriction of the <ALT> key - closes a window.
        ' <WIN>            Disable restricted key - displays the start menu.
        '
        ' In the above case, before proceeding to watch for these keystrokes, we must ensure
        ' that the keyboard event is not a repeating event (e.g. when the user holds a key down).

        If nCode = HC_ACTION AndAlso (wParam = WM_KEYDOWN Or wParam = WM_SYSKEYDOWN Or wParam = WM_KEYUP Or wParam = WM_SYSKEYUP) Then
            ' Make a local copy of the KBDLLHOOKSTRUCT data structure pointed to by the lParam argument.
            p = CType(Runtime.InteropServices.Marshal.PtrToStructure(New IntPtr(lParam), GetType(KBDLLHOOKSTRUCT)), KBDLLHOOKSTRUCT)


            ' <CTRL-ESC>
            ' Note:  The <CTRL> and <ESC> can be pressed in any order, we must make sure we
            ' trigger the event in both cases.
            ' Note:  We must keep track of whether the event had been handled already.

            swallow = (p.vkCode = VK_TAB And ((p.flags And LLKHF_ALTDOWN) <> 0&)) Or (p.vkCode = VK_ESCAPE And ((p.flags And LLKHF_ALTDOWN) <> 0&)) Or (p.vkCode = VK_ESCAPE And (GetKeyState(VK_CONTROL) And &H8000) <> 0) Or (p.vkCode = VK_STARTKEY) Or (p.vkCode = VK_RWIN)

            ' We have two possible cases here:
            ' (1) swallow:   The event has been processed already ; return -1 to any subsequent hook.
            ' (2) Passon:    Passthrough the event to the next hook.

        End If

        ' Returning a nonzero value stops the key from reaching later hooks and the focused
        ' window. Alt+Tab, Alt+Esc, Ctrl+Esc, VK_STARTKEY and VK_RWIN are swallowed on both press and
        ' release; F4 and Alt+Space, listed above, are not checked.
        If swallow Then
            LowLevelKeyboardProc = -1
        Else
            ' Every event that is not swallowed goes down the chain; the first argument, the hook
            ' handle, is ignored by the system.
            LowLevelKeyboardProc = CallNextHookEx(0, nCode, wParam, lParam)
        End If


    End Function
End Module
