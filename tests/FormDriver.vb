''' <summary>
''' Drives the program's forms as a user would, where no message box stands in the way.
''' </summary>
Public Module FormDriver
    Public Function Control(Of T As Control)(ByVal Owner As Form, ByVal Name As String) As T
        Return CType(Owner.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>
    ''' Calls a form's private procedure, such as an event handler.
    ''' </summary>
    Public Function Run(ByVal Owner As Form, ByVal Name As String, ParamArray Args As Object()) As Object
        Return Owner.GetType().GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Owner, Args)
    End Function

    ''' <summary>
    ''' Runs Action and names each window that it opened: FrmMain with what FrmMain_Load put in
    ''' the interval box and the auto log-in box, any other window (such as an error's message
    ''' box) by its text. FrmMain hides itself instead of closing, so its dialog is ended by
    ''' disposing it; the others are closed too, so that a failure doesn't wait for a click.
    ''' </summary>
    Public Function WindowsShownBy(ByVal Action As Action) As String
        Dim Seen As String = ""
        Dim Watch As New Timer With {.Interval = 100}
        AddHandler Watch.Tick, Sub()
                                   For Each Shown As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If TypeOf Shown Is FrmMain Then
                                           Seen &= "FrmMain " & Control(Of TextBox)(Shown, "TxtInterval").Text & " " & Control(Of CheckBox)(Shown, "ChkAutoLogin").Checked
                                       ElseIf Not TypeOf Shown Is FrmLogin Then
                                           Seen &= "window: " & Shown.Text
                                       Else
                                           Continue For
                                       End If
                                       Shown.Dispose()
                                   Next
                               End Sub
        Watch.Start()
        Try
            Action()
        Finally
            Watch.Dispose()
        End Try
        Return Seen
    End Function
End Module
