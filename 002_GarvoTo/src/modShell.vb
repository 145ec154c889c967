' Wraps Win32 calls for two jobs: registering or unregistering a COM DLL by calling its own
' export, and listing the directories or files that match a search pattern. Both listing functions
' use the same loop. FindFirstFile opens a search and fills a WIN32_FIND_DATA, and each pass reads
' and trims the name and then clears it. FindNextFile then fetches the next entry, and FindClose
' ends the search. The Declare statements use ANSI strings, which matches the "A" aliases they
' bind to.
Option Compare Text

Imports System.Runtime.InteropServices
Module modShell

    'API Calls for Finding Directories
    Const ERROR_SUCCESS = 0
    Const ERROR_AHHHHHH = 15

    'Needed for Directory/File Information Commands
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure
    ''' <summary>
    ''' Sequential layout, with the two name fields marshalled as fixed 260- and 14-character
    ''' strings, matching the ANSI record that FindFirstFileA and FindNextFileA fill in. Field order
    ''' and sizes must stay as they are, or every field after a change is read at the wrong offset.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure WIN32_FIND_DATA
        Dim dwFileAttributes As Integer
        Dim ftCreationTime As FILETIME
        Dim ftLastAccessTime As FILETIME
        Dim ftLastWriteTime As FILETIME
        Dim nFileSizeHigh As Integer
        Dim nFileSizeLow As Integer
        Dim dwReserved0 As Integer
        Dim dwReserved1 As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
          <VBFixedString(260)> Dim cFileName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=14)> _
          <VBFixedString(14)> Dim cShortFileName As String
    End Structure


    'Used for Finding Files/Dirs
    Declare Function FindFirstFile Lib "kernel32" Alias _
    "FindFirstFileA" (ByVal lpFileName As String, _
     ByRef lpFindFileData As WIN32_FIND_DATA) As Integer
    Declare Function FindNextFile Lib "kernel32" Alias _
    "FindNextFileA" (ByVal hFindFile As Integer, _
    ByRef lpFindFileData As WIN32_FIND_DATA) As Integer
    Declare Function FindClose Lib "kernel32" _
    (ByVal hFindFile As Integer) As Integer

    'Used for Creating a Dir
    Public Const MaxLFNPath = 260

    'Used to find the Absolute StartDir
    Private Declare Function FreeLibrary Lib "kernel32" (ByVal hLibModule As Integer) As Integer
    Private Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer
    Public Declare Function GetProcAddress Lib "kernel32" (ByVal hModule As Integer, ByVal lpProcName As String) As Integer
    Private Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As Integer, ByVal hwnd As Integer, ByVal MSG As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Loads the DLL, looks up DllRegisterServer or DllUnregisterServer depending on bRegister, and
    ''' calls that export through CallWindowProc with hWnd and three zeros. It returns True when the
    ''' export exists and its call returns 0, and False otherwise. On Error Resume Next lets a
    ''' failing step fall through to the next line, and FreeLibrary releases the module after the
    ''' call.
    ''' </summary>
    Function RegisterServer(ByVal hWnd As Long, ByVal DllServerPath As String, ByVal bRegister As Boolean) As Boolean
        On Error Resume Next

        Dim hDll As Long, lpDllEntryPoint As Long
        hDll = LoadLibrary(DllServerPath)
        If bRegister Then
            lpDllEntryPoint = GetProcAddress(hDll, "DllRegisterServer")
        Else
            lpDllEntryPoint = GetProcAddress(hDll, "DllUnregisterServer")
        End If
        If lpDllEntryPoint = 0 OrElse CallWindowProc(lpDllEntryPoint, hWnd, 0, 0, 0) <> 0 Then
            RegisterServer = False
        Else
            RegisterServer = True
        End If

        FreeLibrary(hDll)
    End Function

    ''' <summary>
    ''' Collects the names of directories that match fpath into retarr, skipping "." and "..", and
    ''' returns True if at least one was added. retarr grows by one slot per match through ReDim
    ''' Preserve, so it is left unchanged when nothing matches.
    ''' </summary>
    Function EnumDirs(ByVal fpath As String, ByRef retarr() As String) As Boolean
        Dim Found As Long, Myname As String, nx As Long
        Dim FileInfo As WIN32_FIND_DATA

        'Looks for files in the same Absolute Directory as
        Found = FindFirstFile(fpath, FileInfo)
        Myname = Trim(Replace(FileInfo.cFileName, vbNullChar, ""))
        ' Clearing the name before each FindNextFile means a call that finds no further entry
        ' leaves the name empty. The trimmed Myname then has length 0 and the While loop stops.
        FileInfo.cFileName = vbNullChar
        nx = 0
        EnumDirs = False
        While Len(Myname) > 0
            ' vbDirectory is the directory attribute bit, so only entries that have it set are
            ' kept here.
            If (FileInfo.dwFileAttributes And vbDirectory) Then
                If (Myname <> ".") And (Myname <> "..") Then
                    ReDim Preserve retarr(0 To nx)
                    EnumDirs = True
                    retarr(nx) = Myname
                    nx = nx + 1
                End If
            End If
            FindNextFile(Found, FileInfo)
            Myname = Trim(Replace(FileInfo.cFileName, vbNullChar, ""))
            FileInfo.cFileName = vbNullChar
        End While
        FindClose(Found)
    End Function

    ''' <summary>
    ''' Runs the same loop as EnumDirs, but keeps the entries without the directory bit. Their names
    ''' go into strDLLs, the module-level array declared in modPublic, rather than into a parameter,
    ''' and the function returns True if any file was found.
    ''' </summary>
    Function EnumFiles(ByVal fpath As String, ByVal retarr() As String) As Boolean
        Dim Found As Long, Myname As String, nx As Long
        Dim FileInfo As WIN32_FIND_DATA

        'Looks for files in the same Absolute Directory as
        Found = FindFirstFile(fpath, FileInfo)
        Myname = Trim(Replace(FileInfo.cFileName, vbNullChar, ""))
        FileInfo.cFileName = vbNullChar
        nx = 0
        EnumFiles = False
        While Len(Myname) > 0
            If (FileInfo.dwFileAttributes And vbDirectory) = 0 Then
                ReDim Preserve strDLLs(0 To nx)
                EnumFiles = True
                strDLLs(nx) = Myname
                nx = nx + 1
            End If
            FindNextFile(Found, FileInfo)
            Myname = Trim(Replace(FileInfo.cFileName, vbNullChar, ""))
            FileInfo.cFileName = vbNullChar
        End While
        FindClose(Found)
    End Function
End Module
