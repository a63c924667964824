''' <summary>
''' The jobs that go through ClsCallWebAPI, as the forms call it, against the stand-in.
''' </summary>
Public Class ServiceTests
    Implements IClassFixture(Of SmsServiceFixture)

    Private Const Token As String = SmsServiceFixture.Token
    Private ReadOnly Service As SmsServiceFixture

    ''' <summary>
    ''' xUnit builds a new instance for each test, and Lang lives in a shared module, so it is set
    ''' back to "en" here after the language test leaves it at "ar".
    ''' </summary>
    Public Sub New(ByVal Fixture As SmsServiceFixture)
        Service = Fixture
        PublicVar.Lang = "en"
    End Sub

    <Fact>
    Public Sub LogInListsTheAccountsNumbers()
        Assert.Equal("0500000001,0500000002", New ClsCallWebAPI().GetVerifyMobileNumber(Token, 1))
    End Sub

    <Fact>
    Public Sub TheSentCodePassesAndAWrongOneFails()
        Dim Api As New ClsCallWebAPI()
        Assert.Equal("Verification code is sent successfully to mobile number", Api.SendVerifyCode(Token, "0500000001", PublicVar.Lang))
        Dim Code As String = Service.CodeSentTo("0500000001")

        Assert.Equal("", Api.CheckIfVerificationIsCorrect(Token, "0500000001", PublicVar.Lang, "x" & Code))
        Assert.True(Api.IsThereIsError)
        Assert.Contains("error is  202", Api.ErrorText)

        Assert.NotEqual("", Api.CheckIfVerificationIsCorrect(Token, "0500000001", PublicVar.Lang, Code))
        Assert.False(Api.IsThereIsError)
    End Sub

    <Fact>
    Public Sub UpdateIPRegistersTheAddressWithFrmMainsKey()
        PublicVar.LogInUserInfo.LogInUserName = Token
        Using Main As New FrmMain()
            Assert.True(Run(Main, "CallAPI"))
        End Using
        Assert.StartsWith("IP 127.0.0.1 recorded for " & Token & ", note:  pc name= ", Service.NextLine())
    End Sub

    <Fact>
    Public Sub TheTimerUpdatesTheIPOnceTheIntervalIsReachedAndOnlyLogsItsErrors()
        Dim Log As String = IO.Path.Combine(Application.StartupPath, "ErrorLog.txt")
        ' The log is cleared so that the check at the end sees only this test's entries.
        IO.File.Delete(Log)
        PublicVar.LogInUserInfo.LogInUserName = Token
        Using Main As New FrmMain()
            Control(Of TextBox)(Main, "TxtInterval").Text = "1"
            Dim Tick As Action = Sub() Run(Main, "Timer1_Tick", Main, EventArgs.Empty)
            Tick()
            ' With the interval at 1, the first tick sends nothing; NextLine(500) gives Nothing
            ' when no line arrives within 500 ms.
            Assert.Null(Service.NextLine(500))
            Tick()
            Assert.StartsWith("IP 127.0.0.1 recorded for " & Token, Service.NextLine())

            PublicVar.LogInUserInfo.LogInUserName = "no-such-token"
            ' The unknown token is refused, so two ticks reach the interval again. An empty result
            ' means no message box opened: timer errors are only logged.
            Assert.Equal("", WindowsShownBy(Sub()
                                                Tick()
                                                Tick()
                                            End Sub))
        End Using
        Assert.Contains("FrmMain.Timer1_Tick", IO.File.ReadAllText(Log))
    End Sub

    <Fact>
    Public Sub ARefusedRequestGivesTheServicesMessageInTheChosenLanguage()
        Dim Api As New ClsCallWebAPI()
        Assert.Equal("", Api.GetVerifyMobileNumber("no-such-token", 1))
        Assert.True(Api.IsThereIsError)
        Assert.Equal("Unknown token or wrong key", Api.ErrorText)

        PublicVar.Lang = "ar"
        Api.GetVerifyMobileNumber("no-such-token", 1)
        Assert.Equal("رمز غير معروف أو مفتاح خاطئ", Api.ErrorText)

        ' addIp.php refuses with plain text rather than JSON, and has no Arabic form, so the
        ' English text returns even with Lang still "ar".
        Assert.Equal("", Api.AddIP(Token, "note", "wrong key"))
        Assert.True(Api.IsThereIsError)
        Assert.Equal("Unknown token or wrong key", Api.ErrorText)
    End Sub

    <Fact>
    Public Sub URLEncodeEscapesAllButLettersAndDigits()
        ' Traced: space gives "+", "+" gives "%2B", "%" gives "%25".
        Assert.Equal("a+b%2Bc%25", New ClsCallWebAPI().URLEncode("a b+c%"))
    End Sub
End Class
