''' <summary>
''' Popup form whose only code sets its width and height when it loads.
''' </summary>
Public Class PopupFrm

    Private Sub PopupFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 430
        Me.Height = 125
    End Sub

End Class
