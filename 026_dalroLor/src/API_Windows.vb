''' <summary>
''' Works out whether Windows is running on a 64-bit processor architecture by asking the system for
''' native processor information. It also declares the shell32 ShellExecute and user32 FlashWindow
''' entry points. Verifica_64Bits first checks the OS version. It then fills a SYSTEM_INFO structure
''' through GetNativeSystemInfo and compares the architecture field against the declared constants.
''' </summary>
Friend Module API_Windows
    Const PROCESSOR_ARCHITECTURE_INTEL = 0
    Const PROCESSOR_ARCHITECTURE_IA64 = 6
    Const PROCESSOR_ARCHITECTURE_AMD64 = 9
    Const PROCESSOR_ARCHITECTURE_UNKNOWN = 65535
    Declare Ansi Function ShellExecute Lib "shell32.dll" _
        Alias "ShellExecuteA" _
        (ByVal hwnd As Long, ByVal lpOperation As String, _
        ByVal lpFile As String, ByVal lpParameters As String, _
        ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long
    Declare Ansi Function FlashWindow Lib "user32" (ByVal hwnd As Long, ByVal bInvert As Long) As Long
    Declare Auto Sub GetNativeSystemInfo Lib "kernel32.dll" (ByRef lpSystemInfo As SYSTEM_INFO)
    Public Function Verifica_64Bits() As Boolean
        Dim g_SysInfo As SYSTEM_INFO
        Dim isX64 As Boolean = False
        Dim osInfo As OperatingSystem = Environment.OSVersion
        ' Only version 5.1 or later reaches GetNativeSystemInfo. For example, version 5.0 gives
        ' Major=5 and Minor=0, so the call is skipped and the function returns False.
        If osInfo.Version.Major > 5 Or (osInfo.Version.Major = 5 And osInfo.Version.Minor >= 1) Then
            GetNativeSystemInfo(g_SysInfo)
            Select Case g_SysInfo.wProcessorArchitecture
                ' IA64 (6) and AMD64 (9) give True. INTEL (0), UNKNOWN and any other value leave
                ' isX64 at False.
                Case PROCESSOR_ARCHITECTURE_IA64, PROCESSOR_ARCHITECTURE_AMD64
                    isX64 = True
            End Select
        End If
        Return isX64
    End Function
    ''' <summary>
    ''' GetNativeSystemInfo fills this structure by reference, so field order and widths must follow
    ''' the native layout. The pointer-sized members use IntPtr so their size follows the process
    ''' bitness.
    ''' </summary>
    Public Structure SYSTEM_INFO
        Public wProcessorArchitecture As Int16
        Public wReserved As Int16
        Public dwPageSize As Int32
        Public lpMinimumApplicationAddress As IntPtr
        Public lpMaximumApplicationAddress As IntPtr
        Public dwActiveProcessorMask As IntPtr
        Public dwNumberOfProcessors As Int32
        Public dwProcessorType As Int32
        Public dwAllocationGranularity As Int32
        Public wProcessorLevel As Int16
        Public wProcessorRevision As Int16
    End Structure
End Module
