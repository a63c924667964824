' Runs a window that sits in the notification area and periodically sends this machine's details
' to a web API for the logged-in user. On load it copies the saved interval and auto-login flag
' from LogInUserInfo into the controls, then closes the login form held in LoginForm. Timer1
' counts ticks against the interval text box and calls CallAPI when the count reaches it. The
' button and the menu item call the same function and report its result. Closing the window only
' hides it, and the two exit commands end the process.
Imports System.Net
Public Class FrmMain

    Public LoginForm As Form
    ''' <summary>
    ''' Number of Timer1 ticks since the last automatic call. It is reset to zero each time CallAPI
    ''' fires.
    ''' </summary>
    Dim ElapsedTicks As Integer = 0
    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' A saved interval that is not numeric falls back to 15.
        If IsNumeric(LogInUserInfo.TimerInterval) Then
            TxtInterval.Text = LogInUserInfo.TimerInterval
        Else
            TxtInterval.Text = "15"
        End If
        If LogInUserInfo.AutoLogin = 1 Then
            ChkAutoLogin.Checked = True
        Else
            ChkAutoLogin.Checked = False
        End If

        ' The caller must assign LoginForm before this form loads, because a Nothing value raises
        ' an exception here.
        LoginForm.Close()
    End Sub

    Private Sub BtnSaveInterval_Click(sender As Object, e As EventArgs) Handles BtnSaveInterval.Click
        Try
            Dim AppPath As String = System.Windows.Forms.Application.StartupPath
            If Not AppPath.EndsWith("\") Then
                AppPath = AppPath & "\"
            End If
            ' Settings are kept in Startup.ini next to the executable, in section "info1". Key "i"
            ' holds the interval text and key "auto" holds 1 or 0 for the auto-login box.
            Dim Ini As New IniFile(AppPath & "Startup.ini")
            Dim iAutoLogin As Short = 0
            If ChkAutoLogin.Checked Then
                iAutoLogin = 1
            Else
                iAutoLogin = 0
            End If
            Ini.WriteValue("info1", "i", TxtInterval.Text)
            Ini.WriteValue("info1", "auto", CStr(iAutoLogin))
            ' The interval is stored exactly as typed, with no numeric check. Timer1_Tick reads it
            ' through Val, so text that is not numeric counts as 0.
            LogInUserInfo.TimerInterval = TxtInterval.Text
            MessageBox.Show("Interval saved successfully")
        Catch ex As Exception
            ErrorLog(ex.ToString, "BtnSaveInterval_Click", "FrmMain", 1)
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            ' With interval "15", ticks that find ElapsedTicks at 0 through 14 only increment it.
            ' The tick that finds 15 resets the counter and calls the API, so a call happens every
            ' 16 ticks. The counter is reset before CallAPI runs, so a failed call is logged and
            ' the next cycle starts from zero.
            If ElapsedTicks >= Val(TxtInterval.Text) Then
                ElapsedTicks = 0
                CallAPI()

            Else
                ElapsedTicks += 1
            End If

        Catch ex As Exception
            ErrorLog(ex.ToString, "Timer1_Tick", "FrmMain", 2)
        End Try

    End Sub

    Private Function CallAPI() As Boolean
        Try
            Dim myAPICall As ClsCallWebAPI
            Dim host As IPHostEntry
            Dim machineName As String
            Dim note As String
            machineName = Dns.GetHostName
            host = Dns.GetHostEntry(machineName)

            ' This takes the first address that is not an IPv6 link-local, multicast or site-local
            ' address. First throws when no address qualifies, and that error reaches the caller.
            Dim localIP As String = host.AddressList.Where(Function(a) Not a.IsIPv6LinkLocal AndAlso Not a.IsIPv6Multicast AndAlso Not a.IsIPv6SiteLocal).First().ToString
            note = " pc name= " & Environment.MachineName & vbCrLf & " OS= " & Environment.OSVersion.ToString & vbCrLf & "UserDomainName= " & Environment.UserDomainName & vbCrLf & "Login User name= " & Environment.UserName & vbCrLf & " local ip=" & localIP

            myAPICall = New ClsCallWebAPI
            Application.DoEvents()
            Dim Result As String = ""
            ' The third argument is the user name followed by "(OLH)", the four-digit year, the
            ' two-digit month and the two-digit day, so it changes once per day.
            Result = myAPICall.AddIP(LogInUserInfo.LogInUserName, note, LogInUserInfo.LogInUserName & "(OLH)" & Date.Now.Year.ToString("0000") & Date.Now.Month.ToString("00") & Date.Now.Day.ToString("00"))
            Application.DoEvents()

            ' An empty reply becomes an exception carrying the client's ErrorText. Any other reply
            ' counts as success only if it is "ok" after trimming.
            If Trim(Result) = "" Then
                Me.Cursor = Cursors.Default
                Throw New Exception(myAPICall.ErrorText)
            End If

            If Trim(Result) = "ok" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' The exception is rethrown, so every caller must catch errors from this function.
            Throw ex
        End Try
    End Function

    Private Sub BtnCallAPIManual_Click(sender As Object, e As EventArgs) Handles BtnCallAPIManual.Click
        Try
            Dim B As Boolean = CallAPI()
            If B Then
                MessageBox.Show("IP updated successfully")
            Else
                MessageBox.Show("Error when try to update the IP")
            End If
        Catch ex As Exception
            ErrorLog(ex.ToString, "BtnCallAPIManual_Click", "FrmMain", 1)
        End Try
    End Sub

    Private Sub NotifyIcon1_DoubleClick(sender As Object, e As EventArgs) Handles NotifyIcon1.DoubleClick

        Try
            ' The window is restored only when it is minimized or normal. A maximized window is
            ' left as it is.
            If Me.WindowState = Windows.Forms.FormWindowState.Minimized Or Me.WindowState = Windows.Forms.FormWindowState.Normal Then
                Me.Visible = True
                Me.WindowState = Windows.Forms.FormWindowState.Normal
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                Me.Refresh()
            End If
        Catch ex As Exception
            MessageBox.Show("error")
        End Try
    End Sub

    Private Sub FrmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Every close request is cancelled and the window is hidden instead, so only the End
            ' statements stop the application.
            e.Cancel = True
            Me.WindowState = Windows.Forms.FormWindowState.Minimized
            Me.Visible = False

        Catch ex As Exception
            ErrorLog(ex.ToString, "FrmMain_FormClosing", "FrmMain", 1)
        End Try
    End Sub

    Private Sub FrmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub

    Private Sub ShowApplicationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowApplicationToolStripMenuItem.Click
        Me.Visible = True
        Me.WindowState = Windows.Forms.FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' End terminates the process at once without raising FormClosing, which would otherwise cancel
    ''' the close.
    ''' </summary>
    Private Sub MnuExit_Click(sender As Object, e As EventArgs) Handles MnuExit.Click
        End
    End Sub

    Private Sub MnuUpdateIP_Click(sender As Object, e As EventArgs) Handles MnuUpdateIP.Click
        Try
            Dim B As Boolean = CallAPI()
            If B Then
                MessageBox.Show("IP updated successfully")
            Else
                MessageBox.Show("Error when try to update the IP")
            End If
        Catch ex As Exception
            ErrorLog(ex.ToString, "MnuUpdateIP_Click", "FrmMain", 1)
        End Try
    End Sub

    Private Sub BtnExitApp_Click(sender As Object, e As EventArgs) Handles BtnExitApp.Click
        End
    End Sub

    Private Sub FrmMain_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick

    End Sub

    Private Sub FrmMain_Click(sender As Object, e As EventArgs) Handles Me.Click

    End Sub
End Class
