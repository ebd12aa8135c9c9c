''' <summary>
''' Starts the main window from an .ini naming body type 3 and checks what the start applied. It
''' checks the title, the selected body type and the black palette option, and that the left run PWM
''' box shows 35. It also checks which buttons body type 3 hides or keeps, with the sensor button
''' tagged 15, and that a block button is at least 67 pixels square.
''' </summary>
Public Class StartTests
    <Fact>
    Sub StartOpensWindowWithIniBodyTypeAndPalette()
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "40", "35", "1", "0", "1", "1.50", "2.00", "3", "512")
                   Dim f As main = Ui.StartMain()
                   Assert.True(f.Visible)
                   Assert.StartsWith("pblock Ver.", f.Text)
                   Assert.Equal(3, f.ComboBoxType.SelectedIndex)
                   Assert.True(f.RadioButton_Black.Checked)
                   Assert.Equal("35", f.NumericUpDown_RUN_PWM_L.Text)
                   ' Body type 3 hides the switch, LED, servo and timer-set buttons and keeps the sensor one.
                   Assert.False(f.Button12.Visible)
                   Assert.True(f.Button6.Visible)
                   Assert.Equal(CObj(15), f.Button6.Tag)
                   Assert.True(f.Button1.Width >= 67 AndAlso f.Button1.Height >= 67)
                   f.Close()
               End Sub)
    End Sub
End Class
