<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class notes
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

    Friend WithEvents chkAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents btnHour_Add As System.Windows.Forms.Button
    Friend WithEvents btnHour_Sub As System.Windows.Forms.Button
    Friend WithEvents btnMinute_Sub As System.Windows.Forms.Button
    Friend WithEvents btnMinute_Add As System.Windows.Forms.Button
    Friend WithEvents btnDay_Sub As System.Windows.Forms.Button
    Friend WithEvents btnDay_Add As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents lstNotes As System.Windows.Forms.ListBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblField_Title As System.Windows.Forms.Label
    Friend WithEvents lblChars_Remaining As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents lblAlarm_Time As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents txtAlarm_Time As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents Note_Container As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.chkAlarm = New System.Windows.Forms.CheckBox
        Me.btnHour_Add = New System.Windows.Forms.Button
        Me.btnHour_Sub = New System.Windows.Forms.Button
        Me.btnMinute_Sub = New System.Windows.Forms.Button
        Me.btnMinute_Add = New System.Windows.Forms.Button
        Me.btnDay_Sub = New System.Windows.Forms.Button
        Me.btnDay_Add = New System.Windows.Forms.Button
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lstNotes = New System.Windows.Forms.ListBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.lblField_Title = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.lblSubject = New System.Windows.Forms.Label
        Me.lblAlarm_Time = New System.Windows.Forms.Label
        Me.lblChars_Remaining = New System.Windows.Forms.Label
        Me.txtAlarm_Time = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.Note_Container = New System.Windows.Forms.Panel
        Me.btnNew = New System.Windows.Forms.Button
        Me.Note_Container.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNote
        '
        Me.txtNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNote.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNote.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtNote.Location = New System.Drawing.Point(8, 111)
        Me.txtNote.MaxLength = 5000
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ReadOnly = True
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(576, 320)
        Me.txtNote.TabIndex = 5
        '
        'chkAlarm
        '
        Me.chkAlarm.BackColor = System.Drawing.Color.Transparent
        Me.chkAlarm.Enabled = False
        Me.chkAlarm.Location = New System.Drawing.Point(600, 96)
        Me.chkAlarm.Name = "chkAlarm"
        Me.chkAlarm.Size = New System.Drawing.Size(72, 16)
        Me.chkAlarm.TabIndex = 7
        Me.chkAlarm.Text = "Alert Me"
        Me.chkAlarm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAlarm.UseVisualStyleBackColor = False
        '
        'btnHour_Add
        '
        Me.btnHour_Add.BackColor = System.Drawing.Color.Transparent
        Me.btnHour_Add.Enabled = False
        Me.btnHour_Add.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHour_Add.Location = New System.Drawing.Point(592, 184)
        Me.btnHour_Add.Name = "btnHour_Add"
        Me.btnHour_Add.Size = New System.Drawing.Size(88, 24)
        Me.btnHour_Add.TabIndex = 9
        Me.btnHour_Add.TabStop = False
        Me.btnHour_Add.Text = "Hour +"
        Me.btnHour_Add.UseVisualStyleBackColor = False
        '
        'btnHour_Sub
        '
        Me.btnHour_Sub.BackColor = System.Drawing.Color.Transparent
        Me.btnHour_Sub.Enabled = False
        Me.btnHour_Sub.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHour_Sub.Location = New System.Drawing.Point(592, 272)
        Me.btnHour_Sub.Name = "btnHour_Sub"
        Me.btnHour_Sub.Size = New System.Drawing.Size(88, 24)
        Me.btnHour_Sub.TabIndex = 12
        Me.btnHour_Sub.TabStop = False
        Me.btnHour_Sub.Text = "Hour -"
        Me.btnHour_Sub.UseVisualStyleBackColor = False
        '
        'btnMinute_Sub
        '
        Me.btnMinute_Sub.BackColor = System.Drawing.Color.Transparent
        Me.btnMinute_Sub.Enabled = False
        Me.btnMinute_Sub.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinute_Sub.Location = New System.Drawing.Point(592, 248)
        Me.btnMinute_Sub.Name = "btnMinute_Sub"
        Me.btnMinute_Sub.Size = New System.Drawing.Size(88, 24)
        Me.btnMinute_Sub.TabIndex = 11
        Me.btnMinute_Sub.TabStop = False
        Me.btnMinute_Sub.Text = "Minutes -"
        Me.btnMinute_Sub.UseVisualStyleBackColor = False
        '
        'btnMinute_Add
        '
        Me.btnMinute_Add.BackColor = System.Drawing.Color.Transparent
        Me.btnMinute_Add.Enabled = False
        Me.btnMinute_Add.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinute_Add.Location = New System.Drawing.Point(592, 160)
        Me.btnMinute_Add.Name = "btnMinute_Add"
        Me.btnMinute_Add.Size = New System.Drawing.Size(88, 24)
        Me.btnMinute_Add.TabIndex = 8
        Me.btnMinute_Add.TabStop = False
        Me.btnMinute_Add.Text = "Minutes +"
        Me.btnMinute_Add.UseVisualStyleBackColor = False
        '
        'btnDay_Sub
        '
        Me.btnDay_Sub.BackColor = System.Drawing.Color.Transparent
        Me.btnDay_Sub.Enabled = False
        Me.btnDay_Sub.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDay_Sub.Location = New System.Drawing.Point(592, 296)
        Me.btnDay_Sub.Name = "btnDay_Sub"
        Me.btnDay_Sub.Size = New System.Drawing.Size(88, 24)
        Me.btnDay_Sub.TabIndex = 13
        Me.btnDay_Sub.TabStop = False
        Me.btnDay_Sub.Text = "Day -"
        Me.btnDay_Sub.UseVisualStyleBackColor = False
        '
        'btnDay_Add
        '
        Me.btnDay_Add.BackColor = System.Drawing.Color.Transparent
        Me.btnDay_Add.Enabled = False
        Me.btnDay_Add.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDay_Add.Location = New System.Drawing.Point(592, 208)
        Me.btnDay_Add.Name = "btnDay_Add"
        Me.btnDay_Add.Size = New System.Drawing.Size(88, 24)
        Me.btnDay_Add.TabIndex = 10
        Me.btnDay_Add.TabStop = False
        Me.btnDay_Add.Text = "Day +"
        Me.btnDay_Add.UseVisualStyleBackColor = False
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
        Me.lblTitle.Text = "Notepad"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstNotes
        '
        Me.lstNotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstNotes.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstNotes.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lstNotes.ItemHeight = 17
        Me.lstNotes.Location = New System.Drawing.Point(8, 0)
        Me.lstNotes.Name = "lstNotes"
        Me.lstNotes.ScrollAlwaysVisible = True
        Me.lstNotes.Size = New System.Drawing.Size(576, 87)
        Me.lstNotes.TabIndex = 3
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.Transparent
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Location = New System.Drawing.Point(592, 24)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(88, 24)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save Note"
        Me.btnSave.UseVisualStyleBackColor = False
        Me.btnSave.Visible = False
        '
        'txtSubject
        '
        Me.txtSubject.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtSubject.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSubject.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubject.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtSubject.Location = New System.Drawing.Point(8, 87)
        Me.txtSubject.MaxLength = 15
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ReadOnly = True
        Me.txtSubject.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSubject.Size = New System.Drawing.Size(168, 24)
        Me.txtSubject.TabIndex = 4
        Me.txtSubject.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblField_Title
        '
        Me.lblField_Title.BackColor = System.Drawing.Color.Transparent
        Me.lblField_Title.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblField_Title.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblField_Title.Location = New System.Drawing.Point(48, 56)
        Me.lblField_Title.Name = "lblField_Title"
        Me.lblField_Title.Size = New System.Drawing.Size(672, 24)
        Me.lblField_Title.TabIndex = 13
        Me.lblField_Title.Text = "Subject                           Saved On                       Alarm Time"
        Me.lblField_Title.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Transparent
        Me.btnDelete.Enabled = False
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.Location = New System.Drawing.Point(592, 48)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(88, 24)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete Note"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'lblSubject
        '
        Me.lblSubject.BackColor = System.Drawing.Color.Transparent
        Me.lblSubject.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubject.Location = New System.Drawing.Point(176, 88)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(88, 24)
        Me.lblSubject.TabIndex = 15
        Me.lblSubject.Text = "Subject"
        Me.lblSubject.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAlarm_Time
        '
        Me.lblAlarm_Time.BackColor = System.Drawing.Color.Transparent
        Me.lblAlarm_Time.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlarm_Time.Location = New System.Drawing.Point(248, 88)
        Me.lblAlarm_Time.Name = "lblAlarm_Time"
        Me.lblAlarm_Time.Size = New System.Drawing.Size(128, 24)
        Me.lblAlarm_Time.TabIndex = 16
        Me.lblAlarm_Time.Text = "Alarm Time"
        Me.lblAlarm_Time.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblChars_Remaining
        '
        Me.lblChars_Remaining.BackColor = System.Drawing.Color.Transparent
        Me.lblChars_Remaining.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChars_Remaining.Location = New System.Drawing.Point(592, 336)
        Me.lblChars_Remaining.Name = "lblChars_Remaining"
        Me.lblChars_Remaining.Size = New System.Drawing.Size(88, 80)
        Me.lblChars_Remaining.TabIndex = 18
        Me.lblChars_Remaining.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAlarm_Time
        '
        Me.txtAlarm_Time.BackColor = System.Drawing.Color.Transparent
        Me.txtAlarm_Time.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlarm_Time.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtAlarm_Time.Location = New System.Drawing.Point(376, 88)
        Me.txtAlarm_Time.Name = "txtAlarm_Time"
        Me.txtAlarm_Time.Size = New System.Drawing.Size(208, 24)
        Me.txtAlarm_Time.TabIndex = 6
        Me.txtAlarm_Time.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(592, 48)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        Me.btnCancel.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.BackColor = System.Drawing.Color.Transparent
        Me.btnEdit.Enabled = False
        Me.btnEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEdit.Location = New System.Drawing.Point(592, 24)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(88, 24)
        Me.btnEdit.TabIndex = 20
        Me.btnEdit.Text = "Edit Note"
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'Note_Container
        '
        Me.Note_Container.BackColor = System.Drawing.Color.Black
        Me.Note_Container.Controls.Add(Me.btnNew)
        Me.Note_Container.Controls.Add(Me.btnDay_Add)
        Me.Note_Container.Controls.Add(Me.btnMinute_Add)
        Me.Note_Container.Controls.Add(Me.btnHour_Sub)
        Me.Note_Container.Controls.Add(Me.btnSave)
        Me.Note_Container.Controls.Add(Me.btnDay_Sub)
        Me.Note_Container.Controls.Add(Me.btnMinute_Sub)
        Me.Note_Container.Controls.Add(Me.btnCancel)
        Me.Note_Container.Controls.Add(Me.btnHour_Add)
        Me.Note_Container.Controls.Add(Me.chkAlarm)
        Me.Note_Container.Controls.Add(Me.lblChars_Remaining)
        Me.Note_Container.Controls.Add(Me.lstNotes)
        Me.Note_Container.Controls.Add(Me.txtSubject)
        Me.Note_Container.Controls.Add(Me.txtNote)
        Me.Note_Container.Controls.Add(Me.txtAlarm_Time)
        Me.Note_Container.Controls.Add(Me.lblSubject)
        Me.Note_Container.Controls.Add(Me.lblAlarm_Time)
        Me.Note_Container.Controls.Add(Me.btnEdit)
        Me.Note_Container.Controls.Add(Me.btnDelete)
        Me.Note_Container.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Note_Container.Location = New System.Drawing.Point(40, 80)
        Me.Note_Container.Name = "Note_Container"
        Me.Note_Container.Size = New System.Drawing.Size(688, 432)
        Me.Note_Container.TabIndex = 21
        '
        'btnNew
        '
        Me.btnNew.Enabled = False
        Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNew.Location = New System.Drawing.Point(592, 3)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(88, 23)
        Me.btnNew.TabIndex = 23
        Me.btnNew.Text = "New Note"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'notes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(768, 544)
        Me.Controls.Add(Me.Note_Container)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblField_Title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "notes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "notes"
        Me.Note_Container.ResumeLayout(False)
        Me.Note_Container.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
