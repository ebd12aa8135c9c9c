<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class version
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

    Public WithEvents LabelCompany As System.Windows.Forms.Label
    Public WithEvents LabelApplication As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(version))
        Me.LabelCompany = New System.Windows.Forms.Label()
        Me.LabelApplication = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LabelCompany3 = New System.Windows.Forms.Label()
        Me.LabelCompany2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelCompany
        '
        Me.LabelCompany.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCompany.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCompany.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelCompany, "LabelCompany")
        Me.LabelCompany.Name = "LabelCompany"
        '
        'LabelApplication
        '
        Me.LabelApplication.BackColor = System.Drawing.SystemColors.Control
        Me.LabelApplication.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelApplication.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelApplication, "LabelApplication")
        Me.LabelApplication.Name = "LabelApplication"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LabelCompany3
        '
        Me.LabelCompany3.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCompany3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCompany3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelCompany3, "LabelCompany3")
        Me.LabelCompany3.Name = "LabelCompany3"
        '
        'LabelCompany2
        '
        Me.LabelCompany2.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCompany2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCompany2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelCompany2, "LabelCompany2")
        Me.LabelCompany2.Name = "LabelCompany2"
        '
        'version
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.LabelCompany2)
        Me.Controls.Add(Me.LabelCompany3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LabelCompany)
        Me.Controls.Add(Me.LabelApplication)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "version"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents LabelCompany3 As System.Windows.Forms.Label
    Public WithEvents LabelCompany2 As System.Windows.Forms.Label
End Class
