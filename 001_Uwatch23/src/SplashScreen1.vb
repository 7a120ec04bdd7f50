Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ApplicationTitle.Text = My.Application.Info.Title & " " & My.Settings.ApplicationTitle
        Version.Text = String.Format("Version {0}.{1}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
    End Sub

    ''' <summary>
    ''' The splash screen runs on its own thread, so a call from the main form is marshalled to it.
    ''' </summary>
    Public Sub SetMessage(ByVal msg As String)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf SetMessage), msg)
        Else
            Message.Text = msg
            Message.Refresh()
        End If
    End Sub

End Class
