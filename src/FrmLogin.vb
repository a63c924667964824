''' <summary>
''' Runs a three-step sign-in. The user name goes to a web API that returns the mobile numbers it
''' can verify. The user picks one number to receive a code, and the code is checked before FrmMain
''' opens. Panel2 and Panel3 are shown in turn at Panel1's location. Each step creates a new
''' ClsCallWebAPI and treats an empty reply as failure, showing its ErrorText. On success the name
''' is saved encoded in Startup.ini beside the executable. On load, that file lets auto-login skip
''' the steps. PublicVar.LogInUserInfo holds the shared state.
''' </summary>
Public Class FrmLogin
    Private Sub BtnLogin_Click(sender As Object, e As EventArgs) Handles BtnLogin.Click
        Try
            ' A blank or whitespace-only name is rejected before any network call. Messages follow
            ' PublicVar.Lang, and any value other than "en" gets the Arabic text.
            If Trim(TxtUserName.Text) = "" Then
                If PublicVar.Lang = "en" Then
                    MessageBox.Show("Please enter user name")
                Else
                    MessageBox.Show("الرجاء إدخال اسم المستخدم")
                End If
                TxtUserName.Focus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            Dim Objclt As ClsCallWebAPI = New ClsCallWebAPI()
            Dim Str As String = ""
            ' The reply is a comma-separated list of numbers. A blank reply is the only failure
            ' checked here, and the cause is read from ErrorText.
            Str = Objclt.GetVerifyMobileNumber(TxtUserName.Text, 1)
            If Trim(Str) = "" Then
                If PublicVar.Lang = "en" Then
                    MessageBox.Show("Error when try to log in, and the reason is " & vbCrLf & Objclt.ErrorText)
                Else
                    MessageBox.Show("حدث خطأ اثناء محاولة تسجيل الدخول, والسبب" & vbCrLf & Objclt.ErrorText)
                End If

                TxtUserName.Focus()
                Exit Sub
            End If
            ' The list is cleared first so numbers from an earlier lookup do not pile up when the
            ' button is pressed again.
            CmbVerifyNumbers.Items.Clear()
            ' For example, a reply of "0501,,abc,0502" adds two entries: the empty item is skipped
            ' and "abc" fails IsNumeric.
            Dim Arr() As String = Split(Str, ",")
            For I As Integer = 0 To Arr.Length - 1
                If Trim(Arr(I)) = "" Then Continue For
                If IsNumeric(Arr(I)) Then
                    CmbVerifyNumbers.Items.Add(Arr(I))
                End If
            Next
            Me.Cursor = Cursors.AppStarting
            ' Panel2 is moved onto Panel1's location so the number picker covers the name entry.
            Panel2.Visible = True
            Panel2.Location = Panel1.Location
            CmbVerifyNumbers.Focus()
            Me.Cursor = Cursors.AppStarting
        Catch ex As Exception
            Me.Cursor = Cursors.AppStarting
            ErrorLog(ex.ToString, "BtnLogin_Click", "FrmLogin", 1)
        Finally
            ' Finally also runs after Exit Sub, so every exit path ends with the default cursor,
            ' replacing the AppStarting cursor set earlier.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BtnSendVerTo_Click(sender As Object, e As EventArgs) Handles BtnSendVerTo.Click
        Try
            ' A list entry must be selected, but the number actually sent is read from the combo's
            ' Text.
            If CmbVerifyNumbers.SelectedIndex = -1 Then
                If PublicVar.Lang = "en" Then
                    MessageBox.Show("Please select mobile number to send verification on it")
                Else
                    MessageBox.Show("الرجاء إختار رقم لإرسال كود التحقق اليه ")
                End If
                CmbVerifyNumbers.Focus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            Dim Objclt As ClsCallWebAPI = New ClsCallWebAPI()
            ' DoEvents around the blocking call processes pending messages so the form can repaint
            ' while it waits.
            Application.DoEvents()
            Dim Str As String = ""
            Str = Objclt.SendVerifyCode(TxtUserName.Text, CmbVerifyNumbers.Text, PublicVar.Lang)
            Application.DoEvents()
            ' There are two failure checks: an empty reply, and a non-empty reply with
            ' IsThereIsError set. In both cases the code panel is not opened.
            If Trim(Str) = "" Then
                Me.Cursor = Cursors.AppStarting
                If PublicVar.Lang = "en" Then
                    MessageBox.Show(Objclt.ErrorText)
                Else
                    MessageBox.Show(Objclt.ErrorText)
                End If

                CmbVerifyNumbers.Focus()
                Exit Sub
            End If
            Me.Cursor = Cursors.AppStarting
            If Objclt.IsThereIsError Then
                MessageBox.Show(Objclt.ErrorText)
                Exit Sub
            End If
            ' The reply text is shown to the user as-is. The code box is then cleared and Panel3
            ' is placed on top for code entry.
            MessageBox.Show(Str)
            TxtVerificationCode.Text = ""
            Panel3.Visible = True
            Panel3.BringToFront()
            Panel3.Location = Panel1.Location
            TxtVerificationCode.Focus()
            Me.Cursor = Cursors.AppStarting
        Catch ex As Exception
            Me.Cursor = Cursors.AppStarting
            ErrorLog(ex.ToString, "BtnSendVerTo_Click", "FrmLogin", 1)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Closing only hides the panel. The typed code, the chosen number and the list stay, so the
    ''' user can return to the previous step.
    ''' </summary>
    Private Sub BtnCloseVerification_Click(sender As Object, e As EventArgs) Handles BtnCloseVerification.Click
        Panel3.Visible = False
    End Sub

    ''' <summary>
    ''' Hiding Panel2 returns the user to name entry without clearing the loaded numbers.
    ''' </summary>
    Private Sub BtnCloseSendVer_Click(sender As Object, e As EventArgs) Handles BtnCloseSendVer.Click
        Panel2.Visible = False
    End Sub

    Private Sub BtnSendVerification_Click(sender As Object, e As EventArgs) Handles BtnSendVerification.Click
        Try
            If Trim(TxtVerificationCode.Text) = "" Then
                If PublicVar.Lang = "en" Then
                    MessageBox.Show("Please enter the received verification code")
                Else
                    MessageBox.Show("الرجاء إدخال كود التحقق المرسل الى الجوال ")
                End If
                TxtVerificationCode.Focus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            Dim Objclt As ClsCallWebAPI = New ClsCallWebAPI()
            Application.DoEvents()
            Dim Str As String = ""
            ' The user name and number are read again from the controls, so they must still match
            ' the ones the code was sent for.
            Str = Objclt.CheckIfVerificationIsCorrect(TxtUserName.Text, CmbVerifyNumbers.Text, PublicVar.Lang, TxtVerificationCode.Text)
            Application.DoEvents()
            If Trim(Str) = "" Then
                Me.Cursor = Cursors.AppStarting
                If PublicVar.Lang = "en" Then
                    MessageBox.Show(Objclt.ErrorText)
                Else
                    MessageBox.Show(Objclt.ErrorText)
                End If
                TxtVerificationCode.Focus()
                Exit Sub
            End If
            ' From here the login is accepted. The form hides before the modal main form opens.
            PublicVar.LogInUserInfo.LogInUserName = TxtUserName.Text
            Application.DoEvents()
            Me.Cursor = Cursors.AppStarting
            Me.Hide()

            ' ********** Write User Info
            Dim LogInPath As String = Application.StartupPath
            ' A trailing separator is added so "Startup.ini" joins into a valid path.
            If Not LogInPath.EndsWith("\") Then
                LogInPath = LogInPath + "\"
            End If
            If IO.File.Exists(LogInPath & "Startup.ini") Then
                Dim ObjUser1 As New IniFile(LogInPath & "Startup.ini")
                ObjUser1.WriteValue("info1", "b", EncodeString(TxtUserName.Text, PassToEncrypt))
                ' AutoLogin -1 means no auto setting was found at load. The first successful login
                ' then turns auto-login on and saves "auto" as 1. An explicit 0 read from the file
                ' is left unchanged.
                If PublicVar.LogInUserInfo.AutoLogin = -1 Then
                    ObjUser1.WriteValue("info1", "auto", 1)
                    PublicVar.LogInUserInfo.AutoLogin = 1
                End If
                PublicVar.LogInUserInfo.LogInUserName = TxtUserName.Text

            Else
                ' A new file also gets the interval "15", which is copied into TimerInterval so
                ' the file and memory agree.
                Dim ObjUser1 As New IniFile(LogInPath & "Startup.ini")
                ObjUser1.WriteValue("info1", "b", EncodeString(TxtUserName.Text, PassToEncrypt))
                ObjUser1.WriteValue("info1", "i", "15")
                If PublicVar.LogInUserInfo.AutoLogin = -1 Then
                    ObjUser1.WriteValue("info1", "auto", 1)
                    PublicVar.LogInUserInfo.AutoLogin = 1
                End If
                PublicVar.LogInUserInfo.LogInUserName = TxtUserName.Text
                PublicVar.LogInUserInfo.TimerInterval = "15"
            End If
            Me.Cursor = Cursors.AppStarting
            Dim frm As New FrmMain
            frm.LoginForm = Me
            ' ShowDialog blocks until the main form closes, and this form stays hidden meanwhile.
            frm.ShowDialog()
        Catch ex As Exception
            Me.Cursor = Cursors.AppStarting
            ErrorLog(ex.ToString, "BtnSendVerification_Click", "FrmLogin", 1)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FrmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim LogInPath As String = Application.StartupPath
            If Not LogInPath.EndsWith("\") Then
                LogInPath = LogInPath + "\"
            End If
            If IO.File.Exists(LogInPath & "Startup.ini") Then
                Dim ObjUser As New IniFile(LogInPath & "Startup.ini")
                ' Reads the saved token, timer interval and auto-login flag.
                Dim LogInUserName As String = DecodeString(ObjUser.ReadValue("info1", "b"), PassToEncrypt)
                Dim TimerInterval As String = ObjUser.ReadValue("info1", "i")
                Dim AutoLogin As String = ObjUser.ReadValue("info1", "auto")
                TxtUserName.Text = LogInUserName
                PublicVar.LogInUserInfo.LogInUserName = LogInUserName
                PublicVar.LogInUserInfo.TimerInterval = TimerInterval
                ' The mapping is: a missing or blank "auto" gives -1, "1" gives 1, and any other
                ' value gives 0. Only 1 allows the sign-in steps to be skipped.
                If AutoLogin.Trim = "" Then
                    PublicVar.LogInUserInfo.AutoLogin = -1
                Else
                    If AutoLogin.Trim = "1" Then
                        PublicVar.LogInUserInfo.AutoLogin = 1
                    Else
                        PublicVar.LogInUserInfo.AutoLogin = 0
                    End If
                End If

                ' Auto-login needs both a non-blank decoded name and the flag set to 1. The main
                ' form is shown modally, and this form closes once it returns.
                If Not PublicVar.LogInUserInfo.LogInUserName.Trim = "" And PublicVar.LogInUserInfo.AutoLogin = 1 Then
                    Me.Cursor = Cursors.AppStarting
                    Dim frm As New FrmMain
                    frm.LoginForm = Me
                    frm.ShowDialog()
                    Me.Close()
                End If
            Else
                ' Without the file, -1 marks a first run, so a later successful login turns
                ' auto-login on.
                PublicVar.LogInUserInfo.AutoLogin = -1
            End If
        Catch ex As Exception
            ' Errors during load are logged rather than shown to the user.
            ErrorLog(ex.ToString, "FrmLogin_Load", "FrmLogin", 1)
        End Try
    End Sub

    Private Sub FrmLogin_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub FrmLogin_Enter(sender As Object, e As EventArgs) Handles Me.Enter

    End Sub

    Private Sub FrmLogin_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus

    End Sub
End Class
