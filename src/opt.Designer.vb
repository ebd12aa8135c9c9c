<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class opt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents CheckBox_ComAuto As System.Windows.Forms.CheckBox
    Public WithEvents Label_Comport As System.Windows.Forms.Label
    Public WithEvents NumericUpDown_Comport As System.Windows.Forms.NumericUpDown
    Public WithEvents CheckBox_XtalOuter As System.Windows.Forms.CheckBox
    Public WithEvents Label_ServoCenter As System.Windows.Forms.Label
    Public WithEvents NumericUpDown_ServoCenter As System.Windows.Forms.NumericUpDown
    Public WithEvents Label_ServoRight As System.Windows.Forms.Label
    Public WithEvents NumericUpDown_ServoRight As System.Windows.Forms.NumericUpDown
    Public WithEvents Label_AdvanceCenter As System.Windows.Forms.Label
    Public WithEvents NumericUpDown_AdvanceCenter As System.Windows.Forms.NumericUpDown
    Public WithEvents CommandOk As System.Windows.Forms.Button
    Public WithEvents CommandCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CheckBox_ComAuto = New System.Windows.Forms.CheckBox()
        Me.Label_Comport = New System.Windows.Forms.Label()
        Me.NumericUpDown_Comport = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_XtalOuter = New System.Windows.Forms.CheckBox()
        Me.Label_ServoCenter = New System.Windows.Forms.Label()
        Me.NumericUpDown_ServoCenter = New System.Windows.Forms.NumericUpDown()
        Me.Label_ServoRight = New System.Windows.Forms.Label()
        Me.NumericUpDown_ServoRight = New System.Windows.Forms.NumericUpDown()
        Me.Label_AdvanceCenter = New System.Windows.Forms.Label()
        Me.NumericUpDown_AdvanceCenter = New System.Windows.Forms.NumericUpDown()
        Me.CommandOk = New System.Windows.Forms.Button()
        Me.CommandCancel = New System.Windows.Forms.Button()
        CType(Me.NumericUpDown_Comport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_ServoCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_ServoRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_AdvanceCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckBox_ComAuto
        '
        Me.CheckBox_ComAuto.Location = New System.Drawing.Point(12, 12)
        Me.CheckBox_ComAuto.Name = "CheckBox_ComAuto"
        Me.CheckBox_ComAuto.Size = New System.Drawing.Size(300, 20)
        Me.CheckBox_ComAuto.Text = "COMポートを自動で検索する"
        '
        'Label_Comport
        '
        Me.Label_Comport.Location = New System.Drawing.Point(12, 42)
        Me.Label_Comport.Name = "Label_Comport"
        Me.Label_Comport.Size = New System.Drawing.Size(190, 20)
        Me.Label_Comport.Text = "自動検索しないときのCOMポート"
        '
        'NumericUpDown_Comport
        '
        Me.NumericUpDown_Comport.Location = New System.Drawing.Point(212, 40)
        Me.NumericUpDown_Comport.Maximum = New Decimal(New Integer() {256, 0, 0, 0})
        Me.NumericUpDown_Comport.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_Comport.Name = "NumericUpDown_Comport"
        Me.NumericUpDown_Comport.Size = New System.Drawing.Size(100, 20)
        Me.NumericUpDown_Comport.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox_XtalOuter
        '
        Me.CheckBox_XtalOuter.Location = New System.Drawing.Point(12, 72)
        Me.CheckBox_XtalOuter.Name = "CheckBox_XtalOuter"
        Me.CheckBox_XtalOuter.Size = New System.Drawing.Size(300, 20)
        Me.CheckBox_XtalOuter.Text = "外付けクリスタルを使用する"
        '
        'Label_ServoCenter
        '
        Me.Label_ServoCenter.Location = New System.Drawing.Point(12, 104)
        Me.Label_ServoCenter.Name = "Label_ServoCenter"
        Me.Label_ServoCenter.Size = New System.Drawing.Size(190, 20)
        Me.Label_ServoCenter.Text = "サーボ中心のパルス幅 [ms]"
        '
        'NumericUpDown_ServoCenter
        '
        Me.NumericUpDown_ServoCenter.DecimalPlaces = 2
        Me.NumericUpDown_ServoCenter.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NumericUpDown_ServoCenter.Location = New System.Drawing.Point(212, 102)
        Me.NumericUpDown_ServoCenter.Maximum = New Decimal(New Integer() {999, 0, 0, 131072})
        Me.NumericUpDown_ServoCenter.Name = "NumericUpDown_ServoCenter"
        Me.NumericUpDown_ServoCenter.Size = New System.Drawing.Size(100, 20)
        '
        'Label_ServoRight
        '
        Me.Label_ServoRight.Location = New System.Drawing.Point(12, 134)
        Me.Label_ServoRight.Name = "Label_ServoRight"
        Me.Label_ServoRight.Size = New System.Drawing.Size(190, 20)
        Me.Label_ServoRight.Text = "サーボ右端のパルス幅 [ms]"
        '
        'NumericUpDown_ServoRight
        '
        Me.NumericUpDown_ServoRight.DecimalPlaces = 2
        Me.NumericUpDown_ServoRight.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NumericUpDown_ServoRight.Location = New System.Drawing.Point(212, 132)
        Me.NumericUpDown_ServoRight.Maximum = New Decimal(New Integer() {999, 0, 0, 131072})
        Me.NumericUpDown_ServoRight.Name = "NumericUpDown_ServoRight"
        Me.NumericUpDown_ServoRight.Size = New System.Drawing.Size(100, 20)
        '
        'Label_AdvanceCenter
        '
        Me.Label_AdvanceCenter.Location = New System.Drawing.Point(12, 164)
        Me.Label_AdvanceCenter.Name = "Label_AdvanceCenter"
        Me.Label_AdvanceCenter.Size = New System.Drawing.Size(190, 20)
        Me.Label_AdvanceCenter.Text = "Advance 中心のA/D値"
        '
        'NumericUpDown_AdvanceCenter
        '
        Me.NumericUpDown_AdvanceCenter.Location = New System.Drawing.Point(212, 162)
        Me.NumericUpDown_AdvanceCenter.Maximum = New Decimal(New Integer() {1023, 0, 0, 0})
        Me.NumericUpDown_AdvanceCenter.Name = "NumericUpDown_AdvanceCenter"
        Me.NumericUpDown_AdvanceCenter.Size = New System.Drawing.Size(100, 20)
        '
        'CommandOk
        '
        Me.CommandOk.Location = New System.Drawing.Point(136, 200)
        Me.CommandOk.Name = "CommandOk"
        Me.CommandOk.Size = New System.Drawing.Size(85, 26)
        Me.CommandOk.Text = "OK"
        '
        'CommandCancel
        '
        Me.CommandCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CommandCancel.Location = New System.Drawing.Point(227, 200)
        Me.CommandCancel.Name = "CommandCancel"
        Me.CommandCancel.Size = New System.Drawing.Size(85, 26)
        Me.CommandCancel.Text = "キャンセル"
        '
        'opt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 238)
        Me.Controls.Add(Me.CheckBox_ComAuto)
        Me.Controls.Add(Me.Label_Comport)
        Me.Controls.Add(Me.NumericUpDown_Comport)
        Me.Controls.Add(Me.CheckBox_XtalOuter)
        Me.Controls.Add(Me.Label_ServoCenter)
        Me.Controls.Add(Me.NumericUpDown_ServoCenter)
        Me.Controls.Add(Me.Label_ServoRight)
        Me.Controls.Add(Me.NumericUpDown_ServoRight)
        Me.Controls.Add(Me.Label_AdvanceCenter)
        Me.Controls.Add(Me.NumericUpDown_AdvanceCenter)
        Me.Controls.Add(Me.CommandOk)
        Me.Controls.Add(Me.CommandCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "opt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "オプション"
        CType(Me.NumericUpDown_Comport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_ServoCenter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_ServoRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_AdvanceCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
