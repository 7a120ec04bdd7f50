Public Class Activation_Form

    Private Activated As Boolean = False

    ''' <summary>
    ''' The password is checked by the rule Form1_Load uses: its last character is a 1-based offset
    ''' into the encrypted serial, and its first 5 characters must equal the 5 found there.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim pass As String = TextBox2.Text
        Dim enc As String = EncryptString(TextBox1.Text, My.Application.Info.Title)
        Dim x As Integer

        If pass.Length >= 6 AndAlso Integer.TryParse(pass.Substring(pass.Length - 1, 1), x) AndAlso x >= 1 AndAlso x - 1 + 5 <= enc.Length Then
            If pass.Substring(0, 5) = enc.Substring(x - 1, 5) Then
                My.Settings.PassWord = pass
                My.Settings.Save()
                Activated = True
                Me.Close()
                Return
            End If
        End If
        MessageBox.Show("パスワードが違います", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ' Closing without a valid password ends the program (Form1_Load reads AvtiForm_Close).
    Private Sub Activation_Form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        AvtiForm_Close = Not Activated
    End Sub

End Class
