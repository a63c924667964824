' A stand-in for the SMS verification service that ClsCallWebAPI calls, for running and testing
' TorteNo here. It answers ip.php, checkUserVerify.php and addIp.php on 127.0.0.1 for the accounts
' in accounts.txt, prints each verification code on this console in place of an SMS, and prints
' each address that addIp.php records.
' Usage: SmsService.exe PORT [accounts file]
Imports System.Collections.Specialized
Imports System.Net
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.Script.Serialization

Module SmsService
    ' Each token's mobile numbers, from the accounts file.
    Private ReadOnly Accounts As New Dictionary(Of String, String())
    ' The code last sent, by token and number.
    Private ReadOnly Codes As New Dictionary(Of String, String)
    Private ReadOnly Rnd As New Random()

    Sub Main(ByVal Args As String())
        Dim AccountsFile As String = If(Args.Length > 1, Args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.txt"))
        For Each Line As String In IO.File.ReadAllLines(AccountsFile)
            Dim Parts As String() = Line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If Parts.Length > 0 AndAlso Not Parts(0).StartsWith("#") Then Accounts(Parts(0)) = Parts.Skip(1).ToArray()
        Next
        Dim Listener As New HttpListener()
        Listener.Prefixes.Add("http://127.0.0.1:" & Args(0) & "/")
        Listener.Start()
        Console.WriteLine("SMS service stand-in listening on http://127.0.0.1:" & Args(0) & "/")
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim Form As NameValueCollection = HttpUtility.ParseQueryString(New IO.StreamReader(Context.Request.InputStream).ReadToEnd())
            Dim Reply As Byte() = Text.Encoding.UTF8.GetBytes(Answer(Context.Request.Url.AbsolutePath.TrimStart("/"c), Form, Context.Request.RemoteEndPoint.Address.ToString()))
            Context.Response.OutputStream.Write(Reply, 0, Reply.Length)
            Context.Response.Close()
        Loop
    End Sub

    Private Function Answer(ByVal Method As String, ByVal Form As NameValueCollection, ByVal Caller As String) As String
        Select Case Method
            Case "ip.php"
                Return Caller
            Case "checkUserVerify.php"
                Return New JavaScriptSerializer().Serialize(CheckUserVerify(Form, Caller))
            Case "addIp.php"
                If Not IsKeyValid(Form, Caller) Then Return "Unknown token or wrong key"
                Console.WriteLine("IP " & Caller & " recorded for " & Form("apiKey") & ", note: " & Form("note").Replace(vbCrLf, ";"))
                Return "3"
            Case Else
                Return "Unknown method " & Method
        End Select
    End Function

    Private Function CheckUserVerify(ByVal Form As NameValueCollection, ByVal Caller As String) As Object
        If Not IsKeyValid(Form, Caller) Then
            Return New With {.ResponseStatus = "fail", .[Error] = New With {.ErrorCode = 101, .MessageEn = "Unknown token or wrong key", .MessageAr = "رمز غير معروف أو مفتاح خاطئ"}}
        End If
        Dim Numbers As String() = Accounts(Form("apiKey"))
        If Form("getOtpNumber") IsNot Nothing Then
            Return Success(Enumerable.Range(0, Numbers.Length).ToDictionary(Function(I) (I + 1).ToString(), Function(I) Numbers(I)))
        End If
        Dim CodeKey As String = Form("apiKey") & " " & Form("mobileOTP")
        If Not Numbers.Contains(Form("mobileOTP")) Then Return Success(Failed(201))
        If Form("OTPNumber") Is Nothing Then
            Codes(CodeKey) = Rnd.Next(100000, 1000000).ToString()
            Console.WriteLine("Verification code for " & Form("mobileOTP") & ": " & Codes(CodeKey))
            Return Success(New With {.ResponseStatus = "success"})
        End If
        If Codes.ContainsKey(CodeKey) AndAlso Codes(CodeKey) = Form("OTPNumber") Then Return Success(New With {.ResponseStatus = "success"})
        Return Success(Failed(202))
    End Function

    ' ipKey must be the lowercase MD5 hex of the token, "(OLH)", today's local date as yyyyMMdd
    ' and the caller's address.
    Private Function IsKeyValid(ByVal Form As NameValueCollection, ByVal Caller As String) As Boolean
        If Form("apiKey") Is Nothing OrElse Not Accounts.ContainsKey(Form("apiKey")) Then Return False
        Using Hasher As MD5 = MD5.Create()
            Dim Hash As Byte() = Hasher.ComputeHash(Text.Encoding.UTF8.GetBytes(Form("apiKey") & "(OLH)" & Date.Now.ToString("yyyyMMdd", Global.System.Globalization.CultureInfo.InvariantCulture) & Caller))
            Return String.Concat(Hash.Select(Function(B) B.ToString("x2"))) = Form("ipKey")
        End Using
    End Function

    Private Function Success(ByVal Data As Object) As Object
        Return New With {.ResponseStatus = "success", .Data = Data}
    End Function

    Private Function Failed(ByVal ErrorCode As Integer) As Object
        Return New With {.ResponseStatus = "fail", .[Error] = New With {.ErrorCode = ErrorCode}}
    End Function
End Module
