' Handles two menu actions (showing the version dialog and starting Device Manager) and keeps a 20
' by 20 grid of block cells, with parallel move and clipboard copies. It resets that grid together
' with the mouse, edit and scroll state, loads it from a text file, saves it to one, and paints
' the move copy. Saving writes the application's major and minor version, then one record per
' cell. Loading reads that header and the cell records, then wipes everything again if the file is
' newer than the application. Both file routines use file number 1 and close it before returning
' normally.
Partial Public Class main
    Inherits System.Windows.Forms.Form

    Public Sub mnu_version_Click(sender As Object, e As EventArgs) Handles mnu_version.Click
        version.ShowDialog()
    End Sub

    Public Sub mnu_OpenDevicemanager_Click(sender As Object, e As EventArgs) Handles mnu_OpenDevicemanager.Click
        Try
            ' Any failure to start the console is caught and shown as a resource message instead
            ' of being raised.
            Process.Start("devmgmt.msc")
        Catch
            MsgBox(My.Resources.String_OpenDevicemanagerError.ToString)
        End Try
    End Sub

    Private Sub block_init()

        iEditState = 0
        sFilename = ""
        ' The scrollbars and the picture return to the origin, so a reset grid is shown from its
        ' top-left corner.
        VScroll1.Value = 0
        HScroll1.Value = 0
        Picture1.Top = 0
        Picture1.Left = 0
        ' A value of -1 marks a size, corner or mouse position as unset.
        iMoveSizeX = -1
        iMoveSizeY = -1
        iMoveX1 = -1
        iMoveY1 = -1
        iMoveX2 = -1
        iMoveY2 = -1
        iClipSizeX = -1
        iClipSizeY = -1
        iClipX1 = -1
        iClipY1 = -1
        iClipX2 = -1
        iClipY2 = -1

        iDownX = -1
        iDownY = -1
        iUpX = -1
        iUpY = -1
        iRectDownX = -1
        iRectDownY = -1
        iRectUpX = -1
        iRectUpY = -1
        iOldX = -1
        iOldY = -1
        iMouseState = DefMouseNone
        iEditState = 0
        iScrollState = 0

        Dim ix As Integer
        Dim iy As Integer
        ' Each of the 400 cells is zeroed in all three grids; the move and clipboard selection
        ' arrays hold Booleans, so they get False.
        For iy = 0 To 19
            For ix = 0 To 19
                iType(ix, iy) = 0
                iYes(ix, iy) = 0
                iNo(ix, iy) = 0
                iData1(ix, iy) = 0
                iData2(ix, iy) = 0
                iSel(ix, iy) = 0

                iMoveType(ix, iy) = 0
                iMoveYes(ix, iy) = 0
                iMoveNo(ix, iy) = 0
                iMoveData1(ix, iy) = 0
                iMoveData2(ix, iy) = 0
                iMoveSel(ix, iy) = False

                iClipType(ix, iy) = 0
                iClipYes(ix, iy) = 0
                iClipNo(ix, iy) = 0
                iClipData1(ix, iy) = 0
                iClipData2(ix, iy) = 0
                iClipSel(ix, iy) = False
            Next ix
        Next iy

    End Sub
    Private Sub block_open()

        Try
            ' If the file cannot be opened, the grid is left as it was.
            FileOpen(1, sFilename, OpenMode.Input)
        Catch
            Exit Sub
        End Try

        Dim ix As Integer
        Dim iy As Integer
        Dim read_iType As Integer
        Dim read_iYes As Integer
        Dim read_iNo As Integer
        Dim read_iData1 As Integer
        Dim read_iData2 As Integer
        Dim ver_major As Integer
        Dim ver_minor As Integer
        ' A header that cannot be read is taken as version 1.0.
        Try
            Input(1, ver_major)
            Input(1, ver_minor)
        Catch
            ver_major = 1
            ver_minor = 0
        End Try
        Do While Not EOF(1)
            ' A record that fails to parse sets every field to -1, so the range check below drops
            ' it.
            Try
                Input(1, ix)
                Input(1, iy)
                Input(1, read_iType)
                Input(1, read_iYes)
                Input(1, read_iNo)
                Input(1, read_iData1)
                Input(1, read_iData2)
            Catch
                ix = -1
                iy = -1
                read_iType = -1
                read_iYes = -1
                read_iNo = -1
                read_iData1 = -1
                read_iData2 = -1
            End Try
            ' Only coordinates from 0 to 19 are stored; for example, a record with iy = 21 is
            ' skipped. Cells missing from the file keep their previous values, and a repeated
            ' coordinate keeps its last record.
            If 0 <= ix And ix < 20 And 0 <= iy And iy < 20 Then
                iType(ix, iy) = read_iType
                iYes(ix, iy) = read_iYes
                iNo(ix, iy) = read_iNo
                iData1(ix, iy) = read_iData1
                iData2(ix, iy) = read_iData2
            End If
        Loop

        FileClose(1)

        ' Versions compare by major, then by minor, so 1.15 is older than 2.0. A newer file is first
        ' loaded and then wiped, which also clears the file name.
        If My.Application.Info.Version.Major < ver_major Or (My.Application.Info.Version.Major = ver_major And My.Application.Info.Version.Minor < ver_minor) Then
            block_init()
            MsgBox(My.Resources.String4.ToString & My.Application.Info.AssemblyName & My.Resources.String5.ToString)
        End If

    End Sub

    ''' <summary>
    ''' Returns 1 if the file cannot be opened or written, and 0 after a full write.
    ''' </summary>
    Private Function block_save(ByVal FileName As String) As Integer

        Dim ix As Integer
        Dim iy As Integer
        Try
            FileOpen(1, FileName, OpenMode.Output)
        Catch
            block_save = 1
            Exit Function
        End Try
        Try
            ' The cells are written row by row, with iy in the outer loop. Each record holds ix,
            ' iy, type, yes, no, data1 and data2, in the same order block_open reads them.
            WriteLine(1, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
            For iy = 0 To 19
                For ix = 0 To 19
                    WriteLine(1, ix, iy, iType(ix, iy), iYes(ix, iy), iNo(ix, iy), iData1(ix, iy), iData2(ix, iy))
                Next ix
            Next iy
        Catch
            ' A write error still closes the file, so a partly written file remains on disk.
            FileClose(1)
            block_save = 1
            Exit Function
        End Try
        FileClose(1)
        block_save = 0

    End Function

    Private Sub Picture3_Paint(sender As Object, e As PaintEventArgs) Handles Picture3.Paint

        Dim ix As Integer
        Dim iy As Integer

        ' Only the iMoveSizeX by iMoveSizeY top-left part of the move grid is drawn. After
        ' block_init both sizes are -1, so nothing is drawn.
        For iy = 0 To iMoveSizeY - 1
            For ix = 0 To iMoveSizeX - 1
                block_change(e.Graphics, ix, iy, iMoveType(ix, iy), iMoveYes(ix, iy), iMoveNo(ix, iy), iMoveData1(ix, iy), iMoveData2(ix, iy), iMoveSel(ix, iy))
            Next ix
        Next iy

    End Sub

End Class
