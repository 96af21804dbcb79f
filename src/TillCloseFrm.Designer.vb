<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TillCloseFrm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TillCloseFrm))
        Me.BGWRFIDChangeDetector = New System.ComponentModel.BackgroundWorker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtClosingBalance = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRFIDID = New System.Windows.Forms.TextBox()
        Me.txtExpectedBalance = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtDateTransaction = New System.Windows.Forms.DateTimePicker()
        Me.btnPrintClosingReport = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BGWRFIDChangeDetector
        '
        Me.BGWRFIDChangeDetector.WorkerReportsProgress = True
        Me.BGWRFIDChangeDetector.WorkerSupportsCancellation = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Comic Sans MS", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(158, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(177, 38)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "TILL CLOSE"
        '
        'txtClosingBalance
        '
        Me.txtClosingBalance.Font = New System.Drawing.Font("Comic Sans MS", 20.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClosingBalance.Location = New System.Drawing.Point(198, 133)
        Me.txtClosingBalance.Name = "txtClosingBalance"
        Me.txtClosingBalance.Size = New System.Drawing.Size(235, 45)
        Me.txtClosingBalance.TabIndex = 15
        Me.txtClosingBalance.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(10, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(167, 29)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Closing Balance:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(83, 181)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(315, 29)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "SWIPE CARD TO CLOSE TILL"
        '
        'txtRFIDID
        '
        Me.txtRFIDID.Location = New System.Drawing.Point(220, 62)
        Me.txtRFIDID.Name = "txtRFIDID"
        Me.txtRFIDID.Size = New System.Drawing.Size(100, 20)
        Me.txtRFIDID.TabIndex = 18
        Me.txtRFIDID.Visible = False
        '
        'txtExpectedBalance
        '
        Me.txtExpectedBalance.Enabled = False
        Me.txtExpectedBalance.Font = New System.Drawing.Font("Comic Sans MS", 20.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExpectedBalance.Location = New System.Drawing.Point(198, 82)
        Me.txtExpectedBalance.Name = "txtExpectedBalance"
        Me.txtExpectedBalance.Size = New System.Drawing.Size(235, 45)
        Me.txtExpectedBalance.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(191, 29)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Expected Balance:"
        '
        'dtDateTransaction
        '
        Me.dtDateTransaction.Location = New System.Drawing.Point(15, 211)
        Me.dtDateTransaction.Name = "dtDateTransaction"
        Me.dtDateTransaction.Size = New System.Drawing.Size(200, 20)
        Me.dtDateTransaction.TabIndex = 21
        Me.dtDateTransaction.Visible = False
        '
        'btnPrintClosingReport
        '
        Me.btnPrintClosingReport.Location = New System.Drawing.Point(220, 208)
        Me.btnPrintClosingReport.Name = "btnPrintClosingReport"
        Me.btnPrintClosingReport.Size = New System.Drawing.Size(100, 23)
        Me.btnPrintClosingReport.TabIndex = 22
        Me.btnPrintClosingReport.Text = "Print Statement"
        Me.btnPrintClosingReport.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = My.Resources.Resources.LorrolixLOGO
        Me.PictureBox2.Location = New System.Drawing.Point(294, 228)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(141, 26)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 25
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.LorrolixSymbol
        Me.PictureBox1.Location = New System.Drawing.Point(9, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(66, 46)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label4.Location = New System.Drawing.Point(233, 238)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Powered by:"
        '
        'TillCloseFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = My.Resources.Resources.ColorBackground
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(445, 262)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnPrintClosingReport)
        Me.Controls.Add(Me.dtDateTransaction)
        Me.Controls.Add(Me.txtExpectedBalance)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtRFIDID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtClosingBalance)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "TillCloseFrm"
        Me.Opacity = 0.95R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Till Close"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BGWRFIDChangeDetector As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtClosingBalance As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRFIDID As System.Windows.Forms.TextBox
    Friend WithEvents txtExpectedBalance As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtDateTransaction As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnPrintClosingReport As Button
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label4 As Label
End Class
