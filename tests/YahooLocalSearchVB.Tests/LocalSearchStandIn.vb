Imports System.Net.Sockets

''' <summary>
''' Starts the stand-in for the local search web service and points the program's requests at
''' it through http_proxy, as the README's start command does.
''' </summary>
Public Class LocalSearchStandIn
    Implements IDisposable

    Private Const Port As Integer = 8090
    Private ReadOnly service As Process

    Public Sub New()
        service = Process.Start(New ProcessStartInfo("mono", "LocalSearchService.exe " & Port) With {
            .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False, .RedirectStandardOutput = True})
        service.BeginOutputReadLine()
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & Port)
        For attempt As Integer = 1 To 100
            Try
                Using New TcpClient("127.0.0.1", Port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        service.Kill()
    End Sub

End Class
