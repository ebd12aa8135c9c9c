<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dipsw
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
    Public WithEvents ComboNo As System.Windows.Forms.ComboBox
    Public WithEvents ComboYes As System.Windows.Forms.ComboBox
    Public WithEvents LabelNo As System.Windows.Forms.Label
    Public WithEvents LabelYes As System.Windows.Forms.Label
    Public WithEvents LabelCompare As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager
        resources = New System.ComponentModel.ComponentResourceManager(GetType(dipsw))
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.CommandCancel = New System.Windows.Forms.Button
        Me.CommandOk = New System.Windows.Forms.Button
        Me.ComboNo = New System.Windows.Forms.ComboBox
        Me.ComboYes = New System.Windows.Forms.ComboBox
        Me.LabelNo = New System.Windows.Forms.Label
        Me.LabelYes = New System.Windows.Forms.Label
        Me.LabelCompare = New System.Windows.Forms.Label
        Me._CheckCompare_3 = New System.Windows.Forms.CheckBox
        Me._CheckCompare_2 = New System.Windows.Forms.CheckBox
        Me._CheckCompare_0 = New System.Windows.Forms.CheckBox
        Me._CheckCompare_1 = New System.Windows.Forms.CheckBox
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
        '_CheckCompare_0
        '
        Me._CheckCompare_0.BackColor = System.Drawing.SystemColors.Control
        Me._CheckCompare_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CheckCompare_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._CheckCompare_0, "_CheckCompare_0")
        Me._CheckCompare_0.Name = "_CheckCompare_0"
        Me._CheckCompare_0.UseVisualStyleBackColor = False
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
        'dipsw
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me._CheckCompare_3)
        Me.Controls.Add(Me._CheckCompare_2)
        Me.Controls.Add(Me._CheckCompare_0)
        Me.Controls.Add(Me._CheckCompare_1)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.CommandCancel)
        Me.Controls.Add(Me.CommandOk)
        Me.Controls.Add(Me.ComboNo)
        Me.Controls.Add(Me.ComboYes)
        Me.Controls.Add(Me.LabelNo)
        Me.Controls.Add(Me.LabelYes)
        Me.Controls.Add(Me.LabelCompare)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dipsw"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents _CheckCompare_3 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckCompare_2 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckCompare_0 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckCompare_1 As System.Windows.Forms.CheckBox
End Class
