' The jobs handed to programs outside this one, each run from the menu or button through the
' stand-in that replaces the outside program (README: Stand-ins).
Public Class OutsideTests
    ''' <summary>The file name.log where a stand-in beside pblock.exe keeps its report.</summary>
    Private Shared Function LogOf(ByVal name As String) As String
        ' Tests delete this file before acting, so once Report finds it, the current run wrote it.
        Return Path.Combine(Path.GetDirectoryName(GetType(main).Assembly.Location), name & ".log")
    End Function

    ''' <summary>The report of the stand-in name, once it is there.</summary>
    Private Shared Function Report(ByVal name As String) As String
        Dim log As String = LogOf(name)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        ' Pumps the message loop every 100 ms so the click's work on the form keeps running; after
        ' 10 s it stops waiting and returns an empty report.
        While Not File.Exists(log) AndAlso sw.ElapsedMilliseconds < 10000
            Ui.Pump(100)
        End While
        Return If(File.Exists(log), File.ReadAllText(log), "")
    End Function

    <Fact>
    Sub FirmwareWriteHandsTheFirmwareAndPortToTheWriter()
        Dim closing As String = Nothing
        Dim writer As String = Nothing
        ' Deleting the old report first makes Report wait for the one this click produces.
        File.Delete(LogOf("r8c_writer_eng.exe"))
        Ui.Run(Sub()
                   ' Fixing the culture before the form starts keeps the run independent of the
                   ' machine's culture settings.
                   Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
                   Ui.WriteIni("COM5", "30", "30", "0", "0", "0", "1.50", "2.00", "5", "512")
                   Dim f As main = Ui.StartMain()
                   ' Two boxes come in turn. The first is answered OK, and only then is the
                   ' handler for the second registered, whose text becomes closing; each WhenOpen
                   ' timer stops at its first match.
                   Ui.AnswerBox(DialogResult.OK, Sub(s) Ui.AnswerBox(DialogResult.OK, Sub(t) closing = t))
                   f.mnu_FirmwareWrite.PerformClick()
                   writer = Report("r8c_writer_eng.exe")
                   f.Close()
               End Sub)
        Assert.StartsWith("■", closing)
        ' The report must name the firmware file under source_r8c_35a and the COM5 taken from the
        ' .ini.
        Assert.Matches("would write 0 bytes in 2 records from .*/source_r8c_35a/firmware.mot to COM5", writer)
    End Sub

    <Fact>
    Sub SimulatorGetsTheProgramOnTheGrid()
        Dim sim As String = Nothing
        File.Delete(LogOf("block_simulator_racer.exe"))
        Ui.Run(Sub()
                   Ui.WriteIni("COM1", "30", "30", "0", "0", "1", "1.50", "2.00", "5", "512")
                   Dim f As main = Ui.StartMain()
                   ' A start block at X=2 Y=0 pointing right to a block of kind 2 that points down to one of kind 4.
                   iType(2, 0) = 1 : iYes(2, 0) = 0
                   iType(3, 0) = 2 : iYes(3, 0) = 1
                   iType(3, 1) = 4
                   f.ButtonSimulator.PerformClick()
                   sim = Report("block_simulator_racer.exe")
                   ' The grid arrays outlive the form, so clearing them keeps these blocks out of
                   ' later tests.
                   Array.Clear(iType, 0, iType.Length)
                   Array.Clear(iYes, 0, iYes.Length)
                   f.Close()
               End Sub)
        ' One block each of kinds 1, 2 and 4 was placed, so the count is 3 and the kind-1 block
        ' gives the start position.
        Assert.Matches("/simulation.blo: 3 blocks \(kind 1: 1, kind 2: 1, kind 4: 1\); start block at X=2 Y=0", sim)
    End Sub

    <Fact>
    Sub DeviceManagerListsTheSerialPorts()
        Dim list As String = Nothing
        File.Delete(LogOf("devmgmt.msc"))
        Ui.Run(Sub()
                   Dim f As main = Ui.StartMain()
                   f.mnu_OpenDevicemanager.PerformClick()
                   list = Report("devmgmt.msc")
                   f.Close()
               End Sub)
        ' Only the heading is checked; the ports listed after it are left unchecked.
        Assert.StartsWith("devmgmt.msc: serial ports:", list)
    End Sub

    <Fact>
    Sub MissingUsbDriverIsInstalledAtStart()
        ' With this key removed before the form is shown, the start finds no driver key and is
        ' expected to raise a box mentioning USB and run the scripts.
        Const key As String = "SYSTEM\CurrentControlSet\Enum\FTDIBUS"
        Dim box As String = Nothing, ran As String = Nothing
        File.Delete(LogOf("WScript.exe"))
        ' False makes the delete succeed quietly when the key is already absent.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKey(key, False)
        Ui.Run(Sub()
                   Ui.AnswerBox(DialogResult.OK, Sub(s) box = s)
                   ' The default instance is shown directly rather than through Ui.StartMain,
                   ' which would recreate the key this test has removed.
                   Dim f As main = pblock.My.MyProject.Forms.main
                   f.Show()
                   ran = Report("WScript.exe")
                   f.Close()
               End Sub)
        Assert.Contains("USB", box)
        ' Each script's path reaches the script host whole.
        Dim dir As String = Path.GetDirectoryName(GetType(main).Assembly.Location)
        ' The expected text has uac_run.vbs run with autoInputKey.vbs as its argument, both from
        ' the program's folder.
        Assert.Contains(" ran " & dir & "\uac_run.vbs " & dir & "\autoInputKey.vbs:", ran)
        Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key)
            ' The key must exist again once the start has run.
            Assert.NotNull(k)
        End Using
    End Sub

    <Fact>
    Sub PrintWritesTheGridAsPdfPages()
        ' A missing PDF folder counts as no files yet, so the loop keeps waiting instead of
        ' failing.
        Dim pdfs As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim pdf As String = ""
        Ui.Run(Sub()
                   ' Files written before this moment are ignored, so PDFs left by earlier runs
                   ' cannot end the wait.
                   Dim before As Date = Date.Now
                   Dim f As main = Ui.StartMain()
                   ' Answers the print dialog with OK and no file name typed.
                   Ui.AnswerFile()
                   f.mnu_print.PerformClick()
                   ' cups-pdf writes the job into ~/PDF; it is done once the file ends with %%EOF.
                   Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
                   While Not pdf.TrimEnd().EndsWith("%%EOF") AndAlso sw.ElapsedMilliseconds < 30000
                       Ui.Pump(200)
                       For Each p As String In If(Directory.Exists(pdfs), Directory.GetFiles(pdfs, "*.pdf"), New String() {})
                           ' Latin-1 (code page 28591) maps each byte to one character, so the
                           ' text markers are found even between binary streams; the file is
                           ' reread on each pass until it is complete.
                           If File.GetLastWriteTime(p) >= before Then pdf = File.ReadAllText(p, Text.Encoding.GetEncoding(28591))
                       Next
                   End While
                   f.Close()
               End Sub)
        ' The 20x20 grid takes 2 pages across and 2 down.
        Assert.Equal(4, Text.RegularExpressions.Regex.Matches(pdf, "/Type\s*/Page(?!s)").Count)
    End Sub
End Class
