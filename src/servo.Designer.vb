<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class servo
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents CommandCancel As System.Windows.Forms.Button
    Public WithEvents CommandOk As System.Windows.Forms.Button
    Public WithEvents ComboYes As System.Windows.Forms.ComboBox
    Public WithEvents LabelYes As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(servo))
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.CommandCancel = New System.Windows.Forms.Button()
        Me.CommandOk = New System.Windows.Forms.Button()
        Me.ComboYes = New System.Windows.Forms.ComboBox()
        Me.LabelYes = New System.Windows.Forms.Label()
        Me.GroupBox_ServoValue = New System.Windows.Forms.GroupBox()
        Me.Button_Servo_DOWN = New System.Windows.Forms.Button()
        Me.Button_Servo_UP = New System.Windows.Forms.Button()
        Me.TextBox_Servo = New System.Windows.Forms.TextBox()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_ServoValue.SuspendLayout()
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
        'GroupBox_ServoValue
        '
        Me.GroupBox_ServoValue.Controls.Add(Me.Button_Servo_DOWN)
        Me.GroupBox_ServoValue.Controls.Add(Me.Button_Servo_UP)
        Me.GroupBox_ServoValue.Controls.Add(Me.TextBox_Servo)
        resources.ApplyResources(Me.GroupBox_ServoValue, "GroupBox_ServoValue")
        Me.GroupBox_ServoValue.Name = "GroupBox_ServoValue"
        Me.GroupBox_ServoValue.TabStop = False
        '
        'Button_Servo_DOWN
        '
        Me.Button_Servo_DOWN.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Servo_DOWN.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Button_Servo_DOWN, "Button_Servo_DOWN")
        Me.Button_Servo_DOWN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Servo_DOWN.Name = "Button_Servo_DOWN"
        Me.Button_Servo_DOWN.TabStop = False
        Me.Button_Servo_DOWN.UseVisualStyleBackColor = False
        '
        'Button_Servo_UP
        '
        Me.Button_Servo_UP.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Servo_UP.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Button_Servo_UP, "Button_Servo_UP")
        Me.Button_Servo_UP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Servo_UP.Name = "Button_Servo_UP"
        Me.Button_Servo_UP.TabStop = False
        Me.Button_Servo_UP.UseVisualStyleBackColor = False
        '
        'TextBox_Servo
        '
        resources.ApplyResources(Me.TextBox_Servo, "TextBox_Servo")
        Me.TextBox_Servo.Name = "TextBox_Servo"
        '
        'servo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.GroupBox_ServoValue)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.CommandCancel)
        Me.Controls.Add(Me.CommandOk)
        Me.Controls.Add(Me.ComboYes)
        Me.Controls.Add(Me.LabelYes)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "servo"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_ServoValue.ResumeLayout(False)
        Me.GroupBox_ServoValue.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox_ServoValue As System.Windows.Forms.GroupBox
    Public WithEvents Button_Servo_DOWN As System.Windows.Forms.Button
    Public WithEvents Button_Servo_UP As System.Windows.Forms.Button
    Friend WithEvents TextBox_Servo As System.Windows.Forms.TextBox
End Class
