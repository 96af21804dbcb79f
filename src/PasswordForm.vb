Public Class PasswordForm
    Inherits Form
    Public Property SecretPassword As String
    Dim IBox As New TextBox
    Public Sub New(TextToShow)
        'code to design the form goes here 


        'controls on the form
        'make the form the size you want it, the control sizes and locations are in relation to the actual form


        'label
        Me.Size = New Size(320, 100)
        Dim TextPoint As New Point(10, 20)
        Dim l As New Label
        l.Text = TextToShow
        l.Location = TextPoint
        l.Width = 300
        l.BackColor = Color.Transparent
        Me.Controls.Add(l)

        Me.Text = "***PASSWORD REQUIRED***"
        Me.BackgroundImage = My.Resources.ColorBackground
        Me.BackgroundImageLayout = ImageLayout.Stretch
        Me.Icon = SplashFrm.Icon
        'textbox1
        AddHandler IBox.KeyDown, AddressOf TextBox1_KeyDown
        Dim textbox1Point As New Point(10, 40)
        IBox.Location = textbox1Point
        IBox.Width = 300
        IBox.PasswordChar = "*"
        Me.Controls.Add(IBox)
        IBox.BringToFront()

        'button1,
        Dim b As New Button
        AddHandler b.Click, AddressOf Submitbtn_Pressed

        Dim buttonPoint As New Point(10, 70) 'where to place the button 
        b.Location = buttonPoint
        b.Text = "Submit"
        Me.Controls.Add(b)
        b.BringToFront()
        ' With no border, the title text set above is not shown and there is no close box.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' ShowDialog blocks here, so New returns only after the dialog closes, and callers read
        ' SecretPassword right after construction. It stays Nothing if the form closes without
        ' Enter or Submit.
        Me.ShowDialog()

    End Sub
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Try
                Me.SecretPassword = sender.text
                ' The password is stored before Close, which ends the modal dialog and lets
                ' ShowDialog return.
                Me.Close()
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub Submitbtn_Pressed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.SecretPassword = IBox.Text
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub

End Class
