Imports System.Collections.Concurrent
Imports System.Net

''' <summary>
''' Starts the SMS service's stand-in (stubs/SmsService.vb) on a free loopback port, points
''' ClsCallWebAPI at it through SMS_API_LINK, and hands on the lines it prints.
''' </summary>
Public Class SmsServiceFixture
    Implements IDisposable

    Public Const Token As String = "demo-token-1"
    Private ReadOnly Service As Process
    Private ReadOnly Printed As New BlockingCollection(Of String)

    Public Sub New()
        Dim Probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Dim Port As Integer = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
        Service = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SmsService.exe") & """ " & Port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler Service.OutputDataReceived, Sub(Sender, E) If E.Data IsNot Nothing Then Printed.Add(E.Data)
        Service.BeginOutputReadLine()
        NextLine()
        Environment.SetEnvironmentVariable("SMS_API_LINK", "http://127.0.0.1:" & Port & "/")
    End Sub

    ''' <summary>
    ''' The next line that the stand-in prints, or Nothing when none comes in time.
    ''' </summary>
    Public Function NextLine(Optional ByVal Milliseconds As Integer = 10000) As String
        Dim Line As String = Nothing
        Printed.TryTake(Line, Milliseconds)
        Return Line
    End Function

    ''' <summary>
    ''' The code that the stand-in printed for the number, in place of the SMS.
    ''' </summary>
    Public Function CodeSentTo(ByVal Number As String) As String
        Dim Line As String = NextLine()
        Assert.StartsWith("Verification code for " & Number & ": ", Line)
        Return Line.Substring(Line.LastIndexOf(" ") + 1)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Service.Kill()
    End Sub
End Class
