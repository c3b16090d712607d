Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Windows API を .NET から使いやすい形で提供します。
''' provides the Windows API in a managed form.
''' </summary>
Public NotInheritable Class NativeMethodManaged

    Private Const TOKEN_ADJUST_PRIVILEGES As Integer = &H20
    Private Const TOKEN_QUERY As Integer = &H8
    Private Const SE_PRIVILEGE_ENABLED As Integer = &H2
    Private Const SE_SHUTDOWN_NAME As String = "SeShutdownPrivilege"

    Private Const MIXERLINE_COMPONENTTYPE_DST_SPEAKERS As Integer = 4
    Private Const MIXER_OBJECTF_HMIXER As Integer = &H80000000
    Private Const MIXER_GETLINEINFOF_COMPONENTTYPE As Integer = &H3
    Private Const MIXER_GETLINECONTROLSF_ONEBYTYPE As Integer = &H2
    Private Const MIXERCONTROL_CONTROLTYPE_VOLUME As Integer = &H50030001
    Private Const MIXERCONTROL_CONTROLTYPE_MUTE As Integer = &H20010002

    Private Sub New()
    End Sub

#Region "ExitWindows"

    Public Enum ExitWindowsType
        LogOff = &H0
        Shutdown = &H1
        Reboot = &H2
    End Enum

    Public Enum ExitWindowsOption
        ForceOthersFiles = &H4
    End Enum

    Public Enum SystemPowerState
        Hibernate
        Suspend
    End Enum

    ''' <summary>
    ''' シャットダウン特権を有効にします。
    ''' enables the shutdown privilege, which Windows requires before exiting or suspending.
    ''' </summary>
    Private Shared Sub EnableShutdownPrivilege()
        Dim token As IntPtr
        If Not NativeMethod.OpenProcessToken(NativeMethod.GetCurrentProcess(), TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY, token) Then
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End If
        Try
            Dim tp As NativeMethod.TOKEN_PRIVILEGES
            tp.PrivilegeCount = 1
            tp.Attributes = SE_PRIVILEGE_ENABLED
            If Not NativeMethod.LookupPrivilegeValue(Nothing, SE_SHUTDOWN_NAME, tp.Luid) OrElse
               Not NativeMethod.AdjustTokenPrivileges(token, False, tp, 0, IntPtr.Zero, IntPtr.Zero) Then
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            End If
        Finally
            NativeMethod.CloseHandle(token)
        End Try
    End Sub

    Public Shared Sub ExitWindows(ByVal type As ExitWindowsType, ByVal options As ExitWindowsOption)
        EnableShutdownPrivilege()
        If Not NativeMethod.ExitWindowsEx(type Or options, 0) Then
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End If
    End Sub

    Public Shared Sub SetSystemPowerState(ByVal state As SystemPowerState, ByVal force As Boolean)
        EnableShutdownPrivilege()
        If Not NativeMethod.SetSystemPowerState(state = SystemPowerState.Suspend, force) Then
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End If
    End Sub

#End Region

