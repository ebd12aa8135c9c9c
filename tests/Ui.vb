' Drives the program's forms the way a user does, on a thread of their own.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ui
    ''' <summary>Runs body on a new STA thread, as a Windows Forms program runs, and rethrows what failed.</summary>
    Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString())
    End Sub

    ''' <summary>The .ini that ini_open reads and ini_save writes.</summary>
    Function IniPath() As String
        Return main.GetSettingPath() & "\" & pblock.My.MyProject.Application.Info.AssemblyName & ".ini"
    End Function

    ''' <summary>Writes the .ini fields in ini_save's order.</summary>
    Sub WriteIni(ByVal ParamArray fields() As String)
        Directory.CreateDirectory(main.GetSettingPath())
        File.WriteAllText(IniPath(), """" & String.Join(""",""", fields) & """" & vbCrLf)
    End Sub

    ''' <summary>Opens the main window as the program's start does: its default instance, with the USB driver's key present.</summary>
    Function StartMain() As main
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Enum\FTDIBUS").Close()
        Dim f As main = pblock.My.MyProject.Forms.main
        f.Show()
        Pump(300)
        Return f
    End Function

    Sub Pump(ByVal ms As Integer)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    ''' <summary>Acts on the next form of type T once it is shown, from inside its modal loop.</summary>
    Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        WhenOpen(Function(f) TypeOf f Is T, Sub(f) act(CType(f, T)))
    End Sub

    ''' <summary>Answers the next message box with result, handing its text to seen; Stop on the timer returned takes the answer back.</summary>
    Function AnswerBox(ByVal result As DialogResult, Optional ByVal seen As Action(Of String) = Nothing) As Windows.Forms.Timer
        Return WhenOpen(Function(f) f.GetType().Name = "MessageBoxForm",
                        Sub(f)
                            If seen IsNot Nothing Then seen(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                            f.DialogResult = result
                        End Sub)
    End Function

    ''' <summary>Answers the next file or print dialog (on Mono a form of type DialogForm) as a user does: types name, if any, into its file name box and presses its OK button.</summary>
    Sub AnswerFile(Optional ByVal name As String = Nothing)
        WhenOpen(Function(f) f.GetType().Name = "DialogForm",
                 Sub(f)
                     For Each c As Control In f.Controls
                         If name IsNot Nothing AndAlso TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = name
                     Next
                     CType(f.AcceptButton, Button).PerformClick()
                 End Sub)
    End Sub

    ''' <summary>Calls c's protected On... method, as the control does when the user acts.</summary>
    Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
        Pump(10)
    End Sub

    ''' <summary>Acts on the next visible form that match picks, from inside its modal loop, by the timer returned.</summary>
    Function WhenOpen(ByVal match As Func(Of Form, Boolean), ByVal act As Action(Of Form)) As Windows.Forms.Timer
        Dim tm As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If match(f) AndAlso f.Visible Then
                                        tm.Stop()
                                        act(f)
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function
End Module
