''' <summary>
''' Opens the options dialog twice on one main window and checks that only OK saves. The first time
''' it unchecks automatic port choice, picks port 7 and a servo center of 1.45, then presses OK. The
''' second time it reads the port back and changes another value before Cancel. The saved .ini turns
''' COM1, the sixth field 1 and 1.50 into COM7, 0 and 1.45, and keeps every other field.
''' </summary>
Public Class OptionsTests
    <Fact>
    Sub OkKeepsAChangedSettingAndCancelChangesNothing()
        Dim shownPort As Decimal
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "5", "512")
                   Dim f As main = Ui.StartMain()
                   Ui.WhenShown(Of opt)(Sub(d)
                                            d.CheckBox_ComAuto.Checked = False
                                            d.NumericUpDown_Comport.Value = 7
                                            d.NumericUpDown_ServoCenter.Value = 1.45D
                                            d.CommandOk.PerformClick()
                                        End Sub)
                   f.mnu_option.PerformClick()
                   Ui.WhenShown(Of opt)(Sub(d)
                                            shownPort = d.NumericUpDown_Comport.Value
                                            d.NumericUpDown_AdvanceCenter.Value = 100
                                            d.CommandCancel.PerformClick()
                                        End Sub)
                   f.mnu_option.PerformClick()
                   f.Close()
               End Sub)
        Assert.Equal(7D, shownPort)
        Assert.Equal("""COM7"",""30"",""30"",""0"",""0"",""0"",""1.45"",""2.00"",""5"",""512""", File.ReadAllText(Ui.IniPath()).Trim())
    End Sub
End Class
