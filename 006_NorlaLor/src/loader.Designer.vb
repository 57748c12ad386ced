Partial Class loader
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents slider_back As System.Windows.Forms.Label
    Friend WithEvents slider_top As System.Windows.Forms.Label
    Friend WithEvents lblLoading As System.Windows.Forms.Label
    Friend WithEvents Begin_Loading As System.Windows.Forms.Timer
    Friend WithEvents Status_Container As System.Windows.Forms.Panel
    Friend WithEvents Load_Peripherals As System.Windows.Forms.Timer
    Friend WithEvents Video_Runtime As System.Windows.Forms.Timer
    Friend WithEvents picLogo_Overlay As System.Windows.Forms.Label
    Friend WithEvents Loading_Overlay As System.Windows.Forms.Label
    Friend WithEvents pnlRegister As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSerial_Pasted As System.Windows.Forms.TextBox
    Friend WithEvents Part1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnValidate As System.Windows.Forms.Button
    Friend WithEvents lblMSG As System.Windows.Forms.Label
    Friend WithEvents Part3 As System.Windows.Forms.TextBox
    Friend WithEvents Part4 As System.Windows.Forms.TextBox
    Friend WithEvents Part2 As System.Windows.Forms.TextBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(loader))
        Me.slider_back = New System.Windows.Forms.Label
        Me.slider_top = New System.Windows.Forms.Label
        Me.lblLoading = New System.Windows.Forms.Label
        Me.Begin_Loading = New System.Windows.Forms.Timer(Me.components)
        Me.Status_Container = New System.Windows.Forms.Panel
        Me.Load_Peripherals = New System.Windows.Forms.Timer(Me.components)
        Me.Video_Runtime = New System.Windows.Forms.Timer(Me.components)
        Me.picLogo_Overlay = New System.Windows.Forms.Label
        Me.Loading_Overlay = New System.Windows.Forms.Label
        Me.pnlRegister = New System.Windows.Forms.Panel
        Me.btnExit = New System.Windows.Forms.Button
        Me.lblMSG = New System.Windows.Forms.Label
        Me.btnValidate = New System.Windows.Forms.Button
        Me.Part3 = New System.Windows.Forms.TextBox
        Me.Part4 = New System.Windows.Forms.TextBox
        Me.Part2 = New System.Windows.Forms.TextBox
        Me.Part1 = New System.Windows.Forms.TextBox
        Me.txtSerial_Pasted = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Status_Container.SuspendLayout()
        Me.pnlRegister.SuspendLayout()
        Me.SuspendLayout()
        '
        'slider_back
        '
        Me.slider_back.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.slider_back.Location = New System.Drawing.Point(8, 2)
        Me.slider_back.Name = "slider_back"
        Me.slider_back.Size = New System.Drawing.Size(783, 17)
        Me.slider_back.TabIndex = 2
        '
        'slider_top
        '
        Me.slider_top.BackColor = System.Drawing.Color.Blue
        Me.slider_top.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.slider_top.ForeColor = System.Drawing.Color.Black
        Me.slider_top.Location = New System.Drawing.Point(9, 2)
        Me.slider_top.Name = "slider_top"
        Me.slider_top.Size = New System.Drawing.Size(8, 17)
        Me.slider_top.TabIndex = 3
        Me.slider_top.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLoading
        '
        Me.lblLoading.BackColor = System.Drawing.Color.Transparent
        Me.lblLoading.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoading.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblLoading.Location = New System.Drawing.Point(8, -232)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(296, 800)
        Me.lblLoading.TabIndex = 4
        Me.lblLoading.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblLoading.Visible = False
        '
        'Begin_Loading
        '
        Me.Begin_Loading.Interval = 1000
        '
        'Status_Container
        '
        Me.Status_Container.BackColor = System.Drawing.Color.Transparent
        Me.Status_Container.Controls.AddRange(New System.Windows.Forms.Control() {Me.slider_top, Me.slider_back})
        Me.Status_Container.Location = New System.Drawing.Point(0, 576)
        Me.Status_Container.Name = "Status_Container"
        Me.Status_Container.Size = New System.Drawing.Size(800, 32)
        Me.Status_Container.TabIndex = 5
        Me.Status_Container.Visible = False
        '
        'Load_Peripherals
        '
        Me.Load_Peripherals.Interval = 2150
        '
        'Video_Runtime
        '
        Me.Video_Runtime.Interval = 1000
        '
        'picLogo_Overlay
        '
        Me.picLogo_Overlay.BackColor = System.Drawing.Color.Transparent
        Me.picLogo_Overlay.Location = New System.Drawing.Point(284, 423)
        Me.picLogo_Overlay.Name = "picLogo_Overlay"
        Me.picLogo_Overlay.Size = New System.Drawing.Size(488, 40)
        Me.picLogo_Overlay.TabIndex = 6
        Me.picLogo_Overlay.Visible = False
        '
        'Loading_Overlay
        '
        Me.Loading_Overlay.BackColor = System.Drawing.Color.Transparent
        Me.Loading_Overlay.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Loading_Overlay.ForeColor = System.Drawing.Color.AliceBlue
        Me.Loading_Overlay.Name = "Loading_Overlay"
        Me.Loading_Overlay.Size = New System.Drawing.Size(304, 270)
        Me.Loading_Overlay.TabIndex = 7
        Me.Loading_Overlay.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Loading_Overlay.Visible = False
        '
        'pnlRegister
        '
        Me.pnlRegister.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.pnlRegister.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRegister.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnExit, Me.lblMSG, Me.btnValidate, Me.Part3, Me.Part4, Me.Part2, Me.Part1, Me.txtSerial_Pasted, Me.Label4, Me.Label3, Me.Label2, Me.Label1, Me.Label5, Me.Label7, Me.Label6})
        Me.pnlRegister.ForeColor = System.Drawing.Color.White
        Me.pnlRegister.Location = New System.Drawing.Point(182, 194)
        Me.pnlRegister.Name = "pnlRegister"
        Me.pnlRegister.Size = New System.Drawing.Size(436, 212)
        Me.pnlRegister.TabIndex = 8
        Me.pnlRegister.Visible = False
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.Navy
        Me.btnExit.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(352, 136)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(56, 24)
        Me.btnExit.TabIndex = 14
        Me.btnExit.Text = "Exit"
        '
        'lblMSG
        '
        Me.lblMSG.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMSG.ForeColor = System.Drawing.Color.IndianRed
        Me.lblMSG.Location = New System.Drawing.Point(16, 136)
        Me.lblMSG.Name = "lblMSG"
        Me.lblMSG.Size = New System.Drawing.Size(176, 24)
        Me.lblMSG.TabIndex = 13
        Me.lblMSG.Text = "Invalid Serial Number"
        Me.lblMSG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMSG.Visible = False
        '
        'btnValidate
        '
        Me.btnValidate.BackColor = System.Drawing.Color.Navy
        Me.btnValidate.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnValidate.Location = New System.Drawing.Point(200, 136)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(144, 24)
        Me.btnValidate.TabIndex = 12
        Me.btnValidate.Text = "Continue"
        '
        'Part3
        '
        Me.Part3.AutoSize = False
        Me.Part3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Part3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Part3.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Part3.ForeColor = System.Drawing.Color.White
        Me.Part3.Location = New System.Drawing.Point(280, 60)
        Me.Part3.MaxLength = 5
        Me.Part3.Name = "Part3"
        Me.Part3.Size = New System.Drawing.Size(56, 20)
        Me.Part3.TabIndex = 8
        Me.Part3.Text = ""
        Me.Part3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Part4
        '
        Me.Part4.AutoSize = False
        Me.Part4.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Part4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Part4.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Part4.ForeColor = System.Drawing.Color.White
        Me.Part4.Location = New System.Drawing.Point(352, 60)
        Me.Part4.MaxLength = 5
        Me.Part4.Name = "Part4"
        Me.Part4.Size = New System.Drawing.Size(56, 20)
        Me.Part4.TabIndex = 7
        Me.Part4.Text = ""
        Me.Part4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Part2
        '
        Me.Part2.AutoSize = False
        Me.Part2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Part2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Part2.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Part2.ForeColor = System.Drawing.Color.White
        Me.Part2.Location = New System.Drawing.Point(216, 60)
        Me.Part2.MaxLength = 4
        Me.Part2.Name = "Part2"
        Me.Part2.Size = New System.Drawing.Size(48, 20)
        Me.Part2.TabIndex = 6
        Me.Part2.Text = ""
        Me.Part2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Part1
        '
        Me.Part1.AutoSize = False
        Me.Part1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Part1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Part1.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Part1.ForeColor = System.Drawing.Color.White
        Me.Part1.Location = New System.Drawing.Point(136, 60)
        Me.Part1.MaxLength = 6
        Me.Part1.Name = "Part1"
        Me.Part1.Size = New System.Drawing.Size(64, 20)
        Me.Part1.TabIndex = 5
        Me.Part1.Text = ""
        Me.Part1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerial_Pasted
        '
        Me.txtSerial_Pasted.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSerial_Pasted.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSerial_Pasted.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerial_Pasted.ForeColor = System.Drawing.Color.White
        Me.txtSerial_Pasted.Location = New System.Drawing.Point(136, 94)
        Me.txtSerial_Pasted.MaxLength = 23
        Me.txtSerial_Pasted.Name = "txtSerial_Pasted"
        Me.txtSerial_Pasted.Size = New System.Drawing.Size(272, 22)
        Me.txtSerial_Pasted.TabIndex = 4
        Me.txtSerial_Pasted.Text = ""
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Gray
        Me.Label4.Location = New System.Drawing.Point(5, 176)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(424, 32)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "When done click Continue to proceed.  Your serial will then be validated online s" & _
            "o ensure you are connected to the internet."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(8, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 24)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Paste Here"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(8, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 24)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Enter Here"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(10, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(424, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = " Please Enter your 20 Digit Registration Number"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(200, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(15, 24)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "-"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Location = New System.Drawing.Point(336, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(15, 24)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "-"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Location = New System.Drawing.Point(264, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(15, 24)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "-"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'loader
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlRegister, Me.Loading_Overlay, Me.picLogo_Overlay, Me.Status_Container, Me.lblLoading})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "loader"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NorlaLor Loading..."
        Me.Status_Container.ResumeLayout(False)
        Me.pnlRegister.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
