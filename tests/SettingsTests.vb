''' <summary>
''' What a verified log-in writes to Startup.ini, and what the next start reads back from it.
''' </summary>
Public Class SettingsTests
    Implements IClassFixture(Of SmsServiceFixture)

    Private Const Token As String = SmsServiceFixture.Token
    Private ReadOnly Service As SmsServiceFixture
    Private ReadOnly IniPath As String = IO.Path.Combine(Application.StartupPath, "Startup.ini")

    Public Sub New(ByVal Fixture As SmsServiceFixture)
        Service = Fixture
        PublicVar.Lang = "en"
        IO.File.Delete(IniPath)
    End Sub

    <Fact>
    Public Sub AVerifiedLogInIsReadBackAndSkipsTheCodeAtTheNextStart()
        Dim Login As New FrmLogin()
        Login.Show()
        Assert.Equal("FrmMain 15 True", WindowsShownBy(Sub()
                                               Control(Of TextBox)(Login, "TxtUserName").Text = Token
                                               Control(Of Button)(Login, "BtnLogin").PerformClick()
                                               Dim Numbers As ComboBox = Control(Of ComboBox)(Login, "CmbVerifyNumbers")
                                               Assert.Equal({"0500000001", "0500000002"}, Numbers.Items.Cast(Of String)())
                                               Numbers.SelectedIndex = 1
                                               ' BtnSendVerTo shows its reply in a message box, so the code is
                                               ' sent, and the code's panel shown, as it does.
                                               Call New ClsCallWebAPI().SendVerifyCode(Token, Numbers.Text, PublicVar.Lang)
                                               Control(Of Panel)(Login, "Panel3").Visible = True
                                               Control(Of TextBox)(Login, "TxtVerificationCode").Text = Service.CodeSentTo("0500000002")
                                               Control(Of Button)(Login, "BtnSendVerification").PerformClick()
                                           End Sub))
        Dim Ini As New IniFile(IniPath)
        Assert.Equal(Token, DecodeString(Ini.ReadValue("info1", "b"), PassToEncrypt))
        Assert.Equal("1", Ini.ReadValue("info1", "auto"))

        ' The interval as FrmMain's Save writes it (it confirms in a message box). The next start
        ' reads it back and opens the main window without a code.
        Ini.WriteValue("info1", "i", "20")
        PublicVar.LogInUserInfo = Nothing
        Dim Again As New FrmLogin()
        Assert.Equal("FrmMain 20 True", WindowsShownBy(Sub() Again.Show()))
        Assert.Equal(Token, PublicVar.LogInUserInfo.LogInUserName)
    End Sub

    <Fact>
    Public Sub WritingOneKeyKeepsTheOthers()
        Dim Ini As New IniFile(IniPath)
        Ini.WriteValue("info1", "b", "token")
        Ini.WriteValue("other", "i", "5")
        Ini.WriteValue("info1", "i", "15")
        Ini.WriteValue("INFO1", "B", "changed")
        Assert.Equal({"[info1]", "b=changed", "i=15", "[other]", "i=5"}, IO.File.ReadAllLines(IniPath))
        Assert.Equal("", Ini.ReadValue("info1", "auto"))
        Assert.Equal("", New IniFile(IniPath & ".missing").ReadValue("info1", "b"))
    End Sub

End Class
