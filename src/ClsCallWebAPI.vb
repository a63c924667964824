' Wraps a remote SMS verification service that is reached through form-encoded POST requests. Each
' public operation first clears the error state and fetches the caller's public IP from the ip.php
' endpoint. It then builds a body whose ipKey field is the lowercase MD5 hex of a key joined with
' that IP, posts the body and parses the reply. Failures the service reports set IsThereIsError
' and ErrorText and return an empty string, while transport and parsing failures propagate as
' exceptions. User-facing text is chosen by whether PublicVar.Lang is "en".
Imports System.Data
Imports System.Web.Script.Serialization
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Net

Public Class ClsCallWebAPI
#Region "Variables Declare"
    Dim ApplicationType As Integer = 1
    Dim version As String = "2021.1.1.1"
    ''' <summary>
    ''' Endpoint names are appended directly to this base, so it must end with a slash; the
    ''' environment variable overrides the built-in default when it is set.
    ''' </summary>
    Dim ApiLink As String = If(Environment.GetEnvironmentVariable("SMS_API_LINK"), "https://api.smsgateway.example/")
    Dim AuthenticationKey As String = "AUTHENTICATION_KEY_PLACEHOLDER"
#End Region

    Public Sub New()
        IsThereIsError = False
    End Sub
#Region "Error Vars"
    ''' <summary>
    ''' Each public call resets this flag and ErrorText, so callers must check them after every call
    ''' because an empty return value can also mean success with no data.
    ''' </summary>
    Public Property IsThereIsError As Boolean
    ''' <summary>
    ''' Declared as Object because it receives values taken from the deserialized JSON as well as
    ''' plain strings.
    ''' </summary>
    Public Property ErrorText As Object
#End Region

