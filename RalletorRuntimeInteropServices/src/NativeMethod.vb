Imports System.Runtime.InteropServices

''' <summary>
''' Windows API の宣言です。
''' declarations of the Windows API.
''' </summary>
Public NotInheritable Class NativeMethod

    Private Sub New()
    End Sub

#Region "user32"

    <DllImport("user32.dll", SetLastError:=True)>
    Public Shared Function LockWorkStation() As Boolean
    End Function

    <DllImport("user32.dll", SetLastError:=True)>
    Public Shared Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
    End Function

    <DllImport("user32.dll", SetLastError:=True)>
    Public Shared Function UnregisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
    End Function

    <DllImport("user32.dll", SetLastError:=True)>
    Friend Shared Function ExitWindowsEx(ByVal uFlags As Integer, ByVal dwReason As Integer) As Boolean
    End Function

#End Region

#Region "kernel32 / advapi32"

    <DllImport("kernel32.dll")>
    Friend Shared Function GetCurrentProcess() As IntPtr
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Friend Shared Function CloseHandle(ByVal hObject As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Friend Shared Function SetSystemPowerState(ByVal fSuspend As Boolean, ByVal fForce As Boolean) As Boolean
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Friend Shared Function OpenProcessToken(ByVal processHandle As IntPtr, ByVal desiredAccess As Integer, ByRef tokenHandle As IntPtr) As Boolean
    End Function

    <DllImport("advapi32.dll", SetLastError:=True, CharSet:=CharSet.Ansi, EntryPoint:="LookupPrivilegeValueA")>
    Friend Shared Function LookupPrivilegeValue(ByVal systemName As String, ByVal name As String, ByRef luid As Long) As Boolean
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Friend Shared Function AdjustTokenPrivileges(ByVal tokenHandle As IntPtr, ByVal disableAllPrivileges As Boolean, ByRef newState As TOKEN_PRIVILEGES, ByVal bufferLength As Integer, ByVal previousState As IntPtr, ByVal returnLength As IntPtr) As Boolean
    End Function

    <StructLayout(LayoutKind.Sequential, Pack:=4)>
    Friend Structure TOKEN_PRIVILEGES
        Public PrivilegeCount As Integer
        Public Luid As Long
        Public Attributes As Integer
    End Structure

#End Region

#Region "winmm"

    <DllImport("winmm.dll")>
    Friend Shared Function mixerOpen(ByRef phmx As IntPtr, ByVal uMxId As Integer, ByVal dwCallback As IntPtr, ByVal dwInstance As IntPtr, ByVal fdwOpen As Integer) As Integer
    End Function

    <DllImport("winmm.dll")>
    Friend Shared Function mixerClose(ByVal hmx As IntPtr) As Integer
    End Function

    <DllImport("winmm.dll", CharSet:=CharSet.Ansi, EntryPoint:="mixerGetLineInfoA")>
    Friend Shared Function mixerGetLineInfo(ByVal hmxobj As IntPtr, ByRef pmxl As MIXERLINE, ByVal fdwInfo As Integer) As Integer
    End Function

    <DllImport("winmm.dll", EntryPoint:="mixerGetLineControlsA")>
    Friend Shared Function mixerGetLineControls(ByVal hmxobj As IntPtr, ByRef pmxlc As MIXERLINECONTROLS, ByVal fdwControls As Integer) As Integer
    End Function

    <DllImport("winmm.dll", EntryPoint:="mixerGetControlDetailsA")>
    Friend Shared Function mixerGetControlDetails(ByVal hmxobj As IntPtr, ByRef pmxcd As MIXERCONTROLDETAILS, ByVal fdwDetails As Integer) As Integer
    End Function

    <DllImport("winmm.dll")>
    Friend Shared Function mixerSetControlDetails(ByVal hmxobj As IntPtr, ByRef pmxcd As MIXERCONTROLDETAILS, ByVal fdwDetails As Integer) As Integer
    End Function

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi, Pack:=1)>
    Friend Structure MIXERLINE
        Public cbStruct As Integer
        Public dwDestination As Integer
        Public dwSource As Integer
        Public dwLineID As Integer
        Public fdwLine As Integer
        Public dwUser As IntPtr
        Public dwComponentType As Integer
        Public cChannels As Integer
        Public cConnections As Integer
        Public cControls As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> Public szShortName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public szName As String
        Public dwType As Integer
        Public dwDeviceID As Integer
        Public wMid As Short
        Public wPid As Short
        Public vDriverVersion As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public szPname As String
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi, Pack:=1)>
    Friend Structure MIXERCONTROL
        Public cbStruct As Integer
        Public dwControlID As Integer
        Public dwControlType As Integer
        Public fdwControl As Integer
        Public cMultipleItems As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> Public szShortName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public szName As String
        Public lMinimum As Integer
        Public lMaximum As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> Public boundsReserved As Integer()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=6)> Public metrics As Integer()
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Friend Structure MIXERLINECONTROLS
        Public cbStruct As Integer
        Public dwLineID As Integer
        Public dwControlType As Integer
        Public cControls As Integer
        Public cbmxctrl As Integer
        Public pamxctrl As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Friend Structure MIXERCONTROLDETAILS
        Public cbStruct As Integer
        Public dwControlID As Integer
        Public cChannels As Integer
        Public hwndOwner As IntPtr
        Public cbDetails As Integer
        Public paDetails As IntPtr
    End Structure

#End Region

End Class
