''' <summary>
''' A login dialog that trades credentials with its caller through public fields. The caller may
''' preset Email, Password, IsInvalid and IsRemembered, which Load copies into the controls. After
''' the form closes, the caller reads the entered values and IsCancel. Login closes the form only
''' when validation passes; otherwise the failing label turns red until either text box changes.
''' </summary>
Public Class LoginForm

    Public Email As String = String.Empty
    Public Password As String = String.Empty
    Public IsInvalid As Boolean = False
    Public IsCancel As Boolean = False
    Public IsRemembered As Boolean = False

    Private Sub xLoginButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xLoginButton.Click
        ' These fields are overwritten even when validation fails, so a later Cancel still leaves
        ' the last attempted entries.
        Email = xEmailTextBox.Text
        Password = xPasswordTextBox.Text
        ' The email must be exactly "guest" or contain "@", so "bob" fails and "a@b" passes; the
        ' password is checked only after that.
        If String.IsNullOrEmpty(Email) OrElse (Email <> "guest" AndAlso Not Email.Contains("@")) Then
            xEmailLabel.ForeColor = Drawing.Color.Red
        ElseIf String.IsNullOrEmpty(Password) Then
            xPasswordLabel.ForeColor = Drawing.Color.Red
        Else
            ' The remember choice is saved only on a successful login; Cancel keeps the preset
            ' value.
            IsRemembered = xRememberCheckBox.Checked
            Me.Close()
        End If
    End Sub

    Private Sub xCancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xCancelButton.Click
        IsCancel = True
        Me.Close()
    End Sub

    Private Sub xEmailTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xEmailTextBox.TextChanged, _
                                                                                                                xPasswordTextBox.TextChanged
        ' Editing either box resets both labels.
        xEmailLabel.ForeColor = Drawing.Color.Black
        xPasswordLabel.ForeColor = Drawing.Color.Black
    End Sub

    Private Sub LoginForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        xInvalidLabel.Visible = IsInvalid
        xRememberCheckBox.Checked = IsRemembered
        xEmailTextBox.Text = Email
        xPasswordTextBox.Text = Password
    End Sub
End Class
