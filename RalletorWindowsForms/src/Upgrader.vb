Imports System.IO

''' <summary>
''' アップデート
''' </summary>
Public NotInheritable Class Upgrader

#Region "Events"

    ''' <summary>
    ''' アップグレード中イベント
    ''' </summary>
    Public Shared Event Upgrading As EventHandler(Of EventArgs)
    ''' <summary>
    ''' アップグレードのキャンセルイベント
    ''' </summary>
    Public Shared Event UpgradeCancel As EventHandler(Of EventArgs)

    ''' <summary>
    ''' アップグレード中イベント発生
    ''' </summary>
    Protected Shared Sub OnUpgrading()
        ' Shared events have no instance behind them, so they are raised with Nothing as the
        ' sender.
        RaiseEvent Upgrading(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' アップグレードのキャンセルイベント発生
    ''' </summary>
    Protected Shared Sub OnUpgradeCancel()
        RaiseEvent UpgradeCancel(Nothing, EventArgs.Empty)
    End Sub

#End Region

#Region "Field"

    Private Shared upgreading As Boolean = False

#End Region

#Region "Methods"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' アップグレード中かどうか
    ''' </summary>
    Public Shared Function IsUpgreading() As Boolean
        Return upgreading
    End Function

    ''' <summary>
    ''' アップグレード
    ''' </summary>
    ''' <param name="version">取得したバージョン情報</param>
    ''' <param name="formIcon">フォームに表示するアイコン</param>
    ''' <param name="title">フォームタイトル</param>
    Public Shared Sub Upgreade(version As OpenVersionInfo, formIcon As Icon, title As String)
        Try
            upgreading = True
            ' Listeners learn that an upgrade has started before the dialog appears.
            OnUpgrading()

            'アップグレード先準備
            Dim filePath As String = Path.Combine(Path.GetTempPath(), Path.GetFileName(version.Uri.AbsolutePath))

            ' The download target is the temp folder plus the file name from the URL path; for
            ' example, a URL ending in /files/setup.exe saves as setup.exe in the temp folder.
            Using form As New UpgradeForm
                form.VersionInfo = version
                form.FilePath = filePath
                form.Icon = formIcon
                form.Text = title

                ' Only OK, which UpgradeForm sets after a completed download, starts the
                ' downloaded file and exits the application; every other result reports a cancel.
                If form.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    '終了
                    Diagnostics.Process.Start(filePath)
                    Application.Exit()
                Else
                    OnUpgradeCancel()
                    upgreading = False
                End If
            End Using
        Catch ex As Exception
            ' Any exception here, whether from the dialog or from starting the file, is swallowed
            ' and reported to listeners as a cancel.
            OnUpgradeCancel()
            upgreading = False
        End Try
    End Sub

#End Region

End Class