#Region "Mixer"

    ''' <summary>
    ''' スピーカーのマスター音量とミュートのコントロール情報です。
    ''' </summary>
    Public Structure MixerInfo
        Public volumeCtl As Integer
        Public muteCtl As Integer
        Public minVolume As Integer
        Public maxVolume As Integer
    End Structure

    Public Structure Volume
        Public left As Integer
        Public right As Integer
    End Structure

    Private Shared Sub CheckMixerResult(ByVal result As Integer)
        If result <> 0 Then
            Throw New InvalidOperationException(String.Format("mixer error {0}", result))
        End If
    End Sub

    Private Shared Function GetControl(ByVal hmx As IntPtr, ByVal lineID As Integer, ByVal controlType As Integer) As NativeMethod.MIXERCONTROL
        Dim mc As New NativeMethod.MIXERCONTROL
        Dim size As Integer = Marshal.SizeOf(mc)
        Dim mlc As New NativeMethod.MIXERLINECONTROLS
        mlc.cbStruct = Marshal.SizeOf(mlc)
        mlc.dwLineID = lineID
        mlc.dwControlType = controlType
        mlc.cControls = 1
        mlc.cbmxctrl = size
        mlc.pamxctrl = Marshal.AllocHGlobal(size)
        Try
            CheckMixerResult(NativeMethod.mixerGetLineControls(hmx, mlc, MIXER_OBJECTF_HMIXER Or MIXER_GETLINECONTROLSF_ONEBYTYPE))
            Return CType(Marshal.PtrToStructure(mlc.pamxctrl, GetType(NativeMethod.MIXERCONTROL)), NativeMethod.MIXERCONTROL)
        Finally
            Marshal.FreeHGlobal(mlc.pamxctrl)
        End Try
    End Function

    ''' <summary>
    ''' スピーカーのマスター音量とミュートのコントロールを取得します。
    ''' </summary>
    Public Shared Function GetMixerControls() As MixerInfo
        Dim hmx As IntPtr
        CheckMixerResult(NativeMethod.mixerOpen(hmx, 0, IntPtr.Zero, IntPtr.Zero, 0))
        Try
            Dim ml As New NativeMethod.MIXERLINE
            ml.cbStruct = Marshal.SizeOf(ml)
            ml.dwComponentType = MIXERLINE_COMPONENTTYPE_DST_SPEAKERS
            CheckMixerResult(NativeMethod.mixerGetLineInfo(hmx, ml, MIXER_OBJECTF_HMIXER Or MIXER_GETLINEINFOF_COMPONENTTYPE))

            Dim volumeCtl As NativeMethod.MIXERCONTROL = GetControl(hmx, ml.dwLineID, MIXERCONTROL_CONTROLTYPE_VOLUME)
            Dim muteCtl As NativeMethod.MIXERCONTROL = GetControl(hmx, ml.dwLineID, MIXERCONTROL_CONTROLTYPE_MUTE)

            Dim mi As MixerInfo
            mi.volumeCtl = volumeCtl.dwControlID
            mi.muteCtl = muteCtl.dwControlID
            mi.minVolume = volumeCtl.lMinimum
            mi.maxVolume = volumeCtl.lMaximum
            Return mi
        Finally
            NativeMethod.mixerClose(hmx)
        End Try
    End Function

    ''' <summary>
    ''' コントロールの値をチャンネル数分読み書きします。
    ''' reads or writes one value per channel of a control.
    ''' </summary>
    Private Shared Function ControlDetails(ByVal controlID As Integer, ByVal values As Integer(), ByVal write As Boolean) As Integer()
        Dim hmx As IntPtr
        CheckMixerResult(NativeMethod.mixerOpen(hmx, 0, IntPtr.Zero, IntPtr.Zero, 0))
        Dim mcd As New NativeMethod.MIXERCONTROLDETAILS
        mcd.cbStruct = Marshal.SizeOf(mcd)
        mcd.dwControlID = controlID
        mcd.cChannels = values.Length
        mcd.cbDetails = 4
        mcd.paDetails = Marshal.AllocHGlobal(4 * values.Length)
        Try
            If write Then
                Marshal.Copy(values, 0, mcd.paDetails, values.Length)
                CheckMixerResult(NativeMethod.mixerSetControlDetails(hmx, mcd, MIXER_OBJECTF_HMIXER))
            Else
                CheckMixerResult(NativeMethod.mixerGetControlDetails(hmx, mcd, MIXER_OBJECTF_HMIXER))
                Marshal.Copy(mcd.paDetails, values, 0, values.Length)
            End If
            Return values
        Finally
            Marshal.FreeHGlobal(mcd.paDetails)
            NativeMethod.mixerClose(hmx)
        End Try
    End Function

    Public Shared Function GetVolume(ByVal mi As MixerInfo) As Volume
        Dim values As Integer() = ControlDetails(mi.volumeCtl, New Integer(1) {}, False)
        Dim v As Volume
        v.left = values(0)
        v.right = values(1)
        Return v
    End Function

    Public Shared Sub SetVolume(ByVal mi As MixerInfo, ByVal v As Volume)
        ControlDetails(mi.volumeCtl, New Integer() {v.left, v.right}, True)
    End Sub

    Public Shared Function IsMuted(ByVal mi As MixerInfo) As Boolean
        Return ControlDetails(mi.muteCtl, New Integer(0) {}, False)(0) <> 0
    End Function

    Public Shared Sub SetMute(ByVal mi As MixerInfo, ByVal mute As Boolean)
        ControlDetails(mi.muteCtl, New Integer() {If(mute, 1, 0)}, True)
    End Sub

#End Region

    ''' <summary>
    ''' ファイルに関連付けられた小さいアイコンを取得します。
    ''' gets the small icon associated with the file.
    ''' </summary>
    Public Shared Function GetSmallIconBitmap(ByVal path As String) As Bitmap
        Using icon As Icon = Icon.ExtractAssociatedIcon(path), large As Bitmap = icon.ToBitmap()
            Return New Bitmap(large, Windows.Forms.SystemInformation.SmallIconSize)
        End Using
    End Function

End Class
