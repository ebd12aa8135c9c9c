Public Class version

    ''' <summary>
    ''' Runs on every activation, so the icon is reloaded each time the dialog regains focus.
    ''' </summary>
    Private Sub version_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        Me.Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & sIconFilename)
        Me.AcceptButton = Button1
        ' Enter and Esc both close the dialog through the same button.
        Me.CancelButton = Button1
        ' ソフトウェア名をキャプション、ラベルにセット
        Me.Text = My.Application.Info.AssemblyName & " Ver." & _
                    My.Application.Info.Version.Major.ToString("0") & "." & _
                    My.Application.Info.Version.Minor.ToString("00") & "." & _
                    My.Application.Info.Version.Build.ToString("00") & "." & _
                    My.Application.Info.Version.Revision.ToString("00")
        LabelApplication.Text = Me.Text
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
