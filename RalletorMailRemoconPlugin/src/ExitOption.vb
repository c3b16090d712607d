' Turns a named exit choice from a command parameter into an action on the computer: shutdown,
' reboot, log off, suspend, hibernate or lock. TryExecute checks that the ExitType key is present,
' then calls Execute. Execute maps the stored name to an ExitType and takes one of three native
' paths by its group. Any exception is turned into a returned message, so callers get Nothing on
' success and error text otherwise.
Imports Ralletor.Runtime.InteropServices
Imports System.Windows.Forms

Public Enum ExitType
   Hibernate
   Lock
   LogOff
   Reboot
   Suspend
   Shutdown
End Enum

Public NotInheritable Class ParameterKey
   Private Sub New()
   End Sub

   ''' <summary>
   ''' Key under which the chosen exit name is stored in a CommandParameter; Execute and TryExecute
   ''' both look it up.
   ''' </summary>
   Public Shared ReadOnly ExitType As String = "ExitType"
End Class


Public Class ExitOption
   Implements ICommand

   Public ReadOnly Property Name() As String Implements ICommand.Name
      Get
         Return "終了オプション"
      End Get
   End Property

   Public ReadOnly Property Description() As String Implements ICommand.Description
      Get
         Return "コンピュータの終了に関する操作を実行します。"
      End Get
   End Property

   ''' <summary>
   ''' Needs an exact match on the display name, and two different names both give Suspend. Any
   ''' other string, including Nothing, raises ArgumentException carrying the same text TryExecute
   ''' returns for a missing key.
   ''' </summary>
   Private Function ConvertToExitType(ByVal exitName As String) As ExitType
      Select Case exitName
         Case "シャットダウン"
            Return ExitType.Shutdown
         Case "再起動"
            Return ExitType.Reboot
         Case "スリープ", "スタンバイ"
            Return ExitType.Suspend
         Case "休止状態"
            Return ExitType.Hibernate
         Case "ログオフ"
            Return ExitType.LogOff
         Case "ロック"
            Return ExitType.Lock
         Case Else
            Throw New ArgumentException("終了方法が選択されていません。")
      End Select
   End Function

   Public Sub Execute(ByVal param As CommandParameter) Implements ICommand.Execute
      Dim e As ExitType = Me.ConvertToExitType(param(ParameterKey.ExitType))
      Select Case e
         ' These three share one ExitWindows call with the ForceOthersFiles option; only the mode
         ' w differs, and it is set from e inside this branch.
         Case ExitType.Shutdown, ExitType.LogOff, ExitType.Reboot
            Dim w As NativeMethodManaged.ExitWindowsType
            If e = ExitType.Shutdown Then
               w = NativeMethodManaged.ExitWindowsType.Shutdown
            ElseIf e = ExitType.LogOff Then
               w = NativeMethodManaged.ExitWindowsType.LogOff
            ElseIf e = ExitType.Reboot Then
               w = NativeMethodManaged.ExitWindowsType.Reboot
            End If
            NativeMethodManaged.ExitWindows(w, NativeMethodManaged.ExitWindowsOption.ForceOthersFiles)

         ' Both power states go through SetSystemPowerState with False as the second argument.
         Case ExitType.Hibernate, ExitType.Suspend
            Dim h As NativeMethodManaged.SystemPowerState
            If e = ExitType.Hibernate Then
               h = NativeMethodManaged.SystemPowerState.Hibernate
            ElseIf e = ExitType.Suspend Then
               h = NativeMethodManaged.SystemPowerState.Suspend
            End If
            NativeMethodManaged.SetSystemPowerState(h, False)

         Case ExitType.Lock
            NativeMethod.LockWorkStation()
      End Select
   End Sub


   Public Function CanExecute(ByVal param As CommandParameter) As Boolean Implements ICommand.CanExecute
      Return True
   End Function

   ''' <summary>
   ''' A missing key is reported without calling Execute. Exceptions from Execute, such as an
   ''' unknown name, are caught and their Message is returned in place of Nothing.
   ''' </summary>
   Public Function TryExecute(ByVal param As CommandParameter) As String Implements ICommand.TryExecute
      If param.ContainsKey(ParameterKey.ExitType) = False Then
         Return "終了方法が選択されていません。"
      End If

      Dim s As String
      Try
         Me.Execute(param)
         s = Nothing
      Catch ex As Exception
         s = ex.Message
      End Try
      Return s
   End Function

   Public ReadOnly Property UseParameterControl() As Boolean Implements ICommand.UseParameterControl
      Get
         Return True
      End Get
   End Property

   ''' <summary>
   ''' UseParameterControl returns True, and each call creates a new ParameterControl.
   ''' </summary>
   Public Function CreateParameterControl() As CommandParameterControl Implements ICommand.CreateParameterControl
      Return New ParameterControl()
   End Function
End Class
