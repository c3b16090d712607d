''' <summary>
''' バージョンチェック
''' </summary>
Public NotInheritable Class VersionChecker

#Region "Events"

    ''' <summary>
    ''' チェック完了イベント
    ''' </summary>
    Public Shared Event VersionChecked As EventHandler(Of EventArgs)

    ''' <summary>
    ''' チェック完了イベント発生
    ''' </summary>
    Protected Shared Sub OnVersionChecked()
        RaiseEvent VersionChecked(Nothing, EventArgs.Empty)
    End Sub

#End Region

#Region "Fields"

    ''' <summary>
    ''' WithEvents on the shared field routes OpenReadCompleted from whichever WebClient is
    ''' currently assigned to client_OpenReadCompleted.
    ''' </summary>
    Private Shared WithEvents client As System.Net.WebClient = Nothing
    Private Shared openVersion As OpenVersionInfo = Nothing
    Private Shared _IsLastVersion As Boolean
    Private Shared _IsCheckError As Boolean = False

#End Region

#Region "Methods"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' 最終バージョンかどうか
    ''' </summary>
    Public Shared ReadOnly Property IsLastVersion As Boolean
        Get
            Return _IsLastVersion
        End Get
    End Property

    ''' <summary>
    ''' 更新がチェックされたかどうか
    ''' </summary>
    Public Shared ReadOnly Property IsVersionChecked As Boolean
        Get
            ' This becomes true once a check finishes, including a failed one, because the failure
            ' paths also assign an empty OpenVersionInfo.
            Return openVersion IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' チェック時にエラーが発生したかどうか
    ''' </summary>
    Public Shared ReadOnly Property IsCheckError As Boolean
        Get
            Return _IsCheckError
        End Get
    End Property

    ''' <summary>
    ''' バージョンチェック開始
    ''' </summary>
    ''' <param name="uri">バージョンチェックをしに行くアドレス</param>
    Public Shared Sub LoadVersionAsync(uri As Uri)
        ' Each call replaces the client, and the result arrives later in client_OpenReadCompleted;
        ' VersionChecked signals when the properties hold the outcome.
        client = New System.Net.WebClient()
        client.OpenReadAsync(uri)
    End Sub

    ''' <summary>
    ''' バージョン情報の取得
    ''' </summary>
    Public Shared Function GetVersionInfo() As OpenVersionInfo
        Return VersionChecker.openVersion
    End Function

    ''' <summary>
    ''' バージョン情報のパース
    ''' </summary>
    ''' <param name="document">ドキュメント</param>
    Private Shared Sub SetVersionInfo(document As Xml.XmlDocument)
        ' Missing elements make SelectSingleNode return Nothing, and malformed version text makes
        ' the Version constructor throw; both end in the Catch of client_OpenReadCompleted.
        openVersion = New OpenVersionInfo

        'バージョン情報
        openVersion.Version = New Version(document.SelectSingleNode("/version/version").InnerText)

        'URL
        openVersion.Uri = New Uri(document.SelectSingleNode("/version/url").InnerText)

        'Modify
        For Each node As Xml.XmlNode In document.SelectNodes("/version/modifies/modify")
            openVersion.Modifies.Add(node.InnerText)
        Next
    End Sub

#Region "Client"

    ''' <summary>
    ''' バージョンチェックファイル取得完了
    ''' </summary>
    Private Shared Sub client_OpenReadCompleted(sender As Object, e As System.Net.OpenReadCompletedEventArgs) Handles client.OpenReadCompleted
        If e.Cancelled OrElse e.Error IsNot Nothing Then
            ' A failed or cancelled download counts as up to date so that callers offer no
            ' upgrade, and IsCheckError tells the two cases apart.
            _IsLastVersion = True
            _IsCheckError = True
            openVersion = New OpenVersionInfo
            client.Dispose()
            OnVersionChecked()
            Exit Sub
        End If

        Try
            Dim document As New Xml.XmlDocument
            ' With no resolver, DTDs and external entities named in the fetched XML are not
            ' fetched.
            document.XmlResolver = Nothing
            document.Load(e.Result)
            SetVersionInfo(document)
            _IsLastVersion = (openVersion.Version <= My.Application.Info.Version)
            _IsCheckError = False
        Catch ex As Exception
            _IsLastVersion = True
            _IsCheckError = True
            openVersion = New OpenVersionInfo
        Finally
            ' Runs after both success and failure, so the stream and client are released and
            ' VersionChecked fires once per completed download.
            e.Result.Close()
            client.Dispose()
            OnVersionChecked()
        End Try
    End Sub

#End Region

#End Region

End Class
