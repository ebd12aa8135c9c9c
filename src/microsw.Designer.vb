<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class microsw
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents CommandCancel As System.Windows.Forms.Button
    Public WithEvents CommandOk As System.Windows.Forms.Button
    Public WithEvents ComboNo As System.Windows.Forms.ComboBox
    Public WithEvents ComboYes As System.Windows.Forms.ComboBox
    Public WithEvents LabelNo As System.Windows.Forms.Label
    Public WithEvents LabelYes As System.Windows.Forms.Label
    Public WithEvents LabelCompare As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(microsw))
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.CommandCancel = New System.Windows.Forms.Button()
        Me.CommandOk = New System.Windows.Forms.Button()
        Me.ComboNo = New System.Windows.Forms.ComboBox()
        Me.ComboYes = New System.Windows.Forms.ComboBox()
        Me.LabelNo = New System.Windows.Forms.Label()
        Me.LabelYes = New System.Windows.Forms.Label()
        Me.LabelCompare = New System.Windows.Forms.Label()
        Me.ComboCompare = New System.Windows.Forms.ComboBox()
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
        Me.ComboNo.Items.AddRange(New Object() {resources.GetString("ComboNo.Items"), resources.GetString("ComboNo.Items1"), resources.GetString("ComboNo.Items2"), resources.GetString("ComboNo.Items3")})
        resources.ApplyResources(Me.ComboNo, "ComboNo")
        Me.ComboNo.Name = "ComboNo"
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
        'ComboCompare
        '
        Me.ComboCompare.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCompare.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCompare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCompare.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboCompare, "ComboCompare")
        Me.ComboCompare.Name = "ComboCompare"
        '
        'microsw
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.ComboCompare)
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
        Me.Name = "microsw"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ComboCompare As System.Windows.Forms.ComboBox
End Class