#Region "Call Service"
    ''' <summary>
    ''' Posts MethodBody to ApiLink plus MethodName, writes the body as ASCII and reads the whole
    ''' reply with the system default encoding. Any failure is rethrown as a plain Exception whose
    ''' message is the original exception text followed by the method name.
    ''' </summary>
    Private Function CallService(ByVal MethodName As String, ByVal MethodBody As String) As String
        Dim _Result As String
        Try
            ' These ServicePointManager settings are process-wide, so they also affect every later
            ' request made in the application domain.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            ServicePointManager.Expect100Continue = True


            Dim _Request As System.Net.HttpWebRequest
            Dim _Reader As System.IO.StreamReader
            Dim _Writer As System.IO.StreamWriter
            _Request = System.Net.WebRequest.Create(ApiLink & MethodName)
            _Request.Method = "POST"
            _Request.ContentType = "application/x-www-form-urlencoded;charset=utf-8"

            ' This counts characters, and it equals the number of bytes written only while every
            ' character of the body is ASCII.
            _Request.ContentLength = MethodBody.Length
            _Writer = New System.IO.StreamWriter(_Request.GetRequestStream, System.Text.Encoding.ASCII)
            _Writer.Write(MethodBody)
            _Writer.Close()
            ' GetResponse throws a WebException for non-success HTTP statuses, and that exception
            ' ends up in the Catch below.
            _Reader = New System.IO.StreamReader(_Request.GetResponse.GetResponseStream, System.Text.Encoding.Default)
            _Result = _Reader.ReadToEnd
            _Reader.Close()
            Return _Result
        Catch ex As Exception
            Throw New Exception(ex.ToString() & vbNewLine & MethodName)
        End Try
    End Function
#End Region

#Region "Get Verify"
    ''' <summary>
    ''' On success, returns the values of the reply's Data member joined by commas; for example,
    ''' values "a" and "b" give "a,b".
    ''' </summary>
    Public Function GetVerifyMobileNumber(ByVal apiKey As String, ByVal GetOtpNumber As Integer) As String
        Dim Body As String = String.Empty
        Dim MobileNumbers As String = String.Empty

        Dim IPAddress As String
        Dim Note As String
        Dim FinalResult As String
        Try
            IsThereIsError = False
            ErrorText = ""

            ' The reply text is hashed exactly as received, so any whitespace or newline in it
            ' becomes part of the ipKey input.
            IPAddress = CallService("ip.php", "")

            Note = GenerateNote()

            Body = "apiKey=" + URLEncode(apiKey)
            Body = Body & "&getOtpNumber=" & GetOtpNumber
            ' GenerateKey yields apiKey, the fixed marker and the local date as yyyyMMdd, so the
            ' hash changes daily and the client and server must agree on the calendar day.
            Body = Body & "&ipKey=" & GetHash(GenerateKey(apiKey) & IPAddress).ToLower()

            FinalResult = CallService("checkUserVerify.php", Body)
            Dim jss As JavaScriptSerializer = New JavaScriptSerializer()
            Dim obj As Object = jss.Deserialize(Of Object)(FinalResult)

            ' JavaScriptSerializer turns JSON objects into dictionaries, and late binding lets
            ' them be indexed by key; a missing key throws, and that exception propagates.
            If obj("ResponseStatus") = "success" Then
                ' Iterating a deserialized JSON object yields key/value pairs, and late binding
                ' resolves item.value to their Value case-insensitively, so Data must be an object
                ' whose values are joined in enumeration order.
                For Each item In obj("Data")
                    ' A blank accumulator means no separator is needed yet, so a blank leading
                    ' value also leaves the next value without a comma.
                    If Trim(MobileNumbers) = "" Then
                        MobileNumbers = MobileNumbers & item.value
                    Else
                        MobileNumbers = MobileNumbers & "," & item.value
                    End If
                Next
                Return MobileNumbers
            Else
                IsThereIsError = True
                If PublicVar.Lang = "en" Then
                    ErrorText = obj("Error")("MessageEn")
                Else
                    ErrorText = obj("Error")("MessageAr")
                End If
                Return ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Uses a two-level status: the outer ResponseStatus covers the request and Data.ResponseStatus
    ''' covers the send itself. Either failure puts the service's ErrorCode into ErrorText.
    ''' </summary>
    Public Function SendVerifyCode(ByVal apiKey As String, ByVal MobileOTP As String, ByVal SiteLang As String) As String
        Dim Body As String = String.Empty
        Dim IPAddress As String
        Dim FinalResult As String
        Try
            IsThereIsError = False
            ErrorText = ""

            IPAddress = CallService("ip.php", "")

            Body = "apiKey=" + URLEncode(apiKey)
            Body = Body & "&requestId=6"
            ' SiteLang is appended without URLEncode, so callers must pass form-safe text.
            Body = Body & "&mobileOTP=" & URLEncode(MobileOTP)
            Body = Body & "&siteLang=" & SiteLang
            Body = Body & "&ipKey=" & GetHash(GenerateKey(apiKey) & IPAddress).ToLower()

            FinalResult = CallService("checkUserVerify.php", Body)
            Dim jss As JavaScriptSerializer = New JavaScriptSerializer()
            Dim obj As Object = jss.Deserialize(Of Object)(FinalResult)

            If obj("ResponseStatus") = "success" Then
                If obj("Data")("ResponseStatus") = "success" Then
                    If PublicVar.Lang = "en" Then
                        Return "Verification code is sent successfully to mobile number"
                    Else
                        Return "تم ارسال الكود بنجاح الى الرقم"
                    End If
                Else
                    IsThereIsError = True
                    If PublicVar.Lang = "en" Then
                        ErrorText = "Fail to send verification code and the error is  " & obj("Data")("Error")("ErrorCode") & vbNewLine & "Please contact with support about it"
                    Else
                        ErrorText = "حدث خطأ اثناء محاولة ارسال الكود ورقم الخطأ " & obj("Data")("Error")("ErrorCode") & vbNewLine & "الرجاء مراجعة الدعم الفني حول هذا الخطأ"
                    End If
                End If
                Return ""
            Else
                IsThereIsError = True
                If PublicVar.Lang = "en" Then
                    ErrorText = "Fail to send verification code and the error is  " & obj("Error")("ErrorCode") & vbNewLine & "Please contact with support about it"
                Else
                    ErrorText = "حدث خطأ اثناء محاولة ارسال الكود ورقم الخطأ " & obj("Error")("ErrorCode") & vbNewLine & "الرجاء مراجعة الدعم الفني حول هذا الخطأ"
                End If
                Return ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends the same fields as SendVerifyCode plus the code to check, and reads the same two-level
    ''' status.
    ''' </summary>
    Public Function CheckIfVerificationIsCorrect(ByVal apiKey As String, ByVal MobileOTP As String, ByVal SiteLang As String, ByVal OTPNumber As String) As String
        Dim Body As String = String.Empty
        Dim IPAddress As String
        Dim FinalResult As String
        Try
            IsThereIsError = False
            ErrorText = ""

            IPAddress = CallService("ip.php", "")

            Body = "apiKey=" + URLEncode(apiKey)
            Body = Body & "&requestId=6"
            Body = Body & "&mobileOTP=" & URLEncode(MobileOTP)
            Body = Body & "&siteLang=" & SiteLang
            ' OTPNumber is trimmed but not URL-encoded, so it must already be form-safe, such as
            ' plain digits.
            Body = Body & "&OTPNumber=" & Trim(OTPNumber)
            Body = Body & "&ipKey=" & GetHash(GenerateKey(apiKey) & IPAddress).ToLower()

            FinalResult = CallService("checkUserVerify.php", Body)
            Dim jss As JavaScriptSerializer = New JavaScriptSerializer()
            Dim obj As Object = jss.Deserialize(Of Object)(FinalResult)

            If obj("ResponseStatus") = "success" Then
                If obj("Data")("ResponseStatus") = "success" Then
                    If PublicVar.Lang = "en" Then
                        Return "Verification code is sent successfully to mobile number"
                    Else
                        Return "تم ارسال الكود بنجاح الى الرقم"
                    End If
                Else
                    IsThereIsError = True
                    If PublicVar.Lang = "en" Then
                        ErrorText = "Fail to verify verification code and the error is  " & obj("Data")("Error")("ErrorCode") & vbNewLine & "Please contact with support about it"
                    Else
                        ErrorText = "حدث خطأ اثناء محاولة التحقق من  الكود ورقم الخطأ " & obj("Data")("Error")("ErrorCode") & vbNewLine & "الرجاء مراجعة الدعم الفني حول هذا الخطأ"
                    End If
                End If
                Return ""
            Else
                IsThereIsError = True
                If PublicVar.Lang = "en" Then
                    ErrorText = "Fail to verify verification code and the error is  " & obj("Error")("ErrorCode") & vbNewLine & "Please contact with support about it"
                Else
                    ErrorText = "حدث خطأ اثناء محاولة التحقق من الكود ورقم الخطأ " & obj("Error")("ErrorCode") & vbNewLine & "الرجاء مراجعة الدعم الفني حول هذا الخطأ"
                End If
                Return ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#Region "Add IP to authentication"
    ''' <summary>
    ''' Unlike the verify calls, the ipKey here hashes the caller-supplied key with the IP. The
    ''' reply is plain text rather than JSON. No return type is declared, so the result is an
    ''' Object.
    ''' </summary>
    Public Function AddIP(ByVal apiKey As String, ByVal note As String, ByVal key As String)
        Dim Body As String = String.Empty

        Dim IPAddress As String
        Dim FinalResult As String
        Try
            IsThereIsError = False
            ErrorText = ""
            IPAddress = CallService("ip.php", "")

            Body = "apiKey=" + URLEncode(apiKey)
            Body = Body & "&note=" + URLEncode(note)
            Body = Body & "&ipKey=" & GetHash(key & IPAddress).ToLower()


            FinalResult = CallService("addIp.php", Body)

            ' A trimmed reply of "3" is the only success case; any other text is stored verbatim
            ' as ErrorText.
            Select Case Trim(FinalResult)
                Case "3" 'Done
                    Return "ok"
                Case Else
                    IsThereIsError = True
                    ErrorText = FinalResult
                    Return ""
            End Select

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Encode data"
    ''' <summary>
    ''' Form-encodes characters 0 to 255 and leaves letters and digits unchanged. Percent and plus
    ''' are first swapped for Chr(1) and Chr(2), so the escapes added later, which themselves
    ''' contain percent signs, are not escaped again. Tracing "a b%": the percent becomes Chr(1),
    ''' then "%25", and the space becomes "+", giving "a+b%25". Characters above 255 pass through
    ''' unchanged.
    ''' </summary>
    Function URLEncode(ByVal EncodeStr As String) As String
        Dim Idx As Integer
        Dim TmpStr As String
        TmpStr = EncodeStr
        TmpStr = Replace(TmpStr, "%", Chr(1))
        TmpStr = Replace(TmpStr, "+", Chr(2))
        For Idx = 0 To 255
            Select Case Idx
                ' Skipping percent and plus here keeps the "%" and "+" produced by earlier passes
                ' intact.
                Case Asc("%"), Asc("+"), 48 To 57, 65 To 90, 97 To 122
                    'do nothing
                Case 1
                    TmpStr = Replace(TmpStr, Chr(Idx), "%25")
                Case 2
                    TmpStr = Replace(TmpStr, Chr(Idx), "%2B")
                Case Asc(" ")
                    TmpStr = Replace(TmpStr, Chr(Idx), "+")
                ' Pads single-digit hex codes, so Chr(10) becomes "%0A" rather than "%A".
                Case 3 To 15
                    TmpStr = Replace(TmpStr, Chr(Idx), "%0" & Hex(Idx))
                Case Else
                    TmpStr = Replace(TmpStr, Chr(Idx), "%" & Hex(Idx))
            End Select
        Next Idx
        Return TmpStr
    End Function
    Private Function ConvertToUnicode(ByVal val As String) As String
        Dim tmp_res As String = String.Empty
        For x As Integer = 0 To val.Length - 1
            tmp_res = tmp_res & ConvertToUnicode(Convert.ToChar(val.Substring(x, 1)))
        Next
        Return tmp_res
    End Function
    Private Function ConvertToUnicode(ByVal ch As Char) As String
        Dim tmp_uniEncoding As New UnicodeEncoding
        Dim tmp_uniBytes() As Byte = tmp_uniEncoding.GetBytes(Convert.ToString(ch))
        Return fourDigits(tmp_uniBytes(1).ToString("X") & tmp_uniBytes(0).ToString("X2"))
    End Function
    Private Function fourDigits(ByVal val As String) As String
        Dim res As String = String.Empty
        Select Case val.Length
            Case 1
                res = "000" & val
            Case 2
                res = "00" & val
            Case 3
                res = "0" & val
            Case 4
                res = val
        End Select
        Return res
    End Function
    ''' <summary>
    ''' Hashes the UTF-8 bytes of the input and returns 32 uppercase hex characters; callers
    ''' lowercase the result.
    ''' </summary>
    Public Shared Function GetHash(theInput As String) As String

        Using hasher As MD5 = MD5.Create()    ' create hash object
            ' Convert to byte array and get hash
            Dim dbytes As Byte() = hasher.ComputeHash(Encoding.UTF8.GetBytes(theInput))

            ' sb to create string from bytes
            Dim sBuilder As New StringBuilder()

            ' convert byte data to hex string
            Dim n As Integer
            For n = 0 To dbytes.Length - 1
                sBuilder.Append(dbytes(n).ToString("X2"))
            Next n

            Return sBuilder.ToString()
        End Using
    End Function

#End Region

#Region "Generate your own key"
    ''' <summary>
    ''' Builds a multi-line description of the machine and the logged-in user. The local IP is the
    ''' first host address that is not IPv6 link-local, multicast or site-local; First throws if no
    ''' such address exists.
    ''' </summary>
    Private Function GenerateNote() As String
        Dim FinalResult As String
        Try
            Dim he As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName())

            Dim ipAddress As String = (From x In he.AddressList Where Not x.IsIPv6LinkLocal AndAlso Not x.IsIPv6Multicast AndAlso Not x.IsIPv6SiteLocal).First().ToString()

            Dim fullData As String = " pc name= " & Environment.MachineName & vbNewLine &
                " OS= " & System.Environment.OSVersion.ToString() & vbNewLine &
                 "UserDomainName= " & System.Environment.UserDomainName & vbNewLine &
                "Login User name= " & System.Environment.UserName & vbNewLine & " local ip=" & ipAddress
            FinalResult = fullData

        Catch ex As Exception
            Throw ex
        End Try
        Return FinalResult

    End Function
    Private Function GenerateKey(ByVal LogInUserName As String) As String
        ' Uses local time, so the key changes at local midnight.
        Return LogInUserName & "(OLH)" & Date.Now.Year.ToString("0000") & Date.Now.Month.ToString("00") & Date.Now.Day.ToString("00")
    End Function
#End Region


End Class
