''' <summary>
''' Edits the program's shared setting strings. On Load each one becomes its control's value: "1"
''' flags become ticks and text numbers become numeric values. OK turns the controls back into
''' strings in matching forms, "COM" plus a whole number and two decimals for the servo times, then
''' closes. Cancel closes without storing anything.
''' </summary>
Public Class opt

    Private Sub opt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)
        Me.AcceptButton = CommandOk
        Me.CancelButton = CommandCancel

        ' The settings that ini_open read; sComport is "COM" and a number.
        CheckBox_ComAuto.Checked = (sCOM_AUTO = "1")
        ' Drops the first three characters, so "COM12" gives 12; a shorter string or a non-numeric
        ' remainder throws here.
        NumericUpDown_Comport.Value = CInt(sComport.Substring(3, sComport.Length - 3))
        CheckBox_XtalOuter.Checked = (sXTAL_OUTER = "1")
        NumericUpDown_ServoCenter.Value = CDec(Single.Parse(sSERVO_CENTER_TIME))
        NumericUpDown_ServoRight.Value = CDec(Single.Parse(sSERVO_RIGHT_TIME))
        NumericUpDown_AdvanceCenter.Value = Integer.Parse(sADVANCE_CENTER_AD)
    End Sub

    Private Sub CommandOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandOk.Click
        ' Only OK writes the settings; ini_save keeps them when the program closes.
        sCOM_AUTO = IIf(CheckBox_ComAuto.Checked, "1", "0")
        ' Format "0" writes the whole number, so 12 becomes "COM12", the form that Load strips
        ' back.
        sComport = "COM" & NumericUpDown_Comport.Value.ToString("0")
        sXTAL_OUTER = IIf(CheckBox_XtalOuter.Checked, "1", "0")
        sSERVO_CENTER_TIME = NumericUpDown_ServoCenter.Value.ToString("0.00")
        sSERVO_RIGHT_TIME = NumericUpDown_ServoRight.Value.ToString("0.00")
        sADVANCE_CENTER_AD = NumericUpDown_AdvanceCenter.Value.ToString("0")
        Close()
    End Sub

    Private Sub CommandCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandCancel.Click
        Close()
    End Sub
End Class
