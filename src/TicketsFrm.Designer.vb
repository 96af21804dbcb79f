<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TicketsFrm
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
        Me.BGWRFIDChangeDetector = New System.ComponentModel.BackgroundWorker()
        Me.tmrDBWrite = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtRFIDID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSerial = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCurrentBalance = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNewBonus = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNewBalance = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtExpiry = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDetails = New System.Windows.Forms.Label()
        Me.lblDetails = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GVCurrentSales = New System.Windows.Forms.DataGridView()
        Me.lblTotalAmount = New System.Windows.Forms.Button()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblTransactions = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnItemsAll = New System.Windows.Forms.Button()
        Me.btnItem1 = New System.Windows.Forms.Button()
        Me.btnItem2 = New System.Windows.Forms.Button()
        Me.btnItem3 = New System.Windows.Forms.Button()
        Me.btnItem4 = New System.Windows.Forms.Button()
        Me.btnItem5 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Item01 = New System.Windows.Forms.Panel()
        Me.lblItemName01 = New System.Windows.Forms.Label()
        Me.lblPrice01 = New System.Windows.Forms.Label()
        Me.Item02 = New System.Windows.Forms.Panel()
        Me.lblItemName02 = New System.Windows.Forms.Label()
        Me.lblPrice02 = New System.Windows.Forms.Label()
        Me.Item03 = New System.Windows.Forms.Panel()
        Me.lblItemName03 = New System.Windows.Forms.Label()
        Me.lblPrice03 = New System.Windows.Forms.Label()
        Me.Item04 = New System.Windows.Forms.Panel()
        Me.lblItemName04 = New System.Windows.Forms.Label()
        Me.lblPrice04 = New System.Windows.Forms.Label()
        Me.Item05 = New System.Windows.Forms.Panel()
        Me.lblItemName05 = New System.Windows.Forms.Label()
        Me.lblPrice05 = New System.Windows.Forms.Label()
        Me.Item06 = New System.Windows.Forms.Panel()
        Me.lblItemName06 = New System.Windows.Forms.Label()
        Me.lblPrice06 = New System.Windows.Forms.Label()
        Me.Item07 = New System.Windows.Forms.Panel()
        Me.lblItemName07 = New System.Windows.Forms.Label()
        Me.lblPrice07 = New System.Windows.Forms.Label()
        Me.Item08 = New System.Windows.Forms.Panel()
        Me.lblItemName08 = New System.Windows.Forms.Label()
        Me.lblPrice08 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnQty1 = New System.Windows.Forms.Button()
        Me.btnQty3 = New System.Windows.Forms.Button()
        Me.btnQty5 = New System.Windows.Forms.Button()
        Me.btnAmt0 = New System.Windows.Forms.Button()
        Me.btnPlus = New System.Windows.Forms.Button()
        Me.btnMinus = New System.Windows.Forms.Button()
        Me.btnCross = New System.Windows.Forms.Button()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.btnCardSale = New System.Windows.Forms.Button()
        Me.btnCashSales = New System.Windows.Forms.Button()
        Me.btnVoucher = New System.Windows.Forms.Button()
        Me.btnShowReport = New System.Windows.Forms.Button()
        Me.btnReprintTicket = New System.Windows.Forms.Button()
        CType(Me.GVCurrentSales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Item01.SuspendLayout()
        Me.Item02.SuspendLayout()
        Me.Item03.SuspendLayout()
        Me.Item04.SuspendLayout()
        Me.Item05.SuspendLayout()
        Me.Item06.SuspendLayout()
        Me.Item07.SuspendLayout()
        Me.Item08.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        Me.BGWRFIDChangeDetector.WorkerReportsProgress = True
        Me.BGWRFIDChangeDetector.WorkerSupportsCancellation = True
        Me.tmrDBWrite.Interval = 500
        Me.Panel1.Location = New System.Drawing.Point(340, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(634, 540)
        Me.Panel1.Visible = False
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.txtRFIDID)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtSerial)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCurrentBalance)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtNewBonus)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtNewBalance)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtExpiry)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtDetails)
        Me.GroupBox1.Controls.Add(Me.lblDetails)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 225)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Card"
        Me.Label17.Location = New System.Drawing.Point(8, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(95, 20)
        Me.Label17.Text = "RFID:"
        Me.txtRFIDID.Location = New System.Drawing.Point(105, 20)
        Me.txtRFIDID.Name = "txtRFIDID"
        Me.txtRFIDID.ReadOnly = True
        Me.txtRFIDID.Size = New System.Drawing.Size(205, 20)
        Me.txtRFIDID.TabIndex = 1
        Me.txtRFIDID.TabStop = False
        Me.Label1.Location = New System.Drawing.Point(8, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 20)
        Me.Label1.Text = "Serial:"
        Me.txtSerial.Location = New System.Drawing.Point(105, 44)
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.Size = New System.Drawing.Size(205, 20)
        Me.Label3.Location = New System.Drawing.Point(8, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 20)
        Me.Label3.Text = "Name:"
        Me.txtName.Location = New System.Drawing.Point(105, 66)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(205, 20)
        Me.Label4.Location = New System.Drawing.Point(8, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 20)
        Me.Label4.Text = "Balance:"
        Me.txtCurrentBalance.Location = New System.Drawing.Point(105, 88)
        Me.txtCurrentBalance.Name = "txtCurrentBalance"
        Me.txtCurrentBalance.Size = New System.Drawing.Size(205, 20)
        Me.Label5.Location = New System.Drawing.Point(8, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 20)
        Me.Label5.Text = "Bonus:"
        Me.txtNewBonus.Location = New System.Drawing.Point(105, 110)
        Me.txtNewBonus.Name = "txtNewBonus"
        Me.txtNewBonus.Size = New System.Drawing.Size(205, 20)
        Me.Label6.Location = New System.Drawing.Point(8, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 20)
        Me.Label6.Text = "New Balance:"
        Me.txtNewBalance.Location = New System.Drawing.Point(105, 132)
        Me.txtNewBalance.Name = "txtNewBalance"
        Me.txtNewBalance.Size = New System.Drawing.Size(205, 20)
        Me.Label7.Location = New System.Drawing.Point(8, 154)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 20)
        Me.Label7.Text = "Expiry:"
        Me.txtExpiry.Location = New System.Drawing.Point(105, 154)
        Me.txtExpiry.Name = "txtExpiry"
        Me.txtExpiry.Size = New System.Drawing.Size(205, 20)
        Me.Label10.Location = New System.Drawing.Point(8, 176)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 20)
        Me.Label10.Text = "Details:"
        Me.txtDetails.Location = New System.Drawing.Point(105, 176)
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Size = New System.Drawing.Size(205, 20)
        Me.lblDetails.Location = New System.Drawing.Point(8, 198)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(302, 20)
        Me.GroupBox2.Controls.Add(Me.GVCurrentSales)
        Me.GroupBox2.Controls.Add(Me.lblTotalAmount)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 235)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(320, 305)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.Text = "Sale"
        Me.GVCurrentSales.Location = New System.Drawing.Point(6, 19)
        Me.GVCurrentSales.Name = "GVCurrentSales"
        Me.GVCurrentSales.Size = New System.Drawing.Size(308, 235)
        Me.GVCurrentSales.TabIndex = 3
        Me.lblTotalAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblTotalAmount.Location = New System.Drawing.Point(6, 258)
        Me.lblTotalAmount.Name = "lblTotalAmount"
        Me.lblTotalAmount.Size = New System.Drawing.Size(308, 40)
        Me.lblTotalAmount.TabIndex = 4
        Me.lblTotalAmount.Text = "Total: 0"
        Me.lblTotal.Location = New System.Drawing.Point(10, 548)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(100, 20)
        Me.lblTotal.Text = "Transactions:"
        Me.lblTransactions.Location = New System.Drawing.Point(110, 548)
        Me.lblTransactions.Name = "lblTransactions"
        Me.lblTransactions.Size = New System.Drawing.Size(220, 20)
        Me.lblTransactions.Text = "0"
        Me.GroupBox4.Controls.Add(Me.btnItemsAll)
        Me.GroupBox4.Controls.Add(Me.btnItem1)
        Me.GroupBox4.Controls.Add(Me.btnItem2)
        Me.GroupBox4.Controls.Add(Me.btnItem3)
        Me.GroupBox4.Controls.Add(Me.btnItem4)
        Me.GroupBox4.Controls.Add(Me.btnItem5)
        Me.GroupBox4.Location = New System.Drawing.Point(340, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(634, 60)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.Text = "Categories"
        Me.btnItemsAll.Location = New System.Drawing.Point(6, 19)
        Me.btnItemsAll.Name = "btnItemsAll"
        Me.btnItemsAll.Size = New System.Drawing.Size(100, 35)
        Me.btnItemsAll.TabIndex = 6
        Me.btnItemsAll.Text = "All (X)"
        Me.btnItem1.Location = New System.Drawing.Point(110, 19)
        Me.btnItem1.Name = "btnItem1"
        Me.btnItem1.Size = New System.Drawing.Size(100, 35)
        Me.btnItem1.TabIndex = 7
        Me.btnItem1.Text = "Category A (A)"
        Me.btnItem2.Location = New System.Drawing.Point(214, 19)
        Me.btnItem2.Name = "btnItem2"
        Me.btnItem2.Size = New System.Drawing.Size(100, 35)
        Me.btnItem2.TabIndex = 8
        Me.btnItem2.Text = "Category B (B)"
        Me.btnItem3.Location = New System.Drawing.Point(318, 19)
        Me.btnItem3.Name = "btnItem3"
        Me.btnItem3.Size = New System.Drawing.Size(100, 35)
        Me.btnItem3.TabIndex = 9
        Me.btnItem3.Text = "Category C (C)"
        Me.btnItem4.Location = New System.Drawing.Point(422, 19)
        Me.btnItem4.Name = "btnItem4"
        Me.btnItem4.Size = New System.Drawing.Size(100, 35)
        Me.btnItem4.TabIndex = 10
        Me.btnItem4.Text = "Category D (D)"
        Me.btnItem5.Location = New System.Drawing.Point(526, 19)
        Me.btnItem5.Name = "btnItem5"
        Me.btnItem5.Size = New System.Drawing.Size(100, 35)
        Me.btnItem5.TabIndex = 11
        Me.btnItem5.Text = "Category E (E)"
        Me.GroupBox6.Controls.Add(Me.PictureBox1)
        Me.GroupBox6.Controls.Add(Me.Item01)
        Me.GroupBox6.Controls.Add(Me.Item02)
        Me.GroupBox6.Controls.Add(Me.Item03)
        Me.GroupBox6.Controls.Add(Me.Item04)
        Me.GroupBox6.Controls.Add(Me.Item05)
        Me.GroupBox6.Controls.Add(Me.Item06)
        Me.GroupBox6.Controls.Add(Me.Item07)
        Me.GroupBox6.Controls.Add(Me.Item08)
        Me.GroupBox6.Controls.Add(Me.PictureBox2)
        Me.GroupBox6.Location = New System.Drawing.Point(340, 70)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(634, 300)
        Me.GroupBox6.TabIndex = 12
        Me.GroupBox6.Text = "Items"
        Me.PictureBox1.BackColor = System.Drawing.Color.Silver
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(6, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 272)
        Me.Item01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Item01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Item01.Controls.Add(Me.lblItemName01)
        Me.Item01.Controls.Add(Me.lblPrice01)
        Me.Item01.Location = New System.Drawing.Point(52, 19)
        Me.Item01.Name = "Item01"
        Me.Item01.Size = New System.Drawing.Size(128, 133)
        Me.lblItemName01.BackColor = System.Drawing.Color.Transparent
        Me.lblItemName01.Location = New System.Drawing.Point(2, 2)
        Me.lblItemName01.Name = "lblItemName01"
        Me.lblItemName01.Size = New System.Drawing.Size(122, 36)
        Me.lblItemName01.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPrice01.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice01.Location = New System.Drawing.Point(2, 104)
        Me.lblPrice01.Name = "lblPrice01"
        Me.lblPrice01.Size = New System.Drawing.Size(122, 24)
        Me.lblPrice01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Item02.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Item02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Item02.Controls.Add(Me.lblItemName02)
        Me.Item02.Controls.Add(Me.lblPrice02)
        Me.Item02.Location = New System.Drawing.Point(186, 19)
        Me.Item02.Name = "Item02"
        Me.Item02.Size = New System.Drawing.Size(128, 133)
        Me.lblItemName02.BackColor = System.Drawing.Color.Transparent
        Me.lblItemName02.Location = New System.Drawing.Point(2, 2)
        Me.lblItemName02.Name = "lblItemName02"
        Me.lblItemName02.Size = New System.Drawing.Size(122, 36)
        Me.lblItemName02.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPrice02.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice02.Location = New System.Drawing.Point(2, 104)
        Me.lblPrice02.Name = "lblPrice02"
        Me.lblPrice02.Size = New System.Drawing.Size(122, 24)
        Me.lblPrice02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Item03.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Item03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Item03.Controls.Add(Me.lblItemName03)
        Me.Item03.Controls.Add(Me.lblPrice03)
        Me.Item03.Location = New System.Drawing.Point(320, 19)
        Me.Item03.Name = "Item03"
        Me.Item03.Size = New System.Drawing.Size(128, 133)
        Me.lblItemName03.BackColor = System.Drawing.Color.Transparent
        Me.lblItemName03.Location = New System.Drawing.Point(2, 2)
        Me.lblItemName03.Name = "lblItemName03"
        Me.lblItemName03.Size = New System.Drawing.Size(122, 36)
        Me.lblItemName03.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPrice03.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice03.Location = New System.Drawing.Point(2, 104)
        Me.lblPrice03.Name = "lblPrice03"
        Me.lblPrice03.Size = New System.Drawing.Size(122, 24)
        Me.lblPrice03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Item04.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Item04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Item04.Controls.Add(Me.lblItemName04)
        Me.Item04.Controls.Add(Me.lblPrice04)
        Me.Item04.Location = New System.Drawing.Point(454, 19)
        Me.Item04.Name = "Item04"
        Me.Item04.Size = New System.Drawing.Size(128, 133)
        Me.lblItemName04.BackColor = System.Drawing.Color.Transparent
        Me.lblItemName04.Location = New System.Drawing.Point(2, 2)
        Me.lblItemName04.Name = "lblItemName04"
        Me.lblItemName04.Size = New System.Drawing.Size(122, 36)
        Me.lblItemName04.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPrice04.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice04.Location = New System.Drawing.Point(2, 104)
        Me.lblPrice04.Name = "lblPrice04"
        Me.lblPrice04.Size = New System.Drawing.Size(122, 24)
        Me.lblPrice04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Item05.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Item05.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Item05.Controls.Add(Me.lblItemName05)
        Me.Item05.Controls.Add(Me.lblPrice05)
        Me.Item05.Location = New System.Drawing.Point(52, 158)
        Me.Item05.Name = "Item05"
        Me.Item05.Size = New System.Drawing.Size(128, 133)
        Me.lblItemName05.BackColor = System.Drawing.Color.Transparent
        Me.lblItemName05.Location = New System.Drawing.Point(2, 2)
        Me.lblItemName05.Name = "lblItemName05"
        Me.lblItemName05.Size = New System.Drawing.Size(122, 36)
        Me.lblItemName05.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPrice05.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice05.Location = New System.Drawing.Point(2, 104)
        Me.lblPrice05.Name = "lblPrice05"
        Me.lblPrice05.Size = New System.Drawing.Size(122, 24)
        Me.lblPrice05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Item06.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Item06.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Item06.Controls.Add(Me.lblItemName06)
        Me.Item06.Controls.Add(Me.lblPrice06)
        Me.Item06.Location = New System.Drawing.Point(186, 158)
        Me.Item06.Name = "Item06"
        Me.Item06.Size = New System.Drawing.Size(128, 133)
        Me.lblItemName06.BackColor = System.Drawing.Color.Transparent
        Me.lblItemName06.Location = New System.Drawing.Point(2, 2)
        Me.lblItemName06.Name = "lblItemName06"
        Me.lblItemName06.Size = New System.Drawing.Size(122, 36)
        Me.lblItemName06.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPrice06.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice06.Location = New System.Drawing.Point(2, 104)
        Me.lblPrice06.Name = "lblPrice06"
        Me.lblPrice06.Size = New System.Drawing.Size(122, 24)
        Me.lblPrice06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Item07.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Item07.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Item07.Controls.Add(Me.lblItemName07)
        Me.Item07.Controls.Add(Me.lblPrice07)
        Me.Item07.Location = New System.Drawing.Point(320, 158)
        Me.Item07.Name = "Item07"
        Me.Item07.Size = New System.Drawing.Size(128, 133)
        Me.lblItemName07.BackColor = System.Drawing.Color.Transparent
        Me.lblItemName07.Location = New System.Drawing.Point(2, 2)
        Me.lblItemName07.Name = "lblItemName07"
        Me.lblItemName07.Size = New System.Drawing.Size(122, 36)
        Me.lblItemName07.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPrice07.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice07.Location = New System.Drawing.Point(2, 104)
        Me.lblPrice07.Name = "lblPrice07"
        Me.lblPrice07.Size = New System.Drawing.Size(122, 24)
        Me.lblPrice07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Item08.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Item08.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Item08.Controls.Add(Me.lblItemName08)
        Me.Item08.Controls.Add(Me.lblPrice08)
        Me.Item08.Location = New System.Drawing.Point(454, 158)
        Me.Item08.Name = "Item08"
        Me.Item08.Size = New System.Drawing.Size(128, 133)
        Me.lblItemName08.BackColor = System.Drawing.Color.Transparent
        Me.lblItemName08.Location = New System.Drawing.Point(2, 2)
        Me.lblItemName08.Name = "lblItemName08"
        Me.lblItemName08.Size = New System.Drawing.Size(122, 36)
        Me.lblItemName08.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPrice08.BackColor = System.Drawing.Color.Transparent
        Me.lblPrice08.Location = New System.Drawing.Point(2, 104)
        Me.lblPrice08.Name = "lblPrice08"
        Me.lblPrice08.Size = New System.Drawing.Size(122, 24)
        Me.lblPrice08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PictureBox2.BackColor = System.Drawing.Color.Silver
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Location = New System.Drawing.Point(588, 19)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(40, 272)
        Me.GroupBox5.Controls.Add(Me.btnQty1)
        Me.GroupBox5.Controls.Add(Me.btnQty3)
        Me.GroupBox5.Controls.Add(Me.btnQty5)
        Me.GroupBox5.Controls.Add(Me.btnAmt0)
        Me.GroupBox5.Controls.Add(Me.btnPlus)
        Me.GroupBox5.Controls.Add(Me.btnMinus)
        Me.GroupBox5.Controls.Add(Me.btnCross)
        Me.GroupBox5.Controls.Add(Me.txtAmount)
        Me.GroupBox5.Location = New System.Drawing.Point(340, 375)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(634, 60)
        Me.GroupBox5.TabIndex = 13
        Me.GroupBox5.Text = "Quantity"
        Me.btnQty1.Location = New System.Drawing.Point(6, 19)
        Me.btnQty1.Name = "btnQty1"
        Me.btnQty1.Size = New System.Drawing.Size(70, 35)
        Me.btnQty1.TabIndex = 14
        Me.btnQty1.Text = "+1"
        Me.btnQty3.Location = New System.Drawing.Point(80, 19)
        Me.btnQty3.Name = "btnQty3"
        Me.btnQty3.Size = New System.Drawing.Size(70, 35)
        Me.btnQty3.TabIndex = 15
        Me.btnQty3.Text = "+3"
        Me.btnQty5.Location = New System.Drawing.Point(154, 19)
        Me.btnQty5.Name = "btnQty5"
        Me.btnQty5.Size = New System.Drawing.Size(70, 35)
        Me.btnQty5.TabIndex = 16
        Me.btnQty5.Text = "+5"
        Me.btnAmt0.Location = New System.Drawing.Point(228, 19)
        Me.btnAmt0.Name = "btnAmt0"
        Me.btnAmt0.Size = New System.Drawing.Size(70, 35)
        Me.btnAmt0.TabIndex = 17
        Me.btnAmt0.Text = "0"
        Me.btnPlus.Location = New System.Drawing.Point(302, 19)
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.Size = New System.Drawing.Size(70, 35)
        Me.btnPlus.TabIndex = 18
        Me.btnPlus.Text = "+"
        Me.btnMinus.Location = New System.Drawing.Point(376, 19)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(70, 35)
        Me.btnMinus.TabIndex = 19
        Me.btnMinus.Text = "-"
        Me.btnCross.Location = New System.Drawing.Point(450, 19)
        Me.btnCross.Name = "btnCross"
        Me.btnCross.Size = New System.Drawing.Size(70, 35)
        Me.btnCross.TabIndex = 20
        Me.btnCross.Text = "X"
        Me.txtAmount.Location = New System.Drawing.Point(528, 24)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtAmount.TabIndex = 21
        Me.txtAmount.Text = "0"
        Me.btnCardSale.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnCardSale.Location = New System.Drawing.Point(340, 445)
        Me.btnCardSale.Name = "btnCardSale"
        Me.btnCardSale.Size = New System.Drawing.Size(150, 50)
        Me.btnCardSale.TabIndex = 22
        Me.btnCardSale.Text = "Card Sale"
        Me.btnCashSales.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnCashSales.Location = New System.Drawing.Point(501, 445)
        Me.btnCashSales.Name = "btnCashSales"
        Me.btnCashSales.Size = New System.Drawing.Size(150, 50)
        Me.btnCashSales.TabIndex = 23
        Me.btnCashSales.Text = "Cash Sale"
        Me.btnVoucher.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnVoucher.Location = New System.Drawing.Point(662, 445)
        Me.btnVoucher.Name = "btnVoucher"
        Me.btnVoucher.Size = New System.Drawing.Size(150, 50)
        Me.btnVoucher.TabIndex = 24
        Me.btnVoucher.Text = "Voucher"
        Me.btnShowReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnShowReport.Location = New System.Drawing.Point(823, 445)
        Me.btnShowReport.Name = "btnShowReport"
        Me.btnShowReport.Size = New System.Drawing.Size(150, 50)
        Me.btnShowReport.TabIndex = 25
        Me.btnShowReport.Text = "Card Report"
        Me.btnReprintTicket.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnReprintTicket.Location = New System.Drawing.Point(340, 505)
        Me.btnReprintTicket.Name = "btnReprintTicket"
        Me.btnReprintTicket.Size = New System.Drawing.Size(150, 40)
        Me.btnReprintTicket.TabIndex = 26
        Me.btnReprintTicket.Text = "Reprint"
        Me.btnReprintTicket.Visible = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(984, 597)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.lblTransactions)
        Me.Controls.Add(Me.btnCardSale)
        Me.Controls.Add(Me.btnCashSales)
        Me.Controls.Add(Me.btnVoucher)
        Me.Controls.Add(Me.btnShowReport)
        Me.Controls.Add(Me.btnReprintTicket)
        Me.Name = "TicketsFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tickets"
        CType(Me.GVCurrentSales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.Item01.ResumeLayout(False)
        Me.Item02.ResumeLayout(False)
        Me.Item03.ResumeLayout(False)
        Me.Item04.ResumeLayout(False)
        Me.Item05.ResumeLayout(False)
        Me.Item06.ResumeLayout(False)
        Me.Item07.ResumeLayout(False)
        Me.Item08.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCardSale As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtRFIDID As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents BGWRFIDChangeDetector As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label10 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents btnQty1 As Button
    Friend WithEvents tmrDBWrite As Timer
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents GVCurrentSales As DataGridView
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents lblPrice01 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Item05 As Panel
    Friend WithEvents lblPrice05 As Label
    Friend WithEvents Item04 As Panel
    Friend WithEvents lblPrice04 As Label
    Friend WithEvents Item08 As Panel
    Friend WithEvents lblPrice08 As Label
    Friend WithEvents Item03 As Panel
    Friend WithEvents lblPrice03 As Label
    Friend WithEvents Item07 As Panel
    Friend WithEvents lblPrice07 As Label
    Friend WithEvents Item02 As Panel
    Friend WithEvents lblPrice02 As Label
    Friend WithEvents Item06 As Panel
    Friend WithEvents lblPrice06 As Label
    Friend WithEvents Item01 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblDetails As Label
    Friend WithEvents btnCashSales As Button
    Friend WithEvents txtNewBalance As Label
    Friend WithEvents txtCurrentBalance As Label
    Friend WithEvents txtSerial As Label
    Friend WithEvents txtName As Label
    Friend WithEvents txtExpiry As Label
    Friend WithEvents txtDetails As Label
    Friend WithEvents btnShowReport As Button
    Friend WithEvents lblTotalAmount As Button
    Friend WithEvents btnAmt0 As Button
    Friend WithEvents btnQty3 As Button
    Friend WithEvents btnQty5 As Button
    Friend WithEvents txtAmount As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lblItemName05 As Label
    Friend WithEvents lblItemName04 As Label
    Friend WithEvents lblItemName08 As Label
End Class
