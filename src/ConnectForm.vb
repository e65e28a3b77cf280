''' <summary>
''' Dialog that copies a level id, edit key and live flag into public fields for the caller to read
''' once it closes. isCancel marks a cancel, and isError, if set before loading, shows an error
''' label.
''' </summary>
Public Class ConnectForm

#Region "Data"
    Public levelId As String = String.Empty
    Public editKey As String = String.Empty
    Public isLive As Boolean = False
    Public isCancel As Boolean = False
    Public isError As Boolean = False
#End Region

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub ConnectForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Me.isError Then
            Me.xErrorLabel.Visible = True
        End If

    End Sub
    Private Sub xConnectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xConnectButton.Click

        Dim valid As Boolean

        ' The fields are written before validation, so they hold the typed values even when the
        ' form stays open.
        Me.levelId = Me.xLevelTextBox.Text
        Me.editKey = Me.xEditTextBox.Text
        Me.isLive = Me.xLiveCheckBox.Checked

        ' Only the level id is required, and an empty edit key is accepted.
        valid = Not String.IsNullOrEmpty(Me.levelId)

        If valid = False Then
            ' The form stays open with the label in red so the user can retry.
            Me.xLevelLabel.ForeColor = Color.Red
        Else
            Me.Close()
        End If

    End Sub
    Private Sub xCancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xCancelButton.Click

        Me.isCancel = True
        Me.Close()

    End Sub
End Class
