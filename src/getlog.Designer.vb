<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class getlog
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(getlog))
        Me.CommandCancel = New System.Windows.Forms.Button
        Me.TextBox_Info = New System.Windows.Forms.TextBox
        Me.SerialPort1 = New ReceivingSerialPort(Me.components)
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'CommandCancel
        '
        Me.CommandCancel.Location = New System.Drawing.Point(137, 91)
        Me.CommandCancel.Name = "CommandCancel"
        Me.CommandCancel.Size = New System.Drawing.Size(82, 26)
        Me.CommandCancel.TabIndex = 1
        Me.CommandCancel.Text = "CANCEL"
        Me.CommandCancel.UseVisualStyleBackColor = True
        '
        'TextBox_Info
        '
        Me.TextBox_Info.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox_Info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Info.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_Info.Location = New System.Drawing.Point(22, 24)
        Me.TextBox_Info.Multiline = True
        Me.TextBox_Info.Name = "TextBox_Info"
        Me.TextBox_Info.Size = New System.Drawing.Size(311, 51)
        Me.TextBox_Info.TabIndex = 3
        Me.TextBox_Info.Text = "TextBox_Info"
        '
        'SerialPort1
        '
        '
        'CommonDialog1Save
        '
        '
        'getlog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(367, 138)
        Me.Controls.Add(Me.TextBox_Info)
        Me.Controls.Add(Me.CommandCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "getlog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "getlog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CommandCancel As System.Windows.Forms.Button
    Friend WithEvents TextBox_Info As System.Windows.Forms.TextBox
    Friend WithEvents SerialPort1 As ReceivingSerialPort
    Friend WithEvents CommonDialog1Save As System.Windows.Forms.SaveFileDialog
End Class
