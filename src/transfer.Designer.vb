<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class transfer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(transfer))
        Me.CommandCancel = New System.Windows.Forms.Button()
        Me.SerialPort1 = New ReceivingSerialPort(Me.components)
        Me.ProgressBar_Transfer = New System.Windows.Forms.ProgressBar()
        Me.TextBox_Info = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'CommandCancel
        '
        Me.CommandCancel.Location = New System.Drawing.Point(125, 102)
        Me.CommandCancel.Name = "CommandCancel"
        Me.CommandCancel.Size = New System.Drawing.Size(82, 26)
        Me.CommandCancel.TabIndex = 0
        Me.CommandCancel.Text = "CANCEL"
        Me.CommandCancel.UseVisualStyleBackColor = True
        '
        'SerialPort1
        '
        '
        'ProgressBar_Transfer
        '
        Me.ProgressBar_Transfer.Location = New System.Drawing.Point(31, 69)
        Me.ProgressBar_Transfer.Name = "ProgressBar_Transfer"
        Me.ProgressBar_Transfer.Size = New System.Drawing.Size(271, 21)
        Me.ProgressBar_Transfer.TabIndex = 1
        '
        'TextBox_Info
        '
        Me.TextBox_Info.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox_Info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Info.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_Info.Location = New System.Drawing.Point(12, 12)
        Me.TextBox_Info.Multiline = True
        Me.TextBox_Info.Name = "TextBox_Info"
        Me.TextBox_Info.Size = New System.Drawing.Size(311, 51)
        Me.TextBox_Info.TabIndex = 2
        Me.TextBox_Info.Text = "TextBox_Info"
        '
        'transfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(335, 142)
        Me.Controls.Add(Me.TextBox_Info)
        Me.Controls.Add(Me.ProgressBar_Transfer)
        Me.Controls.Add(Me.CommandCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "transfer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialPort1 As ReceivingSerialPort
    Friend WithEvents ProgressBar_Transfer As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBox_Info As System.Windows.Forms.TextBox
    Friend WithEvents CommandCancel As System.Windows.Forms.Button
End Class
