' Wraps Win32 global hotkeys. HotKey holds one key and modifier combination for a window handle
' and ID, and registers or unregisters it through NativeMethod. It also precomputes the lParam
' that a matching WM_HOTKEY message carries. HotkeyManager keeps hotkeys in a dictionary keyed by
' ID and finds them by lParam or by Keys, so a caller can locate the HotKey behind a message or a
' key press.
Imports Ralletor.Runtime.InteropServices
Imports System.Windows.Forms
Imports System

Public Class HotKey
    Implements IDisposable

    Public ReadOnly Property Handle As IntPtr

    Public ReadOnly Property Key As Keys
    Public ReadOnly Property Modifiers As HotkeyModifiers
    Public ReadOnly Property ID As Integer
    Public ReadOnly Property lParam As IntPtr
    ''' <summary>
    ''' Reflects the outcome of the last Register or Unregister call. Each of those returns True at
    ''' once when the hotkey is already in the requested state.
    ''' </summary>
    Public ReadOnly Property IsRegist As Boolean

    ''' <summary>
    ''' For Keys.A (&amp;H41), the key part of lParam is &amp;H410000, and the modifier bits are
    ''' ORed into the low word.
    ''' </summary>
    Public Sub New(ByVal handle As IntPtr, ByVal key As Keys, ByVal modifiers As HotkeyModifiers, ByVal id As Integer)
        Me._Handle = handle
        Me._Key = key
        Me._Modifiers = modifiers
        Me._ID = id
        ' WM_HOTKEY carries the modifiers in the low word and the key in the high word.
        Me._lParam = New IntPtr((CInt(key) << 16) Or CInt(modifiers))
    End Sub

    Public Function Register() As Boolean

        If Me._IsRegist = True Then
            Return True
        End If

        Dim b As Boolean = NativeMethod.RegisterHotKey(Me.Handle, Me.ID, Me.Modifiers, Me.Key)

        Me._IsRegist = b

        Return b

    End Function

    Public Function Unregister() As Boolean

        If Me._IsRegist = False Then
            Return True
        End If

        Dim b As Boolean = NativeMethod.UnregisterHotKey(Me.Handle, Me.ID)

        ' A failed unregister leaves the hotkey marked as registered, so Dispose will try again.
        Me._IsRegist = Not b

        Return b

    End Function

    Public Property Execute As Action(Of Object)

    ''' <summary>
    ''' Turns the HotkeyModifiers flags into Keys modifier bits, so the result can be compared with
    ''' a combined key value; GetHotKeyByKeys relies on this. Only Alt, Control and Shift are
    ''' mapped.
    ''' </summary>
    Public Function GetKeys() As Keys

        Dim tmpKeys As Keys = Me.Key

        If (Me.Modifiers And HotkeyModifiers.Alt) = HotkeyModifiers.Alt Then
            tmpKeys = tmpKeys Or Keys.Alt
        End If

        If (Me.Modifiers And HotkeyModifiers.Control) = HotkeyModifiers.Control Then
            tmpKeys = tmpKeys Or Keys.Control
        End If

        If (Me.Modifiers And HotkeyModifiers.Shift) = HotkeyModifiers.Shift Then
            tmpKeys = tmpKeys Or Keys.Shift
        End If

        Return tmpKeys

    End Function

#Region "IDisposable Support"

    Private disposedValue As Boolean ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then

            ' Any exception from unregistering is swallowed so that Dispose never throws.
            Try

                If Me._IsRegist = True Then
                    Me.Unregister()
                End If

            Catch ex As Exception

            End Try

        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

Public Class HotkeyManager

    Public Const WM_HOTKEY As Integer = &H312

    ''' <summary>
    ''' Keyed by ID, so at most one HotKey per ID is held.
    ''' </summary>
    Private registHotkeys As Dictionary(Of Integer, HotKey) = New Dictionary(Of Integer, HotKey)

    ''' <summary>
    ''' Returns False without any native call when the ID is already held. Otherwise the hotkey is
    ''' stored even if native registration failed, so callers must check the returned value.
    ''' </summary>
    Public Function Register(ByVal hotkey As HotKey) As Boolean

        ' 既に登録済み
        If Me.IsRegstryKey(hotkey) = True Then
            Return False
        End If

        Dim ret As Boolean = hotkey.Register()

        If Me.registHotkeys.ContainsKey(hotkey.ID) = False Then
            Me.registHotkeys.Add(hotkey.ID, hotkey)
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Drops the entry from the dictionary whatever the native unregister returns.
    ''' </summary>
    Public Function Unregister(ByVal hotkey As HotKey) As Boolean

        Dim ret As Boolean = hotkey.Unregister()

        If Me.registHotkeys.ContainsKey(hotkey.ID) = True Then
            Me.registHotkeys.Remove(hotkey.ID)
        End If

        Return ret

    End Function


    ''' <summary>
    ''' Matches a WM_HOTKEY lParam against each stored hotkey's precomputed value. Returns Nothing
    ''' when there is no match.
    ''' </summary>
    Public Function GetHotkey(ByVal lParam As IntPtr) As HotKey

        Return registHotkeys.Values.FirstOrDefault(Function(p) p.lParam = lParam)

    End Function

    Public Function GetHotKeyByKeys(ByVal hotKey As Keys) As HotKey

        Return registHotkeys.Values.FirstOrDefault(Function(p) p.GetKeys() = hotKey)

    End Function

    ''' <summary>
    ''' Unregisters each hotkey, ignoring failures, then empties the dictionary.
    ''' </summary>
    Public Sub Clear()

        For Each key As HotKey In Me.registHotkeys.Values
            key.Unregister()
        Next

        Me.registHotkeys.Clear()

    End Sub

    ''' <summary>
    ''' A linear scan by ID, which gives the same answer as ContainsKey on the dictionary.
    ''' </summary>
    Public Function IsRegstryKey(ByVal key As HotKey) As Boolean

        For Each p As HotKey In Me.registHotkeys.Values

            If key.ID = p.ID Then
                Return True
            End If

        Next

        Return False

    End Function

End Class
