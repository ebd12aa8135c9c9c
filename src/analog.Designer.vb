<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class analog
#Region "Windows フォーム デザイナによって生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        InitializeComponent()
    End Sub
    'フォームが Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
    Public WithEvents CommandCancel As System.Windows.Forms.Button
    Public WithEvents CommandOk As System.Windows.Forms.Button
    Public WithEvents ComboNo As System.Windows.Forms.ComboBox
    Public WithEvents ComboYes As System.Windows.Forms.ComboBox
    Public WithEvents LabelNo As System.Windows.Forms.Label
    Public WithEvents LabelYes As System.Windows.Forms.Label
    Public WithEvents LabelAnalog As System.Windows.Forms.Label
    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(analog))
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.CommandCancel = New System.Windows.Forms.Button
        Me.CommandOk = New System.Windows.Forms.Button
        Me.ComboNo = New System.Windows.Forms.ComboBox
        Me.ComboYes = New System.Windows.Forms.ComboBox
        Me.LabelNo = New System.Windows.Forms.Label
        Me.LabelYes = New System.Windows.Forms.Label
        Me.LabelAnalog = New System.Windows.Forms.Label
        Me.LabelCompare = New System.Windows.Forms.Label
        Me.ComboCompare7 = New System.Windows.Forms.ComboBox
        Me.Label_Analog7 = New System.Windows.Forms.Label
        Me.Label_Analog6 = New System.Windows.Forms.Label
        Me.Label_Analog5 = New System.Windows.Forms.Label
        Me.Label_Analog4 = New System.Windows.Forms.Label
        Me.Label_Analog3 = New System.Windows.Forms.Label
        Me.Label_Analog2 = New System.Windows.Forms.Label
        Me.Label_Analog1 = New System.Windows.Forms.Label
        Me.Label_Analog0 = New System.Windows.Forms.Label
        Me.NumericUpDown_Analog7 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_Analog6 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_Analog5 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_Analog4 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_Analog3 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_Analog2 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_Analog1 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_Analog0 = New System.Windows.Forms.NumericUpDown
        Me.ComboCompare6 = New System.Windows.Forms.ComboBox
        Me.ComboCompare5 = New System.Windows.Forms.ComboBox
        Me.ComboCompare4 = New System.Windows.Forms.ComboBox
        Me.LabelCompare2 = New System.Windows.Forms.Label
        Me.LabelAnalog2 = New System.Windows.Forms.Label
        Me.ComboCompare0 = New System.Windows.Forms.ComboBox
        Me.ComboCompare1 = New System.Windows.Forms.ComboBox
        Me.ComboCompare2 = New System.Windows.Forms.ComboBox
        Me.ComboCompare3 = New System.Windows.Forms.ComboBox
        Me.LabelAllCondition = New System.Windows.Forms.Label
        Me.ComboAllCondition = New System.Windows.Forms.ComboBox
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Analog7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Analog6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Analog5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Analog4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Analog3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Analog2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Analog1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Analog0, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'LabelAnalog
        '
        Me.LabelAnalog.BackColor = System.Drawing.SystemColors.Control
        Me.LabelAnalog.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelAnalog.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelAnalog, "LabelAnalog")
        Me.LabelAnalog.Name = "LabelAnalog"
        '
        'LabelCompare
        '
        Me.LabelCompare.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCompare.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCompare.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelCompare, "LabelCompare")
        Me.LabelCompare.Name = "LabelCompare"
        '
        'ComboCompare7
        '
        Me.ComboCompare7.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCompare7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCompare7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCompare7.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboCompare7, "ComboCompare7")
        Me.ComboCompare7.Name = "ComboCompare7"
        '
        'Label_Analog7
        '
        Me.Label_Analog7.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Analog7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Analog7.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Analog7, "Label_Analog7")
        Me.Label_Analog7.Name = "Label_Analog7"
        '
        'Label_Analog6
        '
        Me.Label_Analog6.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Analog6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Analog6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Analog6, "Label_Analog6")
        Me.Label_Analog6.Name = "Label_Analog6"
        '
        'Label_Analog5
        '
        Me.Label_Analog5.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Analog5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Analog5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Analog5, "Label_Analog5")
        Me.Label_Analog5.Name = "Label_Analog5"
        '
        'Label_Analog4
        '
        Me.Label_Analog4.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Analog4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Analog4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Analog4, "Label_Analog4")
        Me.Label_Analog4.Name = "Label_Analog4"
        '
        'Label_Analog3
        '
        Me.Label_Analog3.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Analog3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Analog3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Analog3, "Label_Analog3")
        Me.Label_Analog3.Name = "Label_Analog3"
        '
        'Label_Analog2
        '
        Me.Label_Analog2.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Analog2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Analog2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Analog2, "Label_Analog2")
        Me.Label_Analog2.Name = "Label_Analog2"
        '
        'Label_Analog1
        '
        Me.Label_Analog1.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Analog1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Analog1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Analog1, "Label_Analog1")
        Me.Label_Analog1.Name = "Label_Analog1"
        '
        'Label_Analog0
        '
        Me.Label_Analog0.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Analog0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Analog0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label_Analog0, "Label_Analog0")
        Me.Label_Analog0.Name = "Label_Analog0"
        '
        'NumericUpDown_Analog7
        '
        Me.NumericUpDown_Analog7.AccessibleName = My.Resources.Resources.String29
        Me.NumericUpDown_Analog7.Increment = New Decimal(New Integer() {4, 0, 0, 0})
        resources.ApplyResources(Me.NumericUpDown_Analog7, "NumericUpDown_Analog7")
        Me.NumericUpDown_Analog7.Name = "NumericUpDown_Analog7"
        '
        'NumericUpDown_Analog6
        '
        Me.NumericUpDown_Analog6.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        resources.ApplyResources(Me.NumericUpDown_Analog6, "NumericUpDown_Analog6")
        Me.NumericUpDown_Analog6.Name = "NumericUpDown_Analog6"
        '
        'NumericUpDown_Analog5
        '
        Me.NumericUpDown_Analog5.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        resources.ApplyResources(Me.NumericUpDown_Analog5, "NumericUpDown_Analog5")
        Me.NumericUpDown_Analog5.Name = "NumericUpDown_Analog5"
        '
        'NumericUpDown_Analog4
        '
        Me.NumericUpDown_Analog4.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        resources.ApplyResources(Me.NumericUpDown_Analog4, "NumericUpDown_Analog4")
        Me.NumericUpDown_Analog4.Name = "NumericUpDown_Analog4"
        '
        'NumericUpDown_Analog3
        '
        Me.NumericUpDown_Analog3.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        resources.ApplyResources(Me.NumericUpDown_Analog3, "NumericUpDown_Analog3")
        Me.NumericUpDown_Analog3.Name = "NumericUpDown_Analog3"
        '
        'NumericUpDown_Analog2
        '
        Me.NumericUpDown_Analog2.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        resources.ApplyResources(Me.NumericUpDown_Analog2, "NumericUpDown_Analog2")
        Me.NumericUpDown_Analog2.Name = "NumericUpDown_Analog2"
        '
        'NumericUpDown_Analog1
        '
        Me.NumericUpDown_Analog1.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        resources.ApplyResources(Me.NumericUpDown_Analog1, "NumericUpDown_Analog1")
        Me.NumericUpDown_Analog1.Name = "NumericUpDown_Analog1"
        '
        'NumericUpDown_Analog0
        '
        Me.NumericUpDown_Analog0.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        resources.ApplyResources(Me.NumericUpDown_Analog0, "NumericUpDown_Analog0")
        Me.NumericUpDown_Analog0.Name = "NumericUpDown_Analog0"
        '
        'ComboCompare6
        '
        Me.ComboCompare6.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCompare6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCompare6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCompare6.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboCompare6, "ComboCompare6")
        Me.ComboCompare6.Name = "ComboCompare6"
        '
        'ComboCompare5
        '
        Me.ComboCompare5.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCompare5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCompare5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCompare5.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboCompare5, "ComboCompare5")
        Me.ComboCompare5.Name = "ComboCompare5"
        '
        'ComboCompare4
        '
        Me.ComboCompare4.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCompare4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCompare4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCompare4.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboCompare4, "ComboCompare4")
        Me.ComboCompare4.Name = "ComboCompare4"
        '
        'LabelCompare2
        '
        Me.LabelCompare2.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCompare2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCompare2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelCompare2, "LabelCompare2")
        Me.LabelCompare2.Name = "LabelCompare2"
        '
        'LabelAnalog2
        '
        Me.LabelAnalog2.BackColor = System.Drawing.SystemColors.Control
        Me.LabelAnalog2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelAnalog2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelAnalog2, "LabelAnalog2")
        Me.LabelAnalog2.Name = "LabelAnalog2"
        '
        'ComboCompare0
        '
        Me.ComboCompare0.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCompare0.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCompare0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCompare0.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboCompare0, "ComboCompare0")
        Me.ComboCompare0.Name = "ComboCompare0"
        '
        'ComboCompare1
        '
        Me.ComboCompare1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCompare1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCompare1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCompare1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboCompare1, "ComboCompare1")
        Me.ComboCompare1.Name = "ComboCompare1"
        '
        'ComboCompare2
        '
        Me.ComboCompare2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCompare2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCompare2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCompare2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboCompare2, "ComboCompare2")
        Me.ComboCompare2.Name = "ComboCompare2"
        '
        'ComboCompare3
        '
        Me.ComboCompare3.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCompare3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCompare3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCompare3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.ComboCompare3, "ComboCompare3")
        Me.ComboCompare3.Name = "ComboCompare3"
        '
        'LabelAllCondition
        '
        Me.LabelAllCondition.BackColor = System.Drawing.SystemColors.Control
        Me.LabelAllCondition.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelAllCondition.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelAllCondition, "LabelAllCondition")
        Me.LabelAllCondition.Name = "LabelAllCondition"
        '
        'ComboAllCondition
        '
        Me.ComboAllCondition.BackColor = System.Drawing.SystemColors.Window
        Me.ComboAllCondition.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboAllCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAllCondition.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboAllCondition.Items.AddRange(New Object() {resources.GetString("ComboAllCondition.Items"), resources.GetString("ComboAllCondition.Items1")})
        resources.ApplyResources(Me.ComboAllCondition, "ComboAllCondition")
        Me.ComboAllCondition.Name = "ComboAllCondition"
        '
        'analog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.ComboAllCondition)
        Me.Controls.Add(Me.ComboCompare0)
        Me.Controls.Add(Me.ComboCompare1)
        Me.Controls.Add(Me.ComboCompare2)
        Me.Controls.Add(Me.ComboCompare3)
        Me.Controls.Add(Me.LabelCompare2)
        Me.Controls.Add(Me.ComboCompare4)
        Me.Controls.Add(Me.ComboCompare5)
        Me.Controls.Add(Me.NumericUpDown_Analog0)
        Me.Controls.Add(Me.NumericUpDown_Analog1)
        Me.Controls.Add(Me.NumericUpDown_Analog2)
        Me.Controls.Add(Me.NumericUpDown_Analog3)
        Me.Controls.Add(Me.NumericUpDown_Analog4)
        Me.Controls.Add(Me.NumericUpDown_Analog5)
        Me.Controls.Add(Me.NumericUpDown_Analog6)
        Me.Controls.Add(Me.NumericUpDown_Analog7)
        Me.Controls.Add(Me.ComboCompare6)
        Me.Controls.Add(Me.ComboCompare7)
        Me.Controls.Add(Me.LabelCompare)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.CommandCancel)
        Me.Controls.Add(Me.CommandOk)
        Me.Controls.Add(Me.ComboNo)
        Me.Controls.Add(Me.ComboYes)
        Me.Controls.Add(Me.LabelNo)
        Me.Controls.Add(Me.LabelAllCondition)
        Me.Controls.Add(Me.LabelYes)
        Me.Controls.Add(Me.LabelAnalog)
        Me.Controls.Add(Me.LabelAnalog2)
        Me.Controls.Add(Me.Label_Analog0)
        Me.Controls.Add(Me.Label_Analog1)
        Me.Controls.Add(Me.Label_Analog2)
        Me.Controls.Add(Me.Label_Analog3)
        Me.Controls.Add(Me.Label_Analog4)
        Me.Controls.Add(Me.Label_Analog5)
        Me.Controls.Add(Me.Label_Analog6)
        Me.Controls.Add(Me.Label_Analog7)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "analog"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Analog7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Analog6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Analog5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Analog4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Analog3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Analog2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Analog1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Analog0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents LabelCompare As System.Windows.Forms.Label
    Public WithEvents ComboCompare7 As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown_Analog7 As System.Windows.Forms.NumericUpDown
    Public WithEvents Label_Analog7 As System.Windows.Forms.Label
    Public WithEvents Label_Analog6 As System.Windows.Forms.Label
    Public WithEvents Label_Analog5 As System.Windows.Forms.Label
    Public WithEvents Label_Analog4 As System.Windows.Forms.Label
    Public WithEvents Label_Analog3 As System.Windows.Forms.Label
    Public WithEvents Label_Analog2 As System.Windows.Forms.Label
    Public WithEvents Label_Analog1 As System.Windows.Forms.Label
    Public WithEvents Label_Analog0 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Analog6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Analog5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Analog4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Analog3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Analog2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Analog1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_Analog0 As System.Windows.Forms.NumericUpDown
    Public WithEvents ComboCompare6 As System.Windows.Forms.ComboBox
    Public WithEvents ComboCompare5 As System.Windows.Forms.ComboBox
    Public WithEvents ComboCompare4 As System.Windows.Forms.ComboBox
    Public WithEvents LabelCompare2 As System.Windows.Forms.Label
    Public WithEvents LabelAnalog2 As System.Windows.Forms.Label
    Public WithEvents ComboCompare0 As System.Windows.Forms.ComboBox
    Public WithEvents ComboCompare1 As System.Windows.Forms.ComboBox
    Public WithEvents ComboCompare2 As System.Windows.Forms.ComboBox
    Public WithEvents ComboCompare3 As System.Windows.Forms.ComboBox
    Public WithEvents LabelAllCondition As System.Windows.Forms.Label
    Public WithEvents ComboAllCondition As System.Windows.Forms.ComboBox
#End Region
End Class
