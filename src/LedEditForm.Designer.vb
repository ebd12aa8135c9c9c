<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LedEditForm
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
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents CommandCancel As System.Windows.Forms.Button
	Public WithEvents CommandOk As System.Windows.Forms.Button
	Public WithEvents ComboYes As System.Windows.Forms.ComboBox
	Public WithEvents LabelYes As System.Windows.Forms.Label
	Public WithEvents LabelLeft As System.Windows.Forms.Label
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public WithEvents _CheckLed_3 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckLed_2 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckLed_1 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckLed_0 As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LedEditForm))
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.CommandCancel = New System.Windows.Forms.Button()
        Me.CommandOk = New System.Windows.Forms.Button()
        Me.ComboYes = New System.Windows.Forms.ComboBox()
        Me.LabelYes = New System.Windows.Forms.Label()
        Me.LabelLeft = New System.Windows.Forms.Label()
        Me._CheckLed_3 = New System.Windows.Forms.CheckBox()
        Me._CheckLed_2 = New System.Windows.Forms.CheckBox()
        Me._CheckLed_1 = New System.Windows.Forms.CheckBox()
        Me._CheckLed_0 = New System.Windows.Forms.CheckBox()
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
        Me.ComboYes.Items.AddRange(New Object() {resources.GetString("ComboYes.Items"), resources.GetString("ComboYes.Items1"), resources.GetString("ComboYes.Items2"), resources.GetString("ComboYes.Items3")})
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
        'LabelLeft
        '
        Me.LabelLeft.BackColor = System.Drawing.SystemColors.Control
        Me.LabelLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelLeft.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelLeft, "LabelLeft")
        Me.LabelLeft.Name = "LabelLeft"
        '
        '_CheckLed_3
        '
        Me._CheckLed_3.BackColor = System.Drawing.SystemColors.Control
        Me._CheckLed_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckLed_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckLed_3, "_CheckLed_3")
        Me._CheckLed_3.Name = "_CheckLed_3"
        Me._CheckLed_3.UseVisualStyleBackColor = False
        '
        '_CheckLed_2
        '
        Me._CheckLed_2.BackColor = System.Drawing.SystemColors.Control
        Me._CheckLed_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckLed_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckLed_2, "_CheckLed_2")
        Me._CheckLed_2.Name = "_CheckLed_2"
        Me._CheckLed_2.UseVisualStyleBackColor = False
        '
        '_CheckLed_1
        '
        Me._CheckLed_1.BackColor = System.Drawing.SystemColors.Control
        Me._CheckLed_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckLed_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckLed_1, "_CheckLed_1")
        Me._CheckLed_1.Name = "_CheckLed_1"
        Me._CheckLed_1.UseVisualStyleBackColor = False
        '
        '_CheckLed_0
        '
        Me._CheckLed_0.BackColor = System.Drawing.SystemColors.Control
        Me._CheckLed_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckLed_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckLed_0, "_CheckLed_0")
        Me._CheckLed_0.Name = "_CheckLed_0"
        Me._CheckLed_0.UseVisualStyleBackColor = False
        '
        'LedEditForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me._CheckLed_3)
        Me.Controls.Add(Me._CheckLed_2)
        Me.Controls.Add(Me._CheckLed_1)
        Me.Controls.Add(Me._CheckLed_0)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.CommandCancel)
        Me.Controls.Add(Me.CommandOk)
        Me.Controls.Add(Me.ComboYes)
        Me.Controls.Add(Me.LabelYes)
        Me.Controls.Add(Me.LabelLeft)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LedEditForm"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
