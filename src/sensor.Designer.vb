<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class sensor
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents _CheckCompare_3 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckCompare_2 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckCompare_1 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckCompare_0 As System.Windows.Forms.CheckBox
	Public WithEvents CommandCancel As System.Windows.Forms.Button
	Public WithEvents CommandOk As System.Windows.Forms.Button
	Public WithEvents ComboNo As System.Windows.Forms.ComboBox
	Public WithEvents ComboYes As System.Windows.Forms.ComboBox
	Public WithEvents _CheckMask_3 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckMask_2 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckMask_1 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckMask_0 As System.Windows.Forms.CheckBox
	Public WithEvents LabelNo As System.Windows.Forms.Label
	Public WithEvents LabelYes As System.Windows.Forms.Label
	Public WithEvents LabelCompare As System.Windows.Forms.Label
	Public WithEvents LabelMask As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(sensor))
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me._CheckCompare_3 = New System.Windows.Forms.CheckBox()
        Me._CheckCompare_2 = New System.Windows.Forms.CheckBox()
        Me._CheckCompare_1 = New System.Windows.Forms.CheckBox()
        Me._CheckCompare_0 = New System.Windows.Forms.CheckBox()
        Me.CommandCancel = New System.Windows.Forms.Button()
        Me.CommandOk = New System.Windows.Forms.Button()
        Me.ComboNo = New System.Windows.Forms.ComboBox()
        Me.ComboYes = New System.Windows.Forms.ComboBox()
        Me._CheckMask_3 = New System.Windows.Forms.CheckBox()
        Me._CheckMask_2 = New System.Windows.Forms.CheckBox()
        Me._CheckMask_1 = New System.Windows.Forms.CheckBox()
        Me._CheckMask_0 = New System.Windows.Forms.CheckBox()
        Me.LabelNo = New System.Windows.Forms.Label()
        Me.LabelYes = New System.Windows.Forms.Label()
        Me.LabelCompare = New System.Windows.Forms.Label()
        Me.LabelMask = New System.Windows.Forms.Label()
        Me._CheckCompare_7 = New System.Windows.Forms.CheckBox()
        Me._CheckCompare_6 = New System.Windows.Forms.CheckBox()
        Me._CheckCompare_5 = New System.Windows.Forms.CheckBox()
        Me._CheckCompare_4 = New System.Windows.Forms.CheckBox()
        Me._CheckMask_7 = New System.Windows.Forms.CheckBox()
        Me._CheckMask_6 = New System.Windows.Forms.CheckBox()
        Me._CheckMask_5 = New System.Windows.Forms.CheckBox()
        Me._CheckMask_4 = New System.Windows.Forms.CheckBox()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        '_CheckCompare_3
        '
        Me._CheckCompare_3.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCompare_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCompare_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckCompare_3, "_CheckCompare_3")
        Me._CheckCompare_3.Name = "_CheckCompare_3"
        Me._CheckCompare_3.UseVisualStyleBackColor = False
        '
        '_CheckCompare_2
        '
        Me._CheckCompare_2.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCompare_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCompare_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckCompare_2, "_CheckCompare_2")
        Me._CheckCompare_2.Name = "_CheckCompare_2"
        Me._CheckCompare_2.UseVisualStyleBackColor = False
        '
        '_CheckCompare_1
        '
        Me._CheckCompare_1.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCompare_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCompare_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckCompare_1, "_CheckCompare_1")
        Me._CheckCompare_1.Name = "_CheckCompare_1"
        Me._CheckCompare_1.UseVisualStyleBackColor = False
        '
        '_CheckCompare_0
        '
        Me._CheckCompare_0.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCompare_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCompare_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckCompare_0, "_CheckCompare_0")
        Me._CheckCompare_0.Name = "_CheckCompare_0"
        Me._CheckCompare_0.UseVisualStyleBackColor = False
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
        'ComboNo
        '
        Me.ComboNo.BackColor = System.Drawing.SystemColors.Window
        Me.ComboNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNo.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboNo, "ComboNo")
        Me.ComboNo.Name = "ComboNo"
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
        '_CheckMask_3
        '
        Me._CheckMask_3.BackColor = System.Drawing.SystemColors.Control
        Me._CheckMask_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckMask_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckMask_3, "_CheckMask_3")
        Me._CheckMask_3.Name = "_CheckMask_3"
        Me._CheckMask_3.UseVisualStyleBackColor = False
        '
        '_CheckMask_2
        '
        Me._CheckMask_2.BackColor = System.Drawing.SystemColors.Control
        Me._CheckMask_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckMask_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckMask_2, "_CheckMask_2")
        Me._CheckMask_2.Name = "_CheckMask_2"
        Me._CheckMask_2.UseVisualStyleBackColor = False
        '
        '_CheckMask_1
        '
        Me._CheckMask_1.BackColor = System.Drawing.SystemColors.Control
        Me._CheckMask_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckMask_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckMask_1, "_CheckMask_1")
        Me._CheckMask_1.Name = "_CheckMask_1"
        Me._CheckMask_1.UseVisualStyleBackColor = False
        '
        '_CheckMask_0
        '
        Me._CheckMask_0.BackColor = System.Drawing.SystemColors.Control
        Me._CheckMask_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckMask_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckMask_0, "_CheckMask_0")
        Me._CheckMask_0.Name = "_CheckMask_0"
        Me._CheckMask_0.UseVisualStyleBackColor = False
        '
        'LabelNo
        '
        Me.LabelNo.BackColor = System.Drawing.SystemColors.Control
        Me.LabelNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelNo.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelNo, "LabelNo")
        Me.LabelNo.Name = "LabelNo"
        '
        'LabelYes
        '
        Me.LabelYes.BackColor = System.Drawing.SystemColors.Control
        Me.LabelYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelYes.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelYes, "LabelYes")
        Me.LabelYes.Name = "LabelYes"
        '
        'LabelCompare
        '
        Me.LabelCompare.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCompare.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCompare.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelCompare, "LabelCompare")
        Me.LabelCompare.Name = "LabelCompare"
        '
        'LabelMask
        '
        Me.LabelMask.BackColor = System.Drawing.SystemColors.Control
        Me.LabelMask.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelMask.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelMask, "LabelMask")
        Me.LabelMask.Name = "LabelMask"
        '
        '_CheckCompare_7
        '
        Me._CheckCompare_7.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCompare_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCompare_7.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckCompare_7, "_CheckCompare_7")
        Me._CheckCompare_7.Name = "_CheckCompare_7"
        Me._CheckCompare_7.UseVisualStyleBackColor = False
        '
        '_CheckCompare_6
        '
        Me._CheckCompare_6.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCompare_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCompare_6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckCompare_6, "_CheckCompare_6")
        Me._CheckCompare_6.Name = "_CheckCompare_6"
        Me._CheckCompare_6.UseVisualStyleBackColor = False
        '
        '_CheckCompare_5
        '
        Me._CheckCompare_5.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCompare_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCompare_5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckCompare_5, "_CheckCompare_5")
        Me._CheckCompare_5.Name = "_CheckCompare_5"
        Me._CheckCompare_5.UseVisualStyleBackColor = False
        '
        '_CheckCompare_4
        '
        Me._CheckCompare_4.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCompare_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCompare_4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckCompare_4, "_CheckCompare_4")
        Me._CheckCompare_4.Name = "_CheckCompare_4"
        Me._CheckCompare_4.UseVisualStyleBackColor = False
        '
        '_CheckMask_7
        '
        Me._CheckMask_7.BackColor = System.Drawing.SystemColors.Control
        Me._CheckMask_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckMask_7.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckMask_7, "_CheckMask_7")
        Me._CheckMask_7.Name = "_CheckMask_7"
        Me._CheckMask_7.UseVisualStyleBackColor = False
        '
        '_CheckMask_6
        '
        Me._CheckMask_6.BackColor = System.Drawing.SystemColors.Control
        Me._CheckMask_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckMask_6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckMask_6, "_CheckMask_6")
        Me._CheckMask_6.Name = "_CheckMask_6"
        Me._CheckMask_6.UseVisualStyleBackColor = False
        '
        '_CheckMask_5
        '
        Me._CheckMask_5.BackColor = System.Drawing.SystemColors.Control
        Me._CheckMask_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckMask_5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckMask_5, "_CheckMask_5")
        Me._CheckMask_5.Name = "_CheckMask_5"
        Me._CheckMask_5.UseVisualStyleBackColor = False
        '
        '_CheckMask_4
        '
        Me._CheckMask_4.BackColor = System.Drawing.SystemColors.Control
        Me._CheckMask_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckMask_4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckMask_4, "_CheckMask_4")
        Me._CheckMask_4.Name = "_CheckMask_4"
        Me._CheckMask_4.UseVisualStyleBackColor = False
        '
        'sensor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me._CheckCompare_7)
        Me.Controls.Add(Me._CheckCompare_6)
        Me.Controls.Add(Me._CheckCompare_5)
        Me.Controls.Add(Me._CheckCompare_4)
        Me.Controls.Add(Me._CheckMask_7)
        Me.Controls.Add(Me._CheckMask_6)
        Me.Controls.Add(Me._CheckMask_5)
        Me.Controls.Add(Me._CheckMask_4)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me._CheckCompare_3)
        Me.Controls.Add(Me._CheckCompare_2)
        Me.Controls.Add(Me._CheckCompare_1)
        Me.Controls.Add(Me._CheckCompare_0)
        Me.Controls.Add(Me.CommandCancel)
        Me.Controls.Add(Me.CommandOk)
        Me.Controls.Add(Me.ComboNo)
        Me.Controls.Add(Me.ComboYes)
        Me.Controls.Add(Me._CheckMask_3)
        Me.Controls.Add(Me._CheckMask_2)
        Me.Controls.Add(Me._CheckMask_1)
        Me.Controls.Add(Me._CheckMask_0)
        Me.Controls.Add(Me.LabelNo)
        Me.Controls.Add(Me.LabelYes)
        Me.Controls.Add(Me.LabelCompare)
        Me.Controls.Add(Me.LabelMask)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "sensor"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents _CheckMask_7 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckMask_6 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckMask_5 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckMask_4 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckCompare_7 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckCompare_6 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckCompare_5 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckCompare_4 As System.Windows.Forms.CheckBox
#End Region
End Class
