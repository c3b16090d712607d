Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' A local SMTP listener that takes one mail and returns the whole dialogue, AUTH LOGIN included.
''' </summary>
Friend Class SmtpListener
    Implements IDisposable

    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly dialogue As Task(Of String)

    Public Sub New()
        listener.Start()
        dialogue = Task.Run(AddressOf ReceiveOne)
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public ReadOnly Property Received As String
        Get
            Return dialogue.Result
        End Get
    End Property

    Private Function ReceiveOne() As String
        Dim log As New StringBuilder()
        Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream)
            Dim writer As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
            writer.WriteLine("220 localhost")
            Do
                Dim line As String = reader.ReadLine()
                If line Is Nothing Then Exit Do
                log.AppendLine(line)
                Select Case line.Split(" "c)(0).ToUpperInvariant()
                    Case "EHLO"
                        writer.WriteLine("250-localhost" & vbCrLf & "250 AUTH LOGIN")
                    Case "AUTH"
                        writer.WriteLine("334 VXNlcm5hbWU6")
                        log.AppendLine(Encoding.UTF8.GetString(Convert.FromBase64String(reader.ReadLine())))
                        writer.WriteLine("334 UGFzc3dvcmQ6")
                        log.AppendLine(Encoding.UTF8.GetString(Convert.FromBase64String(reader.ReadLine())))
                        writer.WriteLine("235 ok")
                    Case "DATA"
                        writer.WriteLine("354 go ahead")
                        line = reader.ReadLine()
                        Do Until line = "."
                            log.AppendLine(line)
                            line = reader.ReadLine()
                        Loop
                        writer.WriteLine("250 ok")
                    Case "QUIT"
                        writer.WriteLine("221 bye")
                        Exit Do
                    Case Else
                        writer.WriteLine("250 ok")
                End Select
            Loop
        End Using
        Return log.ToString()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Stop()
    End Sub

End Class
