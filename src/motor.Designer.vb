<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class motor
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents CommandCancel As System.Windows.Forms.Button
    Public WithEvents CommandOk As System.Windows.Forms.Button
    Public WithEvents ComboYes As System.Windows.Forms.ComboBox
    Public WithEvents LabelYes As System.Windows.Forms.Label
    Friend WithEvents GroupBox_LeftMotor As GroupBox
    Friend WithEvents CheckBox1 As CheckBox
    Public WithEvents Button_PWM_L_DOWN As Button
    Public WithEvents Button_PWM_L_UP As Button
    Friend WithEvents TextBox_PWM_L As TextBox
    Friend WithEvents GroupBox_RightMotor As GroupBox
    Public WithEvents Button_PWM_R_DOWN As Button
    Public WithEvents Button_PWM_R_UP As Button
    Friend WithEvents TextBox_PWM_R As TextBox
    Friend WithEvents CheckBox2 As CheckBox

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(motor))
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.CommandCancel = New System.Windows.Forms.Button()
        Me.CommandOk = New System.Windows.Forms.Button()
        Me.ComboYes = New System.Windows.Forms.ComboBox()
        Me.LabelYes = New System.Windows.Forms.Label()
        Me.GroupBox_LeftMotor = New System.Windows.Forms.GroupBox()
        Me.Button_PWM_L_DOWN = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button_PWM_L_UP = New System.Windows.Forms.Button()
        Me.TextBox_PWM_L = New System.Windows.Forms.TextBox()
        Me.GroupBox_RightMotor = New System.Windows.Forms.GroupBox()
        Me.Button_PWM_R_DOWN = New System.Windows.Forms.Button()
        Me.Button_PWM_R_UP = New System.Windows.Forms.Button()
        Me.TextBox_PWM_R = New System.Windows.Forms.TextBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_LeftMotor.SuspendLayout()
        Me.GroupBox_RightMotor.SuspendLayout()
        Me.SuspendLayout()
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
        'CommandCancel
        '
        Me.CommandCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CommandCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandCancel.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.CommandCancel, "CommandCancel")
        Me.CommandCancel.Name = "CommandCancel"
        Me.CommandCancel.UseVisualStyleBackColor = False
        '
        'CommandOk
        '
        Me.CommandOk.BackColor = System.Drawing.SystemColors.Control
        Me.CommandOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandOk.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.CommandOk, "CommandOk")
        Me.CommandOk.Name = "CommandOk"
        Me.CommandOk.UseVisualStyleBackColor = False
        '
        'ComboYes
        '
        Me.ComboYes.BackColor = System.Drawing.SystemColors.Window
        Me.ComboYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboYes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboYes.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboYes, "ComboYes")
        Me.ComboYes.Name = "ComboYes"
        '
        'LabelYes
        '
        Me.LabelYes.BackColor = System.Drawing.SystemColors.Control
        Me.LabelYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelYes.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelYes, "LabelYes")
        Me.LabelYes.Name = "LabelYes"
        '
        'GroupBox_LeftMotor
        '
        Me.GroupBox_LeftMotor.Controls.Add(Me.Button_PWM_L_DOWN)
        Me.GroupBox_LeftMotor.Controls.Add(Me.CheckBox1)
        Me.GroupBox_LeftMotor.Controls.Add(Me.Button_PWM_L_UP)
        Me.GroupBox_LeftMotor.Controls.Add(Me.TextBox_PWM_L)
        resources.ApplyResources(Me.GroupBox_LeftMotor, "GroupBox_LeftMotor")
        Me.GroupBox_LeftMotor.Name = "GroupBox_LeftMotor"
        Me.GroupBox_LeftMotor.TabStop = False
        '
        'Button_PWM_L_DOWN
        '
        Me.Button_PWM_L_DOWN.BackColor = System.Drawing.SystemColors.Control
        Me.Button_PWM_L_DOWN.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Button_PWM_L_DOWN, "Button_PWM_L_DOWN")
        Me.Button_PWM_L_DOWN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_PWM_L_DOWN.Name = "Button_PWM_L_DOWN"
        Me.Button_PWM_L_DOWN.TabStop = False
        Me.Button_PWM_L_DOWN.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button_PWM_L_UP
        '
        Me.Button_PWM_L_UP.BackColor = System.Drawing.SystemColors.Control
        Me.Button_PWM_L_UP.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Button_PWM_L_UP, "Button_PWM_L_UP")
        Me.Button_PWM_L_UP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_PWM_L_UP.Name = "Button_PWM_L_UP"
        Me.Button_PWM_L_UP.TabStop = False
        Me.Button_PWM_L_UP.UseVisualStyleBackColor = False
        '
        'TextBox_PWM_L
        '
        resources.ApplyResources(Me.TextBox_PWM_L, "TextBox_PWM_L")
        Me.TextBox_PWM_L.Name = "TextBox_PWM_L"
        '
        'GroupBox_RightMotor
        '
        Me.GroupBox_RightMotor.Controls.Add(Me.Button_PWM_R_DOWN)
        Me.GroupBox_RightMotor.Controls.Add(Me.Button_PWM_R_UP)
        Me.GroupBox_RightMotor.Controls.Add(Me.TextBox_PWM_R)
        Me.GroupBox_RightMotor.Controls.Add(Me.CheckBox2)
        resources.ApplyResources(Me.GroupBox_RightMotor, "GroupBox_RightMotor")
        Me.GroupBox_RightMotor.Name = "GroupBox_RightMotor"
        Me.GroupBox_RightMotor.TabStop = False
        '
        'Button_PWM_R_DOWN
        '
        Me.Button_PWM_R_DOWN.BackColor = System.Drawing.SystemColors.Control
        Me.Button_PWM_R_DOWN.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Button_PWM_R_DOWN, "Button_PWM_R_DOWN")
        Me.Button_PWM_R_DOWN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_PWM_R_DOWN.Name = "Button_PWM_R_DOWN"
        Me.Button_PWM_R_DOWN.TabStop = False
        Me.Button_PWM_R_DOWN.UseVisualStyleBackColor = False
        '
        'Button_PWM_R_UP
        '
        Me.Button_PWM_R_UP.BackColor = System.Drawing.SystemColors.Control
        Me.Button_PWM_R_UP.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Button_PWM_R_UP, "Button_PWM_R_UP")
        Me.Button_PWM_R_UP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_PWM_R_UP.Name = "Button_PWM_R_UP"
        Me.Button_PWM_R_UP.TabStop = False
        Me.Button_PWM_R_UP.UseVisualStyleBackColor = False
        '
        'TextBox_PWM_R
        '
        resources.ApplyResources(Me.TextBox_PWM_R, "TextBox_PWM_R")
        Me.TextBox_PWM_R.Name = "TextBox_PWM_R"
        '
        'CheckBox2
        '
        resources.ApplyResources(Me.CheckBox2, "CheckBox2")
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'motor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.GroupBox_RightMotor)
        Me.Controls.Add(Me.GroupBox_LeftMotor)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.CommandCancel)
        Me.Controls.Add(Me.CommandOk)
        Me.Controls.Add(Me.ComboYes)
        Me.Controls.Add(Me.LabelYes)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "motor"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_LeftMotor.ResumeLayout(False)
        Me.GroupBox_LeftMotor.PerformLayout()
        Me.GroupBox_RightMotor.ResumeLayout(False)
        Me.GroupBox_RightMotor.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
