''' <summary>
''' Collects the size of a new level in a dialog: preset radio buttons map to fixed width and height
''' pairs, and the custom option enables a group box whose two text boxes supply them. Create stores
''' the size in the public fields and closes; cancel sets isCancel and leaves the sizes untouched.
''' </summary>
Public Class NewLevelForm
    Friend Caption As New AlignedLabel(ContentAlignment.TopLeft)

    ''' <summary>
    ''' Stays False unless the cancel button closes the form.
    ''' </summary>
    Public isCancel As Boolean = False
    Public levelWidth As Integer = 0
    Public levelHeight As Integer = 0

    ''' <summary>
    ''' Only the custom option enables the text-entry group box; every preset handler below disables
    ''' it again.
    ''' </summary>
    Private Sub xCustomRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles xCustomRadioButton.CheckedChanged
        Me.xCustomGroupBox.Enabled = True
    End Sub

    Private Sub xNormalRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles xWideRadioButton.CheckedChanged, xUltraRadioButton.CheckedChanged, xTallRadioButton.CheckedChanged, xSmallRadioButton.CheckedChanged, xNormalRadioButton.CheckedChanged, xMediumRadioButton.CheckedChanged, xLargeRadioButton.CheckedChanged, xGreatRadioButton.CheckedChanged
        Me.xCustomGroupBox.Enabled = False
    End Sub

    ''' <summary>
    ''' If no option is checked, the sizes keep their previous values, initially 0.
    ''' </summary>
    Private Sub xCreateButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles xCreateButton.Click
        If Me.xSmallRadioButton.Checked Then
            Me.levelWidth = 25
            Me.levelHeight = 25
        ElseIf Me.xMediumRadioButton.Checked Then
            Me.levelWidth = 50
            Me.levelHeight = 50
        ElseIf Me.xLargeRadioButton.Checked Then
            Me.levelWidth = 100
            Me.levelHeight = 100
        ElseIf Me.xNormalRadioButton.Checked Then
            Me.levelWidth = 200
            Me.levelHeight = 200
        ElseIf Me.xUltraRadioButton.Checked Then
            Me.levelWidth = 636
            Me.levelHeight = 50
        ElseIf Me.xGreatRadioButton.Checked Then
            Me.levelWidth = 400
            Me.levelHeight = 200
        ElseIf Me.xWideRadioButton.Checked Then
            Me.levelWidth = 400
            Me.levelHeight = 50
        ElseIf Me.xTallRadioButton.Checked Then
            Me.levelWidth = 100
            Me.levelHeight = 400
        ElseIf Me.xCustomRadioButton.Checked Then
            ' TryParse writes 0 for unparseable text, so "abc" gives a width of 0; no range check
            ' follows.
            Integer.TryParse(Me.xWidthTextBox.Text, Me.levelWidth)
            Integer.TryParse(Me.xHeightTextBox.Text, Me.levelHeight)
        End If
        Me.Close()
    End Sub

    Private Sub xCancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles xCancelButton.Click
        Me.isCancel = True
        Me.Close()
    End Sub
End Class
