<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class label
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    'Form は dispose をオーバーライドしてコンポーネントのリストをクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents ComboLabel As System.Windows.Forms.ComboBox
    Public WithEvents CommandCancel As System.Windows.Forms.Button
    Public WithEvents CommandOk As System.Windows.Forms.Button
    Public WithEvents ComboYes As System.Windows.Forms.ComboBox
    Public WithEvents CaptionLabel As System.Windows.Forms.Label
    Public WithEvents LabelYes As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(label))
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.ComboLabel = New System.Windows.Forms.ComboBox
        Me.CommandCancel = New System.Windows.Forms.Button
        Me.CommandOk = New System.Windows.Forms.Button
        Me.ComboYes = New System.Windows.Forms.ComboBox
        Me.CaptionLabel = New System.Windows.Forms.Label
        Me.LabelYes = New System.Windows.Forms.Label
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
        'ComboLabel
        '
        Me.ComboLabel.BackColor = System.Drawing.SystemColors.Window
        Me.ComboLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboLabel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLabel.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboLabel, "ComboLabel")
        Me.ComboLabel.Name = "ComboLabel"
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
        'CaptionLabel
        '
        Me.CaptionLabel.BackColor = System.Drawing.SystemColors.Control
        Me.CaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.CaptionLabel, "LabelLabel")
        Me.CaptionLabel.Name = "LabelLabel"
        '
        'LabelYes
        '
        Me.LabelYes.BackColor = System.Drawing.SystemColors.Control
        Me.LabelYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelYes.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelYes, "LabelYes")
        Me.LabelYes.Name = "LabelYes"
        '
        'label
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.ComboLabel)
        Me.Controls.Add(Me.CommandCancel)
        Me.Controls.Add(Me.CommandOk)
        Me.Controls.Add(Me.ComboYes)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.LabelYes)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "label"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
