''' <summary>
''' Values shared by the forms and ClsCallWebAPI, and the helpers that keep Startup.ini and the
''' error log.
''' </summary>
Public Module PublicVar
    ' "en" gives English messages, anything else Arabic; it is also sent to the service as siteLang.
    Public Lang As String = "en"
    Public LogInUserInfo As UserInfo
    ' The key that the bearer token is encoded with in Startup.ini.
    Public PassToEncrypt As String = "TorteNo(OLH)"

    Public Structure UserInfo
        Public LogInUserName As String
        ' Timer ticks between two IP updates, as text, such as "15".
        Public TimerInterval As String
        ' -1 no stored flag, 0 off, 1 on.
        Public AutoLogin As Integer
    End Structure

    ''' <summary>
    ''' Each UTF-8 byte is XORed with the key's bytes in turn, and the result written as Base64:
    ''' one line of INI-safe text that DecodeString turns back with the same key.
    ''' </summary>
    Public Function EncodeString(ByVal Value As String, ByVal Key As String) As String
        Return Convert.ToBase64String(XorWithKey(Text.Encoding.UTF8.GetBytes(Value), Key))
    End Function

    Public Function DecodeString(ByVal Value As String, ByVal Key As String) As String
        Return Text.Encoding.UTF8.GetString(XorWithKey(Convert.FromBase64String(Value), Key))
    End Function

    Private Function XorWithKey(ByVal Data As Byte(), ByVal Key As String) As Byte()
        Dim KeyBytes As Byte() = Text.Encoding.UTF8.GetBytes(Key)
        For I As Integer = 0 To Data.Length - 1
            Data(I) = Data(I) Xor KeyBytes(I Mod KeyBytes.Length)
        Next
        Return Data
    End Function

    ''' <summary>
    ''' Appends a dated entry to ErrorLog.txt beside the program. ErrorType 1 comes from a user's
    ''' click or the start and is also shown; 2 comes from the timer and is only logged.
    ''' </summary>
    Public Sub ErrorLog(ByVal ErrorText As String, ByVal ProcedureName As String, ByVal FormName As String, ByVal ErrorType As Integer)
        IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "ErrorLog.txt"), Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & FormName & "." & ProcedureName & vbNewLine & ErrorText & vbNewLine & vbNewLine)
        If ErrorType = 1 Then
            MessageBox.Show(ErrorText)
        End If
    End Sub
End Module
