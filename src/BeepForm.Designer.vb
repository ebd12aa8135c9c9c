<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeepForm
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    'フォームが Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BeepForm))
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.ComboOnnkai = New System.Windows.Forms.ComboBox()
        Me.CommandCancel = New System.Windows.Forms.Button()
        Me.CommandOk = New System.Windows.Forms.Button()
        Me.ComboYes = New System.Windows.Forms.ComboBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.LabelYes = New System.Windows.Forms.Label()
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
        'ComboOnnkai
        '
        Me.ComboOnnkai.BackColor = System.Drawing.SystemColors.Window
        Me.ComboOnnkai.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboOnnkai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboOnnkai.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboOnnkai.Items.AddRange(New Object() {resources.GetString("ComboOnnkai.Items"), resources.GetString("ComboOnnkai.Items1"), resources.GetString("ComboOnnkai.Items2"), resources.GetString("ComboOnnkai.Items3"), resources.GetString("ComboOnnkai.Items4"), resources.GetString("ComboOnnkai.Items5"), resources.GetString("ComboOnnkai.Items6"), resources.GetString("ComboOnnkai.Items7"), resources.GetString("ComboOnnkai.Items8"), resources.GetString("ComboOnnkai.Items9"), resources.GetString("ComboOnnkai.Items10"), resources.GetString("ComboOnnkai.Items11"), resources.GetString("ComboOnnkai.Items12"), resources.GetString("ComboOnnkai.Items13"), resources.GetString("ComboOnnkai.Items14"), resources.GetString("ComboOnnkai.Items15"), resources.GetString("ComboOnnkai.Items16"), resources.GetString("ComboOnnkai.Items17"), resources.GetString("ComboOnnkai.Items18"), resources.GetString("ComboOnnkai.Items19"), resources.GetString("ComboOnnkai.Items20"), resources.GetString("ComboOnnkai.Items21"), resources.GetString("ComboOnnkai.Items22"), resources.GetString("ComboOnnkai.Items23"), resources.GetString("ComboOnnkai.Items24"), resources.GetString("ComboOnnkai.Items25")})
        resources.ApplyResources(Me.ComboOnnkai, "ComboOnnkai")
        Me.ComboOnnkai.Name = "ComboOnnkai"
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
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.SystemColors.Control
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.TitleLabel, "LabelLabel")
        Me.TitleLabel.Name = "TitleLabel"
        '
        'LabelYes
        '
        Me.LabelYes.BackColor = System.Drawing.SystemColors.Control
        Me.LabelYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelYes.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelYes, "LabelYes")
        Me.LabelYes.Name = "LabelYes"
        '
        'BeepForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.ComboOnnkai)
        Me.Controls.Add(Me.CommandCancel)
        Me.Controls.Add(Me.CommandOk)
        Me.Controls.Add(Me.ComboYes)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.LabelYes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BeepForm"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents ComboOnnkai As System.Windows.Forms.ComboBox
    Public WithEvents CommandCancel As System.Windows.Forms.Button
    Public WithEvents CommandOk As System.Windows.Forms.Button
    Public WithEvents ComboYes As System.Windows.Forms.ComboBox
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Public WithEvents LabelYes As System.Windows.Forms.Label
#End Region 
End Class
