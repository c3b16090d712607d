Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Net.Mail

Namespace Plugin
''' <summary>
''' Captures the primary screen and mails the image back to whoever asked.
''' </summary>
Public Class Screenshot
    Implements ICommand

    Public ReadOnly Property Name() As String Implements ICommand.Name
        Get
            Return "スクリーンショット"
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements ICommand.Description
        Get
            Return "画面のスクリーンショットを撮影し、メールで送信します。"
        End Get
    End Property

    ''' <summary>
    ''' Captures the primary screen, scales it to size, then turns it 90° clockwise when rotate is
    ''' set, so 640×480 turned gives 480×640.
    ''' </summary>
    Public Shared Function CreateScreenshot(ByVal size As Size, ByVal rotate As Boolean) As Bitmap
        Dim bounds As Rectangle = Screen.PrimaryScreen.Bounds
        Dim bmp As Bitmap
        Using screenImage As New Bitmap(bounds.Width, bounds.Height)
            Using g As Graphics = Graphics.FromImage(screenImage)
                g.CopyFromScreen(bounds.Location, Point.Empty, bounds.Size)
            End Using
            bmp = New Bitmap(screenImage, size)
        End Using
        If rotate Then
            bmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
        End If
        Return bmp
    End Function

    ''' <summary>
    ''' デスクトップと同じ gives the screen's own size; "864×480" gives 864×480.
    ''' </summary>
    Public Shared Function ConvertKeyToSize(ByVal key As String) As Size
        If key = "デスクトップと同じ" Then
            Return Screen.PrimaryScreen.Bounds.Size
        End If
        Dim wh As String() = key.Split("×"c)
        Return New Size(CInt(wh(0)), CInt(wh(1)))
    End Function

    Public Shared Function ConvertKeyToImageFormat(ByVal key As String) As ImageFormat
        Select Case key
            Case "gif"
                Return ImageFormat.Gif
            Case "jpg"
                Return ImageFormat.Jpeg
            Case "png"
                Return ImageFormat.Png
        End Select
    End Function

    Public Sub Execute(ByVal param As CommandParameter) Implements ICommand.Execute
        Using stream As New MemoryStream()
            Using bmp As Bitmap = CreateScreenshot(ConvertKeyToSize(param(ParameterKey.Size)), param.ContainsKey(ParameterKey.RotateFlip))
                bmp.Save(stream, ConvertKeyToImageFormat(param(ParameterKey.Extension)))
            End Using
            stream.Position = 0

            ' The reply goes back to whoever asked (From), sent from the program's own address (To).
            Using mail As New MailMessage(param(ParameterKey.To), param(ParameterKey.From), param(ParameterKey.Subject), String.Empty)
                mail.Attachments.Add(New Attachment(stream, "screenshot." & param(ParameterKey.Extension)))
                Using client As New SmtpClient(param(ParameterKey.SendServer), CInt(param(ParameterKey.SendPort)))
                    client.EnableSsl = CBool(param(ParameterKey.SendSsl))
                    If CBool(param(ParameterKey.SendCredentials)) Then
                        client.Credentials = New NetworkCredential(param(ParameterKey.Username), ToPlainText(param.Password))
                    End If
                    client.Send(mail)
                End Using
            End Using
        End Using
    End Sub

    Public Function CanExecute(ByVal param As CommandParameter) As Boolean Implements ICommand.CanExecute
        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing on success, otherwise a message, as ExitOption does.
    ''' </summary>
    Public Function TryExecute(ByVal param As CommandParameter) As String Implements ICommand.TryExecute
        If param.ContainsKey(ParameterKey.Size) = False OrElse param.ContainsKey(ParameterKey.Extension) = False Then
            Return "画像サイズと拡張子が選択されていません。"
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

    Public Function CreateParameterControl() As CommandParameterControl Implements ICommand.CreateParameterControl
        Return New ParameterControl()
    End Function
End Class
End Namespace
