''' <summary>
''' Yes/no popup sized on load: Yes or F1 closes it unchanged, while No or F2 clears
''' SplashFrm.RFIDIDWRITE and sets SplashFrm.RFIDWRITESTATUS to 3 before closing.
''' </summary>
Public Class PopupBtnFrm

    Private Sub PopupBtnFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 399
        Me.Height = 125
        ' KeyPreview lets the form's KeyUp handler see keys even while a button has focus.
        KeyPreview = True
        AddHandler Me.KeyUp, AddressOf KeyUpHandler
    End Sub

    Private Sub KeyUpHandler(ByVal o As Object, ByVal e As KeyEventArgs)
        e.SuppressKeyPress = True

        If e.KeyCode = Keys.F1 Then
            Me.Close()
            Exit Sub
        End If

        If e.KeyCode = Keys.F2 Then
            ' F2 answers No, as the No button does.
            SplashFrm.RFIDIDWRITE = ""
            SplashFrm.RFIDWRITESTATUS = 3
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Sub btnNo_Click(sender As Object, e As EventArgs) Handles btnNo.Click
        SplashFrm.RFIDIDWRITE = ""
        SplashFrm.RFIDWRITESTATUS = 3
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing here leaves both SplashFrm values as they were.
    ''' </summary>
    Private Sub btnYes_Click(sender As Object, e As EventArgs) Handles btnYes.Click
        Me.Close()
    End Sub
End Class
