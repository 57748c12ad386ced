<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class email
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblField_Title As System.Windows.Forms.Label
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents lblAttachments As System.Windows.Forms.Label
    Friend WithEvents lstMessages As System.Windows.Forms.ListBox
    Friend WithEvents lstAttachments As System.Windows.Forms.ListBox
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents btnSynchronize As System.Windows.Forms.Button
    Friend WithEvents btnSave_Attachment As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnReply As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Mail_Container As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblField_Title = New System.Windows.Forms.Label
        Me.lblFolder = New System.Windows.Forms.Label
        Me.lblAttachments = New System.Windows.Forms.Label
        Me.lstMessages = New System.Windows.Forms.ListBox
        Me.lstAttachments = New System.Windows.Forms.ListBox
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.btnSynchronize = New System.Windows.Forms.Button
        Me.btnSave_Attachment = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnReply = New System.Windows.Forms.Button
        Me.btnSend = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Mail_Container = New System.Windows.Forms.Panel
        Me.Mail_Container.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitle.Location = New System.Drawing.Point(48, 24)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(168, 40)
        Me.lblTitle.TabIndex = 9
        Me.lblTitle.Text = "E-Mail"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblField_Title
        '
        Me.lblField_Title.BackColor = System.Drawing.Color.Transparent
        Me.lblField_Title.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblField_Title.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblField_Title.Location = New System.Drawing.Point(168, 56)
        Me.lblField_Title.Name = "lblField_Title"
        Me.lblField_Title.Size = New System.Drawing.Size(560, 24)
        Me.lblField_Title.TabIndex = 10
        Me.lblField_Title.Text = "From                       Subject                         Date"
        Me.lblField_Title.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblFolder
        '
        Me.lblFolder.BackColor = System.Drawing.Color.Transparent
        Me.lblFolder.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolder.Location = New System.Drawing.Point(0, 0)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(120, 24)
        Me.lblFolder.TabIndex = 11
        Me.lblFolder.Text = "Inbox"
        Me.lblFolder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstMessages
        '
        Me.lstMessages.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstMessages.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstMessages.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMessages.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstMessages.ItemHeight = 16
        Me.lstMessages.Location = New System.Drawing.Point(128, 0)
        Me.lstMessages.Name = "lstMessages"
        Me.lstMessages.ScrollAlwaysVisible = True
        Me.lstMessages.Size = New System.Drawing.Size(560, 146)
        Me.lstMessages.TabIndex = 0
        '
        'txtMessage
        '
        Me.txtMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMessage.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtMessage.Location = New System.Drawing.Point(128, 152)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(560, 280)
        Me.txtMessage.TabIndex = 1
        '
        'btnSynchronize
        '
        Me.btnSynchronize.BackColor = System.Drawing.Color.Transparent
        Me.btnSynchronize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSynchronize.Location = New System.Drawing.Point(8, 32)
        Me.btnSynchronize.Name = "btnSynchronize"
        Me.btnSynchronize.Size = New System.Drawing.Size(112, 24)
        Me.btnSynchronize.TabIndex = 2
        Me.btnSynchronize.Text = "Synchronize"
        Me.btnSynchronize.UseVisualStyleBackColor = False
        '
        'btnSave_Attachment
        '
        Me.btnSave_Attachment.BackColor = System.Drawing.Color.Transparent
        Me.btnSave_Attachment.Enabled = False
        Me.btnSave_Attachment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave_Attachment.Location = New System.Drawing.Point(8, 248)
        Me.btnSave_Attachment.Name = "btnSave_Attachment"
        Me.btnSave_Attachment.Size = New System.Drawing.Size(112, 24)
        Me.btnSave_Attachment.TabIndex = 3
        Me.btnSave_Attachment.Text = "Save Attachment"
        Me.btnSave_Attachment.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Transparent
        Me.btnDelete.Enabled = False
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.Location = New System.Drawing.Point(8, 272)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(112, 24)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "Delete E-Mail"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnReply
        '
        Me.btnReply.BackColor = System.Drawing.Color.Transparent
        Me.btnReply.Enabled = False
        Me.btnReply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReply.Location = New System.Drawing.Point(8, 296)
        Me.btnReply.Name = "btnReply"
        Me.btnReply.Size = New System.Drawing.Size(112, 24)
        Me.btnReply.TabIndex = 6
        Me.btnReply.Text = "Reply"
        Me.btnReply.UseVisualStyleBackColor = False
        '
        'btnSend
        '
        Me.btnSend.BackColor = System.Drawing.Color.Transparent
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.Location = New System.Drawing.Point(8, 344)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(112, 24)
        Me.btnSend.TabIndex = 7
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = False
        Me.btnSend.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(8, 368)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 24)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        Me.btnCancel.Visible = False
        '
        'lblAttachments
        '
        Me.lblAttachments.BackColor = System.Drawing.Color.Transparent
        Me.lblAttachments.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttachments.Location = New System.Drawing.Point(8, 152)
        Me.lblAttachments.Name = "lblAttachments"
        Me.lblAttachments.Size = New System.Drawing.Size(112, 24)
        Me.lblAttachments.TabIndex = 12
        Me.lblAttachments.Text = "Attachments"
        Me.lblAttachments.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstAttachments
        '
        Me.lstAttachments.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstAttachments.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstAttachments.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAttachments.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstAttachments.ItemHeight = 14
        Me.lstAttachments.Location = New System.Drawing.Point(8, 176)
        Me.lstAttachments.Name = "lstAttachments"
        Me.lstAttachments.Size = New System.Drawing.Size(112, 60)
        Me.lstAttachments.TabIndex = 5
        '
        'Mail_Container
        '
        Me.Mail_Container.BackColor = System.Drawing.Color.Black
        Me.Mail_Container.Controls.Add(Me.lblFolder)
        Me.Mail_Container.Controls.Add(Me.btnSynchronize)
        Me.Mail_Container.Controls.Add(Me.lblAttachments)
        Me.Mail_Container.Controls.Add(Me.lstAttachments)
        Me.Mail_Container.Controls.Add(Me.btnSave_Attachment)
        Me.Mail_Container.Controls.Add(Me.btnDelete)
        Me.Mail_Container.Controls.Add(Me.btnReply)
        Me.Mail_Container.Controls.Add(Me.btnSend)
        Me.Mail_Container.Controls.Add(Me.btnCancel)
        Me.Mail_Container.Controls.Add(Me.lstMessages)
        Me.Mail_Container.Controls.Add(Me.txtMessage)
        Me.Mail_Container.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Mail_Container.Location = New System.Drawing.Point(40, 80)
        Me.Mail_Container.Name = "Mail_Container"
        Me.Mail_Container.Size = New System.Drawing.Size(688, 432)
        Me.Mail_Container.TabIndex = 21
        '
        'email
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(768, 544)
        Me.Controls.Add(Me.Mail_Container)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblField_Title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "email"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "email"
        Me.Mail_Container.ResumeLayout(False)
        Me.Mail_Container.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
