Partial Class main
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main))
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
        Me.Picture2 = New System.Windows.Forms.Panel
        Me.Picture3 = New System.Windows.Forms.PictureBox
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.HScroll1 = New System.Windows.Forms.HScrollBar
        Me.VScroll1 = New System.Windows.Forms.VScrollBar
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.ButtonCut = New System.Windows.Forms.Button
        Me.ButtonCopy = New System.Windows.Forms.Button
        Me.ButtonPaste = New System.Windows.Forms.Button
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.ButtonTransfer = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SerialPort1 = New ReceivingSerialPort(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBoxType = New System.Windows.Forms.ComboBox
        Me.GroupBox_Line = New System.Windows.Forms.GroupBox
        Me.RadioButton_Black = New System.Windows.Forms.RadioButton
        Me.RadioButton_White = New System.Windows.Forms.RadioButton
        Me.Label_Line = New System.Windows.Forms.Label
        Me.Label_Type = New System.Windows.Forms.Label
        Me.Label_MaxPwm = New System.Windows.Forms.Label
        Me.GroupBox_Pwm = New System.Windows.Forms.GroupBox
        Me.NumericUpDown_RUN_PWM_R = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label_Right = New System.Windows.Forms.Label
        Me.NumericUpDown_RUN_PWM_L = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label_Left = New System.Windows.Forms.Label
        Me.ButtonSimulator = New System.Windows.Forms.Button
        Me.mnu_file = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_new = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_open = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_save = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_save_as = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_dummy0 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_print = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_dummy1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_end = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_tool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_option = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_OpenDevicemanager = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_logGet = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_FirmwareWrite = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_help = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_version = New System.Windows.Forms.ToolStripMenuItem
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.Picture2.SuspendLayout()
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox_Line.SuspendLayout()
        Me.GroupBox_Pwm.SuspendLayout()
        CType(Me.NumericUpDown_RUN_PWM_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_RUN_PWM_L, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Control
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture2.Controls.Add(Me.Picture3)
        Me.Picture2.Controls.Add(Me.Picture1)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Picture2, "Picture2")
        Me.Picture2.Name = "Picture2"
        Me.Picture2.TabStop = True
        '
        'Picture3
        '
        Me.Picture3.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.Picture3, "Picture3")
        Me.Picture3.Name = "Picture3"
        Me.Picture3.TabStop = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.Gray
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Picture1, "Picture1")
        Me.Picture1.Name = "Picture1"
        Me.Picture1.TabStop = False
        '
        'HScroll1
        '
        Me.HScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.HScroll1.LargeChange = 80
        resources.ApplyResources(Me.HScroll1, "HScroll1")
        Me.HScroll1.Maximum = 1079
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.SmallChange = 20
        '
        'VScroll1
        '
        Me.VScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VScroll1.LargeChange = 80
        resources.ApplyResources(Me.VScroll1, "VScroll1")
        Me.VScroll1.Maximum = 1079
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.SmallChange = 20
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Name = "Button1"
        Me.Button1.TabStop = False
        Me.Button1.Tag = "DefStart"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.TabStop = False
        Me.Button2.Tag = "DefNop"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.TabStop = False
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.TabStop = False
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        Me.Button5.TabStop = False
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        Me.Button6.TabStop = False
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        resources.ApplyResources(Me.Button7, "Button7")
        Me.Button7.Name = "Button7"
        Me.Button7.TabStop = False
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        resources.ApplyResources(Me.Button8, "Button8")
        Me.Button8.Name = "Button8"
        Me.Button8.TabStop = False
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        resources.ApplyResources(Me.Button9, "Button9")
        Me.Button9.Name = "Button9"
        Me.Button9.TabStop = False
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        resources.ApplyResources(Me.Button10, "Button10")
        Me.Button10.Name = "Button10"
        Me.Button10.TabStop = False
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        resources.ApplyResources(Me.Button11, "Button11")
        Me.Button11.Name = "Button11"
        Me.Button11.TabStop = False
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        resources.ApplyResources(Me.Button12, "Button12")
        Me.Button12.Name = "Button12"
        Me.Button12.TabStop = False
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        resources.ApplyResources(Me.Button13, "Button13")
        Me.Button13.Name = "Button13"
        Me.Button13.TabStop = False
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        resources.ApplyResources(Me.Button14, "Button14")
        Me.Button14.Name = "Button14"
        Me.Button14.TabStop = False
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        resources.ApplyResources(Me.Button15, "Button15")
        Me.Button15.BackColor = System.Drawing.SystemColors.Control
        Me.Button15.Name = "Button15"
        Me.Button15.TabStop = False
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        resources.ApplyResources(Me.Button16, "Button16")
        Me.Button16.Name = "Button16"
        Me.Button16.TabStop = False
        Me.Button16.UseVisualStyleBackColor = True
        '
        'ButtonCut
        '
        Me.ButtonCut.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonCut, "ButtonCut")
        Me.ButtonCut.Name = "ButtonCut"
        Me.ButtonCut.TabStop = False
        Me.ButtonCut.UseVisualStyleBackColor = True
        '
        'ButtonCopy
        '
        Me.ButtonCopy.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonCopy, "ButtonCopy")
        Me.ButtonCopy.Name = "ButtonCopy"
        Me.ButtonCopy.TabStop = False
        Me.ButtonCopy.UseVisualStyleBackColor = True
        '
        'ButtonPaste
        '
        Me.ButtonPaste.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonPaste, "ButtonPaste")
        Me.ButtonPaste.Name = "ButtonPaste"
        Me.ButtonPaste.TabStop = False
        Me.ButtonPaste.UseVisualStyleBackColor = True
        '
        'ButtonDelete
        '
        Me.ButtonDelete.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonDelete, "ButtonDelete")
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.TabStop = False
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonTransfer
        '
        Me.ButtonTransfer.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonTransfer, "ButtonTransfer")
        Me.ButtonTransfer.Name = "ButtonTransfer"
        Me.ButtonTransfer.TabStop = False
        Me.ButtonTransfer.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1, Me.ToolStripStatusLabel2})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        '
        'ToolStripProgressBar1
        '
        resources.ApplyResources(Me.ToolStripProgressBar1, "ToolStripProgressBar1")
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        '
        'ToolStripStatusLabel2
        '
        resources.ApplyResources(Me.ToolStripStatusLabel2, "ToolStripStatusLabel2")
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        '
        'ComboBoxType
        '
        Me.ComboBoxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBoxType, "ComboBoxType")
        Me.ComboBoxType.Name = "ComboBoxType"
        '
        'GroupBox_Line
        '
        Me.GroupBox_Line.Controls.Add(Me.RadioButton_Black)
        Me.GroupBox_Line.Controls.Add(Me.RadioButton_White)
        resources.ApplyResources(Me.GroupBox_Line, "GroupBox_Line")
        Me.GroupBox_Line.Name = "GroupBox_Line"
        Me.GroupBox_Line.TabStop = False
        '
        'RadioButton_Black
        '
        resources.ApplyResources(Me.RadioButton_Black, "RadioButton_Black")
        Me.RadioButton_Black.Name = "RadioButton_Black"
        Me.RadioButton_Black.TabStop = True
        Me.RadioButton_Black.UseVisualStyleBackColor = True
        '
        'RadioButton_White
        '
        resources.ApplyResources(Me.RadioButton_White, "RadioButton_White")
        Me.RadioButton_White.Name = "RadioButton_White"
        Me.RadioButton_White.TabStop = True
        Me.RadioButton_White.UseVisualStyleBackColor = True
        '
        'Label_Line
        '
        Me.Label_Line.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Line.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Line, "Label_Line")
        Me.Label_Line.Name = "Label_Line"
        '
        'Label_Type
        '
        Me.Label_Type.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Type.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Type, "Label_Type")
        Me.Label_Type.Name = "Label_Type"
        '
        'Label_MaxPwm
        '
        Me.Label_MaxPwm.BackColor = System.Drawing.SystemColors.Control
        Me.Label_MaxPwm.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_MaxPwm.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_MaxPwm, "Label_MaxPwm")
        Me.Label_MaxPwm.Name = "Label_MaxPwm"
        '
        'GroupBox_Pwm
        '
        Me.GroupBox_Pwm.Controls.Add(Me.NumericUpDown_RUN_PWM_R)
        Me.GroupBox_Pwm.Controls.Add(Me.Label1)
        Me.GroupBox_Pwm.Controls.Add(Me.Label_Right)
        Me.GroupBox_Pwm.Controls.Add(Me.NumericUpDown_RUN_PWM_L)
        Me.GroupBox_Pwm.Controls.Add(Me.Label9)
        Me.GroupBox_Pwm.Controls.Add(Me.Label_Left)
        resources.ApplyResources(Me.GroupBox_Pwm, "GroupBox_Pwm")
        Me.GroupBox_Pwm.Name = "GroupBox_Pwm"
        Me.GroupBox_Pwm.TabStop = False
        '
        'NumericUpDown_RUN_PWM_R
        '
        resources.ApplyResources(Me.NumericUpDown_RUN_PWM_R, "NumericUpDown_RUN_PWM_R")
        Me.NumericUpDown_RUN_PWM_R.Name = "NumericUpDown_RUN_PWM_R"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label_Right
        '
        Me.Label_Right.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Right.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Right.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Right, "Label_Right")
        Me.Label_Right.Name = "Label_Right"
        '
        'NumericUpDown_RUN_PWM_L
        '
        resources.ApplyResources(Me.NumericUpDown_RUN_PWM_L, "NumericUpDown_RUN_PWM_L")
        Me.NumericUpDown_RUN_PWM_L.Name = "NumericUpDown_RUN_PWM_L"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label_Left
        '
        Me.Label_Left.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Left.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Left.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Left, "Label_Left")
        Me.Label_Left.Name = "Label_Left"
        '
        'ButtonSimulator
        '
        Me.ButtonSimulator.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonSimulator, "ButtonSimulator")
        Me.ButtonSimulator.Name = "ButtonSimulator"
        Me.ButtonSimulator.TabStop = False
        Me.ButtonSimulator.UseVisualStyleBackColor = True
        '
        'mnu_file
        '
        Me.mnu_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_new, Me.mnu_open, Me.mnu_save, Me.mnu_save_as, Me.mnu_dummy0, Me.mnu_print, Me.mnu_dummy1, Me.mnu_end})
        Me.mnu_file.Name = "mnu_file"
        resources.ApplyResources(Me.mnu_file, "mnu_file")
        '
        'mnu_new
        '
        Me.mnu_new.Name = "mnu_new"
        resources.ApplyResources(Me.mnu_new, "mnu_new")
        '
        'mnu_open
        '
        Me.mnu_open.Name = "mnu_open"
        resources.ApplyResources(Me.mnu_open, "mnu_open")
        '
        'mnu_save
        '
        Me.mnu_save.Name = "mnu_save"
        resources.ApplyResources(Me.mnu_save, "mnu_save")
        '
        'mnu_save_as
        '
        Me.mnu_save_as.Name = "mnu_save_as"
        resources.ApplyResources(Me.mnu_save_as, "mnu_save_as")
        '
        'mnu_dummy0
        '
        Me.mnu_dummy0.Name = "mnu_dummy0"
        resources.ApplyResources(Me.mnu_dummy0, "mnu_dummy0")
        '
        'mnu_print
        '
        Me.mnu_print.Name = "mnu_print"
        resources.ApplyResources(Me.mnu_print, "mnu_print")
        '
        'mnu_dummy1
        '
        Me.mnu_dummy1.Name = "mnu_dummy1"
        resources.ApplyResources(Me.mnu_dummy1, "mnu_dummy1")
        '
        'mnu_end
        '
        Me.mnu_end.Name = "mnu_end"
        resources.ApplyResources(Me.mnu_end, "mnu_end")
        '
        'mnu_tool
        '
        Me.mnu_tool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_option, Me.mnu_OpenDevicemanager, Me.mnu_logGet, Me.mnu_FirmwareWrite})
        Me.mnu_tool.Name = "mnu_tool"
        resources.ApplyResources(Me.mnu_tool, "mnu_tool")
        '
        'mnu_option
        '
        Me.mnu_option.Name = "mnu_option"
        resources.ApplyResources(Me.mnu_option, "mnu_option")
        '
        'mnu_OpenDevicemanager
        '
        Me.mnu_OpenDevicemanager.Name = "mnu_OpenDevicemanager"
        resources.ApplyResources(Me.mnu_OpenDevicemanager, "mnu_OpenDevicemanager")
        '
        'mnu_logGet
        '
        Me.mnu_logGet.Name = "mnu_logGet"
        resources.ApplyResources(Me.mnu_logGet, "mnu_logGet")
        '
        'mnu_FirmwareWrite
        '
        Me.mnu_FirmwareWrite.Name = "mnu_FirmwareWrite"
        resources.ApplyResources(Me.mnu_FirmwareWrite, "mnu_FirmwareWrite")
        '
        'mnu_help
        '
        Me.mnu_help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_version})
        Me.mnu_help.Name = "mnu_help"
        resources.ApplyResources(Me.mnu_help, "mnu_help")
        '
        'mnu_version
        '
        Me.mnu_version.Name = "mnu_version"
        resources.ApplyResources(Me.mnu_version, "mnu_version")
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_file, Me.mnu_tool, Me.mnu_help})
        resources.ApplyResources(Me.MainMenu1, "MainMenu1")
        Me.MainMenu1.Name = "MainMenu1"
        '
        'main
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.ButtonSimulator)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Picture2)
        Me.Controls.Add(Me.ButtonTransfer)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonPaste)
        Me.Controls.Add(Me.ButtonCopy)
        Me.Controls.Add(Me.ButtonCut)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.GroupBox_Pwm)
        Me.Controls.Add(Me.ComboBoxType)
        Me.Controls.Add(Me.Label_Type)
        Me.Controls.Add(Me.GroupBox_Line)
        Me.Controls.Add(Me.Label_Line)
        Me.Controls.Add(Me.Label_MaxPwm)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.KeyPreview = True
        Me.Name = "main"
        Me.Picture2.ResumeLayout(False)
        Me.Picture2.PerformLayout()
        CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox_Line.ResumeLayout(False)
        Me.GroupBox_Line.PerformLayout()
        Me.GroupBox_Pwm.ResumeLayout(False)
        CType(Me.NumericUpDown_RUN_PWM_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_RUN_PWM_L, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
