' Declares the Win32 calls, flag constants and enumerations shared across the program. It covers
' named pipes, file I/O, events, window placement and binary-type checks in kernel32 and user32,
' plus bit flags for keyboard modes and hotkeys, one-letter command codes, sort methods and
' license status codes. Because a Module's members are shared, any code in the project can use
' them without qualification. The flag groups are built to be combined with Or, so each value is a
' distinct bit or a field that does not overlap the others.
Option Strict Off
Option Explicit On

Module Declarations
    Public Const FILE_ATTRIBUTE_NORMAL As Short = 128
    ''' <summary>
    ''' These are bit flags meant to be Or-ed into one open-mode value together with the pipe access
    ''' constants below.
    ''' </summary>
    Public Const FILE_FLAG_NO_BUFFERING As Integer = &H20000000
    ''' <summary>
    ''' As an Integer literal, &amp;H80000000 is -2147483648, but the bit pattern still has only the
    ''' top bit set, which is what the API reads.
    ''' </summary>
    Public Const FILE_FLAG_WRITE_THROUGH As Integer = &H80000000
    ' For Pipe Names
    Public Const PIPE_ACCESS_DUPLEX As Short = 3
    ''' <summary>
    ''' PIPE_ACCESS_DUPLEX is 3, the inbound bit 1 plus the outbound bit 2, so one pipe handle both
    ''' reads and writes.
    ''' </summary>
    Public Const PIPE_READMODE_MESSAGE As Short = 2
    Public Const PIPE_TYPE_MESSAGE As Short = 4
    ''' <summary>
    ''' PIPE_TYPE_BYTE and PIPE_WAIT are both zero, so Or-ing them into a mode leaves it unchanged;
    ''' they only name the default byte-stream, blocking behaviour.
    ''' </summary>
    Public Const PIPE_TYPE_BYTE As Short = &H0S
    Public Const PIPE_WAIT As Short = &H0S
    ''' <summary>
    ''' This is compared with the Integer handle that CreateNamedPipe returns; the Short -1 widens
    ''' to the same Integer -1.
    ''' </summary>
    Public Const INVALID_HANDLE_VALUE As Short = -1
    ''' <summary>
    ''' Without Auto, the "A" alias makes the runtime pass lpName as an ANSI string, and the pipe
    ''' handle comes back as a plain Integer.
    ''' </summary>
    Public Declare Function CreateNamedPipe Lib "kernel32" Alias "CreateNamedPipeA" (ByVal lpName As String, ByVal dwOpenMode As Integer, ByVal dwPipeMode As Integer, ByVal nMaxInstances As Integer, ByVal nOutBufferSize As Integer, ByVal nInBufferSize As Integer, ByVal nDefaultTimeOut As Integer, ByVal lpSecurityAttributes As IntPtr) As Integer
    ''' <summary>
    ''' Passing 0 for lpOverlapped on a non-overlapped pipe makes the call block until a client
    ''' connects.
    ''' </summary>
    Public Declare Function ConnectNamedPipe Lib "kernel32" (ByVal hNamedPipe As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function DisconnectNamedPipe Lib "kernel32" (ByVal hNamedPipe As Integer) As Integer
    ''' <summary>
    ''' The byte counts are in bytes while the buffers hold 16-bit elements, so a buffer of 10
    ''' UInt16 values is 20 bytes.
    ''' </summary>
    Public Declare Function WriteFile Lib "kernel32" (ByVal hFile As Integer, ByVal lpBuffer() As UInt16, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function ReadFile Lib "kernel32" (ByVal hFile As Integer, ByVal lpBuffer() As UInt16, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Public Declare Function FlushFileBuffers Lib "kernel32" (ByVal hFile As Integer) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' Both buffer sizes count bytes, which is two per Short element.
    ''' </summary>
    Public Declare Function CallNamedPipe Lib "kernel32" Alias "CallNamedPipeA" (ByVal lpNamedMyPipe As String, ByVal lpInBuffer() As Short, ByVal nInBufferSize As Integer, ByVal lpOutBuffer() As Short, ByVal nOutBufferSize As Integer, ByRef lpBytesRead As Integer, ByVal nTimeOut As Integer) As Integer
    ''' <summary>
    ''' The \\.\pipe\ prefix places the name in the local machine's named-pipe namespace.
    ''' </summary>
    Public Const MyPipe As String = "\\.\pipe\BrireLor"
    Public Const LAODATA As String = "BrireLor.mdb"
    Public Const THAILAODATA As String = "ThaiLao8.mdb"
    Public Const MAXDICTSIZE As Integer = 20000
    Public Const MYCAPTION As String = "CyteNex for Windows Version 8"
    ' For Unique instances of BrireLor
    Public Const ERROR_ALREADY_EXISTS As Integer = 183 ' Error 183
    ' To support 64 bit version of Windows
    Public Const SCS_64BIT_BINARY As Integer = 6
    ' Hotkeys
    Public Const HK_ALT As Integer = &H10000
    ''' <summary>
    ''' These modifier bits sit above the low 16 bits, so one can be Or-ed with a VK code without
    ''' collision: HK_CTRL Or VK.F5 gives &amp;H20074.
    ''' </summary>
    Public Const HK_CTRL As Integer = &H20000
    Public Const HK_SHIFT As Integer = &H40000
    ''' <summary>
    ''' Each MD_ flag is a single bit and MD_MASK covers all eight; for example, MD_UNICODE Or
    ''' MD_WRAP is 6.
    ''' </summary>
    Public Const MD_MAPPED As Integer = 1
    Public Const MD_UNICODE As Integer = 2
    Public Const MD_WRAP As Integer = 4
    Public Const MD_CONSTRAIN As Integer = 8
    Public Const MD_PHONETIC As Integer = 16
    Public Const MD_LAO95 As Integer = 32
    Public Const MD_USEZWSP As Integer = 64
    Public Const MD_LAO2000 As Integer = 128
    Public Const MD_MASK As Integer = 255
    ''' <summary>
    ''' With Auto and the alias "LoadLibrary", the runtime binds to the A or W entry point to suit
    ''' the platform and marshals the string to match.
    ''' </summary>
    Public Declare Auto Function LoadLibrary Lib "kernel32.dll" Alias "LoadLibrary" (<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpFileName As String) As IntPtr
    ''' <summary>
    ''' The DllImport attribute sends calls to CreateEventA, so the empty body never runs; under
    ''' DllImport's default ANSI marshalling, lpName matches the A entry point.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="CreateEventA")>
    Public Function CreateEvent(ByVal lpEventAttributes As IntPtr, ByVal bManualReset As Boolean, ByVal bInitialState As Boolean, ByVal lpName As String) As IntPtr
    End Function
    ''' <summary>
    ''' The wait time is in milliseconds, and the result is 0 when the object is signalled or 258
    ''' when the wait times out.
    ''' </summary>
    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As IntPtr, ByVal dwMilliseconds As Integer) As Integer
    ''' <summary>
    ''' This overload takes an IntPtr handle such as the one CreateEvent returns, while the Integer
    ''' overload above takes pipe handles.
    ''' </summary>
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Integer
    ''' <summary>
    ''' For a 64-bit executable, lpBinaryType receives SCS_64BIT_BINARY (6); the Boolean result is
    ''' False when the file is not an executable.
    ''' </summary>
    Public Declare Function GetBinaryType Lib "kernel32" (ByVal lpAppName As String, ByRef lpBinaryType As Integer) As Boolean
    Public Declare Function SetWindowPos Lib "user32" Alias "SetWindowPos" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As UInteger) As Boolean

    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Integer
    ''' <summary>
    ''' Each TOWORD_ value is its base value plus 16, so bit 16 is a separate flag and the low bits
    ''' still choose 0, 1 or 2 (TOWORD_IVFT = 16 + 2).
    ''' </summary>
    Public Enum SortMethod
        DFLT = 0
        IFVT = 1
        IVFT = 2
        TOWORD_DFLT = 16
        TOWORD_IFVT = 17
        TOWORD_IVFT = 18
    End Enum
    ''' <summary>
    ''' Each letter A to Z appears exactly once, and each member's value is that letter's character
    ''' code, so every code fits in one character.
    ''' </summary>
    Public Enum LFC
        ABOUT = Asc("A")
        BREAK = Asc("B")
        CHECK = Asc("C")
        DATAPATH = Asc("D")
        ENABLE = Asc("E")
        FONTQUERY = Asc("F")
        G = Asc("G")
        HWND = Asc("H")
        INSTALLPATH = Asc("I")
        JOIN = Asc("J")
        OPENTHAILIST = Asc("K")
        LAOFROMTHAI = Asc("L")
        METER = Asc("M")
        N = Asc("N")
        OPTIONS = Asc("O")
        P = Asc("P")
        QUIT = Asc("Q")
        ROMANIZE = Asc("R")
        SORT = Asc("S")
        TEST = Asc("T")
        UNICODE = Asc("U")
        CONVERTALL = Asc("V")
        WORDLIST = Asc("W")
        GETOPTION = Asc("X")
        SETOPTION = Asc("Y")
        OLDCODE = Asc("Z")
    End Enum
    ''' <summary>
    ''' These are the standard Windows virtual-key codes, F1 to F12 being consecutive from &amp;H70.
    ''' </summary>
    Public Enum VK
        PAUSE = &H13
        F1 = &H70
        F2 = &H71
        F3 = &H72
        F4 = &H73
        F5 = &H74
        F6 = &H75
        F7 = &H76
        F8 = &H77
        F9 = &H78
        F10 = &H79
        F11 = &H7A
        F12 = &H7B
    End Enum
    ''' <summary>
    ''' The values split by sign: statuses named as failures are negative, SUCCESS is zero and the
    ''' license kinds are positive.
    ''' </summary>
    Public Enum LicenseStatus
        UNLICENSED = -10
        UNSUPPORTED_TYPE = -7
        OLD_LICENSE = -6
        INVALID_NUMBER = -5
        INVALID_SITE_LICENSE = -4
        INVALID_SIGNATURE = -3
        TRIAL_PERIOD_EXPIRED = -2
        INVALID_ACTIVATION_CODE = -1
        SUCCESS = 0
        NORMAL_LICENSE = 1
        SITE_LICENSE = 2
        TRIAL_LICENSE = 3
        EXPIRED_TRIAL_LICENSE = 4
    End Enum
    ''' <summary>
    ''' MIN_LICENSE and MAX_LICENSE bound a range of 10000 to 65000.
    ''' </summary>
    Public Const MIN_LICENSE As Integer = 10000
    Public Const MAX_LICENSE As Integer = 65000
    Public Const MAX_TRIAL_PERIOD As Integer = 30
    ''' <summary>
    ''' As a module field this is one array shared by the whole program, and it stays Nothing until
    ''' some code assigns it.
    ''' </summary>
    Public AllFonts() As FontEntry
    ''' <summary>
    ''' The variant type of a Char, as VarType gives it.
    ''' </summary>
    Public Const vbChar As VariantType = VariantType.Char
    ''' <summary>
    ''' The keyboard state a Lao word box sets (mapped, Unicode, no wrap), under the mask of those
    ''' three bits.
    ''' </summary>
    Public Enum LaoKeyboard
        LaoRoman = MD_MAPPED Or MD_UNICODE
    End Enum
    Public Enum KeyRepeatState
        ''' <summary>
        ''' With all three bits set, this value is 1 + 2 + 4 = 7.
        ''' </summary>
        CharacterDefault = MD_MAPPED Or MD_UNICODE Or MD_WRAP
    End Enum
    ''' <summary>
    ''' The value is ReadOnly rather than Const because an IntPtr cannot be a constant; the -1
    ''' handle is the topmost insert-after value for SetWindowPos.
    ''' </summary>
    Public ReadOnly HWND_TOPMOST As IntPtr = New IntPtr(-1)
End Module
