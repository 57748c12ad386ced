<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Finance
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Loan_Percent As System.Windows.Forms.Label
    Friend WithEvents Operation_Amount As System.Windows.Forms.TextBox
    Friend WithEvents Border1 As System.Windows.Forms.Label
    Friend WithEvents Loan_Pay As System.Windows.Forms.Button
    Friend WithEvents Loan_Get As System.Windows.Forms.Button
    Friend WithEvents Deduct As System.Windows.Forms.Button
    Friend WithEvents Deposit As System.Windows.Forms.Button
    Friend WithEvents Loan As System.Windows.Forms.Button
    Friend WithEvents lblTotal_Balance As System.Windows.Forms.Label
    Friend WithEvents User_Total_Balance As System.Windows.Forms.Label
    Friend WithEvents lblSubTotal_Loan As System.Windows.Forms.Label
    Friend WithEvents User_Loan As System.Windows.Forms.Label
    Friend WithEvents lblSubTotal_Cash As System.Windows.Forms.Label
    Friend WithEvents User_Cash As System.Windows.Forms.Label
    Friend WithEvents User_Balance As System.Windows.Forms.Label
    Friend WithEvents dbAccount_Owner As System.Windows.Forms.Label
    Friend WithEvents lstlbl4 As System.Windows.Forms.Label
    Friend WithEvents lblSubTotal_Balance As System.Windows.Forms.Label
    Friend WithEvents lstlbl5 As System.Windows.Forms.Label
    Friend WithEvents lstlbl3 As System.Windows.Forms.Label
    Friend WithEvents lstlbl1 As System.Windows.Forms.Label
    Friend WithEvents Transaction As System.Windows.Forms.Button
    Friend WithEvents lstlbl2 As System.Windows.Forms.Label
    Friend WithEvents lstFinance As System.Windows.Forms.ListBox
    Friend WithEvents Command_Panel As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Cancel = New System.Windows.Forms.Button
        Me.Loan_Percent = New System.Windows.Forms.Label
        Me.Operation_Amount = New System.Windows.Forms.TextBox
        Me.Border1 = New System.Windows.Forms.Label
        Me.Loan_Pay = New System.Windows.Forms.Button
        Me.Loan_Get = New System.Windows.Forms.Button
        Me.Deduct = New System.Windows.Forms.Button
        Me.Deposit = New System.Windows.Forms.Button
        Me.Loan = New System.Windows.Forms.Button
        Me.lblTotal_Balance = New System.Windows.Forms.Label
        Me.User_Total_Balance = New System.Windows.Forms.Label
        Me.lblSubTotal_Loan = New System.Windows.Forms.Label
        Me.User_Loan = New System.Windows.Forms.Label
        Me.lblSubTotal_Cash = New System.Windows.Forms.Label
        Me.User_Cash = New System.Windows.Forms.Label
        Me.User_Balance = New System.Windows.Forms.Label
        Me.dbAccount_Owner = New System.Windows.Forms.Label
        Me.lstlbl4 = New System.Windows.Forms.Label
        Me.lblSubTotal_Balance = New System.Windows.Forms.Label
        Me.lstlbl5 = New System.Windows.Forms.Label
        Me.lstlbl3 = New System.Windows.Forms.Label
        Me.lstFinance = New System.Windows.Forms.ListBox
        Me.lstlbl1 = New System.Windows.Forms.Label
        Me.Transaction = New System.Windows.Forms.Button
        Me.lstlbl2 = New System.Windows.Forms.Label
        Me.Command_Panel = New System.Windows.Forms.Panel
        Me.Command_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.Color.MidnightBlue
        Me.Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Cancel.Location = New System.Drawing.Point(59, 481)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(152, 23)
        Me.Cancel.TabIndex = 90
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = False
        Me.Cancel.Visible = False
        '
        'Loan_Percent
        '
        Me.Loan_Percent.BackColor = System.Drawing.Color.MidnightBlue
        Me.Loan_Percent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Loan_Percent.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Loan_Percent.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Loan_Percent.Location = New System.Drawing.Point(219, 481)
        Me.Loan_Percent.Name = "Loan_Percent"
        Me.Loan_Percent.Size = New System.Drawing.Size(48, 23)
        Me.Loan_Percent.TabIndex = 88
        Me.Loan_Percent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Loan_Percent.Visible = False
        '
        'Operation_Amount
        '
        Me.Operation_Amount.BackColor = System.Drawing.Color.MidnightBlue
        Me.Operation_Amount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Operation_Amount.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Operation_Amount.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Operation_Amount.Location = New System.Drawing.Point(219, 481)
        Me.Operation_Amount.MaxLength = 8
        Me.Operation_Amount.Name = "Operation_Amount"
        Me.Operation_Amount.Size = New System.Drawing.Size(208, 23)
        Me.Operation_Amount.TabIndex = 63
        Me.Operation_Amount.Text = "Enter Amount Here"
        Me.Operation_Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Operation_Amount.Visible = False
        '
        'Border1
        '
        Me.Border1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Border1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Border1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Border1.ForeColor = System.Drawing.Color.Black
        Me.Border1.Location = New System.Drawing.Point(43, 387)
        Me.Border1.Name = "Border1"
        Me.Border1.Size = New System.Drawing.Size(688, 21)
        Me.Border1.TabIndex = 89
        Me.Border1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Loan_Pay
        '
        Me.Loan_Pay.BackColor = System.Drawing.Color.LightGray
        Me.Loan_Pay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Loan_Pay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Loan_Pay.ForeColor = System.Drawing.Color.Black
        Me.Loan_Pay.Location = New System.Drawing.Point(323, 449)
        Me.Loan_Pay.Name = "Loan_Pay"
        Me.Loan_Pay.Size = New System.Drawing.Size(104, 23)
        Me.Loan_Pay.TabIndex = 87
        Me.Loan_Pay.Text = "Payback"
        Me.Loan_Pay.UseVisualStyleBackColor = False
        Me.Loan_Pay.Visible = False
        '
        'Loan_Get
        '
        Me.Loan_Get.BackColor = System.Drawing.Color.LightGray
        Me.Loan_Get.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Loan_Get.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Loan_Get.ForeColor = System.Drawing.Color.Black
        Me.Loan_Get.Location = New System.Drawing.Point(219, 449)
        Me.Loan_Get.Name = "Loan_Get"
        Me.Loan_Get.Size = New System.Drawing.Size(104, 23)
        Me.Loan_Get.TabIndex = 85
        Me.Loan_Get.Text = "Get"
        Me.Loan_Get.UseVisualStyleBackColor = False
        Me.Loan_Get.Visible = False
        '
        'Deduct
        '
        Me.Deduct.BackColor = System.Drawing.Color.LightGray
        Me.Deduct.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Deduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Deduct.ForeColor = System.Drawing.Color.Black
        Me.Deduct.Location = New System.Drawing.Point(219, 417)
        Me.Deduct.Name = "Deduct"
        Me.Deduct.Size = New System.Drawing.Size(104, 23)
        Me.Deduct.TabIndex = 84
        Me.Deduct.Text = "Deduct"
        Me.Deduct.UseVisualStyleBackColor = False
        Me.Deduct.Visible = False
        '
        'Deposit
        '
        Me.Deposit.BackColor = System.Drawing.Color.LightGray
        Me.Deposit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Deposit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Deposit.ForeColor = System.Drawing.Color.Black
        Me.Deposit.Location = New System.Drawing.Point(323, 417)
        Me.Deposit.Name = "Deposit"
        Me.Deposit.Size = New System.Drawing.Size(104, 23)
        Me.Deposit.TabIndex = 86
        Me.Deposit.Text = "Deposit"
        Me.Deposit.UseVisualStyleBackColor = False
        Me.Deposit.Visible = False
        '
        'Loan
        '
        Me.Loan.BackColor = System.Drawing.Color.MidnightBlue
        Me.Loan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Loan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Loan.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Loan.Location = New System.Drawing.Point(59, 449)
        Me.Loan.Name = "Loan"
        Me.Loan.Size = New System.Drawing.Size(152, 23)
        Me.Loan.TabIndex = 83
        Me.Loan.Text = "Loan"
        Me.Loan.UseVisualStyleBackColor = False
        '
        'lblTotal_Balance
        '
        Me.lblTotal_Balance.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal_Balance.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotal_Balance.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal_Balance.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTotal_Balance.Location = New System.Drawing.Point(8, 80)
        Me.lblTotal_Balance.Name = "lblTotal_Balance"
        Me.lblTotal_Balance.Size = New System.Drawing.Size(136, 23)
        Me.lblTotal_Balance.TabIndex = 82
        Me.lblTotal_Balance.Text = "Net Worth"
        Me.lblTotal_Balance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'User_Total_Balance
        '
        Me.User_Total_Balance.BackColor = System.Drawing.Color.DodgerBlue
        Me.User_Total_Balance.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.User_Total_Balance.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.User_Total_Balance.ForeColor = System.Drawing.Color.Black
        Me.User_Total_Balance.Location = New System.Drawing.Point(144, 80)
        Me.User_Total_Balance.Name = "User_Total_Balance"
        Me.User_Total_Balance.Size = New System.Drawing.Size(136, 23)
        Me.User_Total_Balance.TabIndex = 81
        Me.User_Total_Balance.Text = "User_Total_Balance"
        Me.User_Total_Balance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSubTotal_Loan
        '
        Me.lblSubTotal_Loan.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTotal_Loan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSubTotal_Loan.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTotal_Loan.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSubTotal_Loan.Location = New System.Drawing.Point(8, 56)
        Me.lblSubTotal_Loan.Name = "lblSubTotal_Loan"
        Me.lblSubTotal_Loan.Size = New System.Drawing.Size(136, 23)
        Me.lblSubTotal_Loan.TabIndex = 80
        Me.lblSubTotal_Loan.Text = "Loan Amount"
        Me.lblSubTotal_Loan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'User_Loan
        '
        Me.User_Loan.BackColor = System.Drawing.Color.MidnightBlue
        Me.User_Loan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.User_Loan.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.User_Loan.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.User_Loan.Location = New System.Drawing.Point(144, 56)
        Me.User_Loan.Name = "User_Loan"
        Me.User_Loan.Size = New System.Drawing.Size(136, 23)
        Me.User_Loan.TabIndex = 79
        Me.User_Loan.Text = "User_Loan"
        Me.User_Loan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSubTotal_Cash
        '
        Me.lblSubTotal_Cash.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTotal_Cash.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSubTotal_Cash.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTotal_Cash.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSubTotal_Cash.Location = New System.Drawing.Point(8, 32)
        Me.lblSubTotal_Cash.Name = "lblSubTotal_Cash"
        Me.lblSubTotal_Cash.Size = New System.Drawing.Size(136, 23)
        Me.lblSubTotal_Cash.TabIndex = 78
        Me.lblSubTotal_Cash.Text = "Cash on Hand"
        Me.lblSubTotal_Cash.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'User_Cash
        '
        Me.User_Cash.BackColor = System.Drawing.Color.MidnightBlue
        Me.User_Cash.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.User_Cash.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.User_Cash.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.User_Cash.Location = New System.Drawing.Point(144, 32)
        Me.User_Cash.Name = "User_Cash"
        Me.User_Cash.Size = New System.Drawing.Size(136, 23)
        Me.User_Cash.TabIndex = 77
        Me.User_Cash.Text = "User_Cash"
        Me.User_Cash.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'User_Balance
        '
        Me.User_Balance.BackColor = System.Drawing.Color.MidnightBlue
        Me.User_Balance.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.User_Balance.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.User_Balance.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.User_Balance.Location = New System.Drawing.Point(144, 8)
        Me.User_Balance.Name = "User_Balance"
        Me.User_Balance.Size = New System.Drawing.Size(136, 23)
        Me.User_Balance.TabIndex = 75
        Me.User_Balance.Text = "User_Balance"
        Me.User_Balance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dbAccount_Owner
        '
        Me.dbAccount_Owner.AutoSize = True
        Me.dbAccount_Owner.BackColor = System.Drawing.Color.MidnightBlue
        Me.dbAccount_Owner.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dbAccount_Owner.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dbAccount_Owner.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.dbAccount_Owner.Location = New System.Drawing.Point(43, 30)
        Me.dbAccount_Owner.Name = "dbAccount_Owner"
        Me.dbAccount_Owner.Size = New System.Drawing.Size(210, 25)
        Me.dbAccount_Owner.TabIndex = 74
        Me.dbAccount_Owner.Tag = ""
        Me.dbAccount_Owner.Text = "dbAccount_Owner"
        '
        'lstlbl4
        '
        Me.lstlbl4.BackColor = System.Drawing.Color.DodgerBlue
        Me.lstlbl4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstlbl4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstlbl4.ForeColor = System.Drawing.Color.Black
        Me.lstlbl4.Location = New System.Drawing.Point(451, 60)
        Me.lstlbl4.Name = "lstlbl4"
        Me.lstlbl4.Size = New System.Drawing.Size(120, 24)
        Me.lstlbl4.TabIndex = 70
        Me.lstlbl4.Text = "Amount"
        Me.lstlbl4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSubTotal_Balance
        '
        Me.lblSubTotal_Balance.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTotal_Balance.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSubTotal_Balance.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTotal_Balance.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSubTotal_Balance.Location = New System.Drawing.Point(8, 8)
        Me.lblSubTotal_Balance.Name = "lblSubTotal_Balance"
        Me.lblSubTotal_Balance.Size = New System.Drawing.Size(136, 23)
        Me.lblSubTotal_Balance.TabIndex = 76
        Me.lblSubTotal_Balance.Text = "Account Balance"
        Me.lblSubTotal_Balance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstlbl5
        '
        Me.lstlbl5.BackColor = System.Drawing.Color.DodgerBlue
        Me.lstlbl5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstlbl5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstlbl5.ForeColor = System.Drawing.Color.Black
        Me.lstlbl5.Location = New System.Drawing.Point(571, 60)
        Me.lstlbl5.Name = "lstlbl5"
        Me.lstlbl5.Size = New System.Drawing.Size(160, 24)
        Me.lstlbl5.TabIndex = 72
        Me.lstlbl5.Text = "Time && Date"
        Me.lstlbl5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstlbl3
        '
        Me.lstlbl3.BackColor = System.Drawing.Color.DodgerBlue
        Me.lstlbl3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstlbl3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstlbl3.ForeColor = System.Drawing.Color.Black
        Me.lstlbl3.Location = New System.Drawing.Point(347, 60)
        Me.lstlbl3.Name = "lstlbl3"
        Me.lstlbl3.Size = New System.Drawing.Size(108, 24)
        Me.lstlbl3.TabIndex = 68
        Me.lstlbl3.Text = "Account #"
        Me.lstlbl3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstFinance
        '
        Me.lstFinance.BackColor = System.Drawing.Color.LightGray
        Me.lstFinance.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFinance.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFinance.ForeColor = System.Drawing.Color.Black
        Me.lstFinance.ItemHeight = 16
        Me.lstFinance.Location = New System.Drawing.Point(43, 82)
        Me.lstFinance.Name = "lstFinance"
        Me.lstFinance.Size = New System.Drawing.Size(688, 306)
        Me.lstFinance.TabIndex = 65
        '
        'lstlbl1
        '
        Me.lstlbl1.BackColor = System.Drawing.Color.DodgerBlue
        Me.lstlbl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstlbl1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstlbl1.ForeColor = System.Drawing.Color.Black
        Me.lstlbl1.Location = New System.Drawing.Point(43, 60)
        Me.lstlbl1.Name = "lstlbl1"
        Me.lstlbl1.Size = New System.Drawing.Size(120, 24)
        Me.lstlbl1.TabIndex = 64
        Me.lstlbl1.Text = "To / From"
        Me.lstlbl1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Transaction
        '
        Me.Transaction.BackColor = System.Drawing.Color.MidnightBlue
        Me.Transaction.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Transaction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Transaction.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Transaction.Location = New System.Drawing.Point(59, 417)
        Me.Transaction.Name = "Transaction"
        Me.Transaction.Size = New System.Drawing.Size(152, 23)
        Me.Transaction.TabIndex = 62
        Me.Transaction.Text = "Transaction"
        Me.Transaction.UseVisualStyleBackColor = False
        '
        'lstlbl2
        '
        Me.lstlbl2.BackColor = System.Drawing.Color.DodgerBlue
        Me.lstlbl2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstlbl2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstlbl2.ForeColor = System.Drawing.Color.Black
        Me.lstlbl2.Location = New System.Drawing.Point(163, 60)
        Me.lstlbl2.Name = "lstlbl2"
        Me.lstlbl2.Size = New System.Drawing.Size(184, 24)
        Me.lstlbl2.TabIndex = 66
        Me.lstlbl2.Text = "Contact"
        Me.lstlbl2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Command_Panel
        '
        Me.Command_Panel.Controls.Add(Me.lblTotal_Balance)
        Me.Command_Panel.Controls.Add(Me.lblSubTotal_Loan)
        Me.Command_Panel.Controls.Add(Me.lblSubTotal_Cash)
        Me.Command_Panel.Controls.Add(Me.User_Cash)
        Me.Command_Panel.Controls.Add(Me.User_Balance)
        Me.Command_Panel.Controls.Add(Me.lblSubTotal_Balance)
        Me.Command_Panel.Controls.Add(Me.User_Loan)
        Me.Command_Panel.Controls.Add(Me.User_Total_Balance)
        Me.Command_Panel.Location = New System.Drawing.Point(443, 407)
        Me.Command_Panel.Name = "Command_Panel"
        Me.Command_Panel.Size = New System.Drawing.Size(288, 109)
        Me.Command_Panel.TabIndex = 92
        '
        'Finance
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(768, 544)
        Me.Controls.Add(Me.lstFinance)
        Me.Controls.Add(Me.Command_Panel)
        Me.Controls.Add(Me.Border1)
        Me.Controls.Add(Me.lstlbl4)
        Me.Controls.Add(Me.lstlbl5)
        Me.Controls.Add(Me.lstlbl3)
        Me.Controls.Add(Me.lstlbl1)
        Me.Controls.Add(Me.lstlbl2)
        Me.Controls.Add(Me.Loan_Pay)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Loan_Percent)
        Me.Controls.Add(Me.Loan)
        Me.Controls.Add(Me.Operation_Amount)
        Me.Controls.Add(Me.Deduct)
        Me.Controls.Add(Me.Transaction)
        Me.Controls.Add(Me.Deposit)
        Me.Controls.Add(Me.Loan_Get)
        Me.Controls.Add(Me.dbAccount_Owner)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Finance"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SH Finance"
        Me.Command_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
