<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnTickets = New System.Windows.Forms.Button()
        Me.btnLockTill = New System.Windows.Forms.Button()
        Me.btnCloseTill = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnTickets
        '
        Me.btnTickets.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTickets.Location = New System.Drawing.Point(12, 12)
        Me.btnTickets.Name = "btnTickets"
        Me.btnTickets.Size = New System.Drawing.Size(200, 60)
        Me.btnTickets.TabIndex = 0
        Me.btnTickets.Text = "Tickets"
        Me.btnTickets.UseVisualStyleBackColor = True
        '
        'btnLockTill
        '
        Me.btnLockTill.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLockTill.Location = New System.Drawing.Point(12, 78)
        Me.btnLockTill.Name = "btnLockTill"
        Me.btnLockTill.Size = New System.Drawing.Size(200, 60)
        Me.btnLockTill.TabIndex = 1
        Me.btnLockTill.Text = "Lock Till"
        Me.btnLockTill.UseVisualStyleBackColor = True
        '
        'btnCloseTill
        '
        Me.btnCloseTill.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseTill.Location = New System.Drawing.Point(12, 144)
        Me.btnCloseTill.Name = "btnCloseTill"
        Me.btnCloseTill.Size = New System.Drawing.Size(200, 60)
        Me.btnCloseTill.TabIndex = 2
        Me.btnCloseTill.Text = "Close Till"
        Me.btnCloseTill.UseVisualStyleBackColor = True
        '
        'MainFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(224, 216)
        Me.Controls.Add(Me.btnTickets)
        Me.Controls.Add(Me.btnLockTill)
        Me.Controls.Add(Me.btnCloseTill)
        Me.Name = "MainFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GamePOS"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnTickets As System.Windows.Forms.Button
    Friend WithEvents btnLockTill As System.Windows.Forms.Button
    Friend WithEvents btnCloseTill As System.Windows.Forms.Button
End Class
