''' <summary>
''' Edits the settings of one grid block in a small dialog. Load copies the entries at (iX, iY) of
''' the shared arrays iType, iYes, iNo, iData1 and iData2 into private working fields, or uses
''' defaults when that cell's type is not DefSensor. Activated pushes those fields into eight mask
''' checkboxes, eight compare checkboxes and two direction combo boxes. Each click or selection
''' writes back into the fields and repaints Picture1, which draws the block from the fields alone.
''' Only CommandOk copies the fields back into the shared arrays; Cancel discards them.
''' </summary>
Public Class sensor

    Private iSubType As Integer ' Номер панели
    '---------------------------------------------------------------------------------------------------
    'Переменные для хранения данных о переключении
    Private iSubYes As Integer
    Private iSubNo As Integer
    '---------------------------------------------------------------------------------------------------
    'Маска для проверки и сравнения входных сигналов
    Private iSubData1 As Integer
    Private iSubData2 As Integer
    '---------------------------------------------------------------------------------------------------
    'Коды клавиш
    Private iKey As Integer = 0
    '---------------------------------------------------------------------------------------------------
    'Массивы объектов
    Private checkBoxComp() As CheckBox
    Private checkBoxMask() As CheckBox
    '---------------------------------------------------------------------------------------------------
    'Обработка событий сечения/выделения опций чекбоксов
    'Часть 1 - Обработка клика по чекбоксам
    Private Sub checkBoxMask_Click(ByVal [sender] As System.Object, ByVal e As System.EventArgs)
        Dim Index As Integer
        ' Rebuilds iSubData1 from all eight boxes, not just the sender, so hidden boxes 4–7 keep
        ' the bits Activated loaded into them.
        For Index = 0 To checkBoxMask.Length - 1
            'Проверка отмечен-ли чекбокс
            If checkBoxMask(Index).CheckState = CheckState.Checked Then
                ' CInt is needed because ^ yields a Double; for Index 3 this ORs in 8.
                iSubData1 = iSubData1 Or CInt(2 ^ Index)
                'Выключение опции сравнения с выключением маски
                checkBoxComp(Index).Enabled = False
            Else
                'Отсекание неотмеченной маски
                iSubData1 = iSubData1 And Not CInt(2 ^ Index)
                'Включение опции сравнения со снятием маски
                checkBoxComp(Index).Enabled = True
            End If
        Next
        ' Repaints so the preview shows the unsaved mask.
        Picture1.Invalidate()
        ' A Space press toggles the focused box and raises Click; here that press also moves focus
        ' to the next control in tab order.
        If iKey = Keys.Space Then
            iKey = 0
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            ' If tab order leads past the checkboxes to ComboYes, focus jumps back to the highest
            ' visible mask box (3 when only four bits show, otherwise 7), so Space keeps cycling
            ' through the checkboxes.
            If ComboYes.Focused Then
                'Если CPU то сдвиг фокуса на следующий флаг
                Select Case sBODY_TYPE
                    Case BODY_TYPE_MINI, BODY_TYPE_RACER, BODY_TYPE_RACERA, BODY_TYPE_RACERF
                        checkBoxMask(3).Focus()
                    Case BODY_TYPE_MC, BODY_TYPE_OMNI
                        checkBoxMask(7).Focus()
                End Select
            End If
        End If

    End Sub

    Private Sub checkBoxComp_Click(ByVal [sender] As System.Object, ByVal e As System.EventArgs)
        Dim Index As Integer
        ' Same rebuild as the mask handler, into iSubData2; a compare box disabled by its mask
        ' still contributes its current check state.
        For Index = 0 To checkBoxComp.Length - 1
            'Проверка отмечен-ли чекбокс
            If checkBoxComp(Index).CheckState = CheckState.Checked Then
                iSubData2 = iSubData2 Or CInt(2 ^ Index)
            Else
                iSubData2 = iSubData2 And Not CInt(2 ^ Index)
            End If
        Next
        Picture1.Invalidate()
        ' Same Space handling as checkBoxMask_Click.
        If iKey = Keys.Space Then
            iKey = 0
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            If ComboYes.Focused Then
                'Если CPU то сдвиг фокуса на следующий флаг
                Select Case sBODY_TYPE
                    Case BODY_TYPE_MINI, BODY_TYPE_RACER, BODY_TYPE_RACERA, BODY_TYPE_RACERF
                        checkBoxMask(3).Focus()
                    Case BODY_TYPE_MC, BODY_TYPE_OMNI
                        checkBoxMask(7).Focus()
                End Select
            End If
        End If


    End Sub

    'Часть 2 - Обработка фокуса чекбоксов
    Private Sub checkBoxMask_Focus(ByVal [sender] As System.Object, ByVal e As System.EventArgs)
        Dim Index As Integer
        ' Wired to both GotFocus and LostFocus, so each event recolours all eight boxes and only
        ' the one holding focus gets InactiveCaption.
        For Index = 0 To checkBoxMask.Length - 1
            If checkBoxMask(Index).Focused Then
                checkBoxMask(Index).BackColor = SystemColors.InactiveCaption
            Else
                checkBoxMask(Index).BackColor = SystemColors.Control
            End If
        Next Index
    End Sub
    ''' <summary>
    ''' Compare-box counterpart of checkBoxMask_Focus.
    ''' </summary>
    Private Sub checkBoxComp_Focus(ByVal [sender] As System.Object, ByVal e As System.EventArgs)
        Dim Index As Integer
        For Index = 0 To checkBoxComp.Length - 1
            If checkBoxComp(Index).Focused Then
                checkBoxComp(Index).BackColor = SystemColors.InactiveCaption
            Else
                checkBoxComp(Index).BackColor = SystemColors.Control
            End If
        Next Index
    End Sub
    'События комбо-боксов 
    Private Sub ComboYes_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboYes.SelectedIndexChanged
        ' Skips moments when either combo has no selection, such as after Load resets both to -1.
        If (Not (ComboNo.SelectedIndex = -1) And Not (ComboYes.SelectedIndex = -1)) Then
            ' An equal pair is not stored: the fields keep their last distinct pair, and the
            ' preview and CommandOk use that pair rather than the one on screen.
            If (Not (ComboNo.SelectedIndex = ComboYes.SelectedIndex)) Then
                iSubNo = ComboNo.SelectedIndex
                iSubYes = ComboYes.SelectedIndex
            End If
        End If
        Picture1.Invalidate()
    End Sub

    ''' <summary>
    ''' Mirrors ComboYes_SelectedIndexChanged, so a change in either combo stores both indices
    ''' together.
    ''' </summary>
    Private Sub ComboNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboNo.SelectedIndexChanged
        If (Not (ComboNo.SelectedIndex = -1) And Not (ComboYes.SelectedIndex = -1)) Then
            If (Not (ComboNo.SelectedIndex = ComboYes.SelectedIndex)) Then
                iSubNo = ComboNo.SelectedIndex
                iSubYes = ComboYes.SelectedIndex
            End If
        End If
        Picture1.Invalidate()
    End Sub

    'Обработка кнопок выбора
    Private Sub CommandOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandOk.Click
        'Возвращение настроек блока в основную форму
        iType(iX, iY) = iSubType
        ' The type written just above is always DefSensor, because Load sets iSubType to DefSensor
        ' on both of its branches.
        iYes(iX, iY) = iSubYes
        iNo(iX, iY) = iSubNo
        iData1(iX, iY) = iSubData1
        iData2(iX, iY) = iSubData2
        Me.Close()
    End Sub

    Private Sub CommandCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandCancel.Click
        ' Leaves the shared arrays untouched, so edits held in the working fields are dropped.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every activation, not just the first, so the controls are re-synced from the working
    ''' fields each time the dialog regains activation.
    ''' </summary>
    Private Sub sensor_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        'Задание заголовка формы
        Me.Text = "X=" & CStr(iX) & " Y=" & CStr(iY)
        'Подавление нефункциональных масок
        Select Case sBODY_TYPE
            ' These four body types show only bits 0–3, so boxes 4–7 are hidden, but their bits
            ' stay in the data.
            Case BODY_TYPE_MINI, BODY_TYPE_RACER, BODY_TYPE_RACERA, BODY_TYPE_RACERF
                checkBoxMask(7).Visible = False
                checkBoxMask(6).Visible = False
                checkBoxMask(5).Visible = False
                checkBoxMask(4).Visible = False
                checkBoxComp(7).Visible = False
                checkBoxComp(6).Visible = False
                checkBoxComp(5).Visible = False
                checkBoxComp(4).Visible = False
            Case BODY_TYPE_MC, BODY_TYPE_OMNI
                checkBoxMask(7).Visible = True
                checkBoxMask(6).Visible = True
                checkBoxMask(5).Visible = True
                checkBoxMask(4).Visible = True
                checkBoxComp(7).Visible = True
                checkBoxComp(6).Visible = True
                checkBoxComp(5).Visible = True
                checkBoxComp(4).Visible = True
        End Select

        Dim Index As Integer
        ' A checked mask box disables its compare box, matching checkBoxMask_Click.
        For Index = 0 To checkBoxMask.Length - 1
            'Проверка отмечены-ли чекбокс
            If (iSubData1 And CInt(2 ^ Index)) <> 0 Then
                checkBoxMask(Index).CheckState = CheckState.Checked
                checkBoxComp(Index).Enabled = False
            Else
                checkBoxMask(Index).CheckState = CheckState.Unchecked
                checkBoxComp(Index).Enabled = True
            End If
        Next
        ' Runs after the mask loop and changes only check state, so the Enabled values set above
        ' remain.
        For Index = 0 To checkBoxComp.Length - 1
            'Проверка отмечены-ли чекбокс
            If (iSubData2 And CInt(2 ^ Index)) <> 0 Then
                checkBoxComp(Index).CheckState = CheckState.Checked
            Else
                checkBoxComp(Index).CheckState = CheckState.Unchecked
            End If
        Next
        ' Both assignments raise the SelectedIndexChanged handlers; once the second one runs, both
        ' combos hold the working indices.
        ComboYes.SelectedIndex = iSubYes
        ComboNo.SelectedIndex = iSubNo
        Select Case sBODY_TYPE
            Case BODY_TYPE_MINI, BODY_TYPE_RACER, BODY_TYPE_RACERA, BODY_TYPE_RACERF
                checkBoxMask(3).Focus()
            Case BODY_TYPE_MC, BODY_TYPE_OMNI
                checkBoxMask(7).Focus()
        End Select

        Picture1.Invalidate()
    End Sub

    Private Sub sensor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyData includes modifier flags, so Shift+Space does not equal Keys.Space and does not
        ' move focus.
        iKey = e.KeyData
    End Sub

    Private Sub sensor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Установка пиктограммы формы
        Me.Icon = New Icon(My.Application.Info.DirectoryPath & sIconFilename)
        ' Lets sensor_KeyDown see keys before the focused checkbox does, which the Space handling
        ' depends on.
        Me.KeyPreview = True

        ' ReDim (7) gives eight elements, indices 0–7, one per mask bit.
        ReDim checkBoxComp(7)
        ReDim checkBoxMask(7)

        checkBoxComp(0) = _CheckCompare_0
        checkBoxComp(1) = _CheckCompare_1
        checkBoxComp(2) = _CheckCompare_2
        checkBoxComp(3) = _CheckCompare_3
        checkBoxComp(4) = _CheckCompare_4
        checkBoxComp(5) = _CheckCompare_5
        checkBoxComp(6) = _CheckCompare_6
        checkBoxComp(7) = _CheckCompare_7
        checkBoxMask(7) = _CheckMask_7
        checkBoxMask(6) = _CheckMask_6
        checkBoxMask(5) = _CheckMask_5
        checkBoxMask(4) = _CheckMask_4
        checkBoxMask(3) = _CheckMask_3
        checkBoxMask(2) = _CheckMask_2
        checkBoxMask(1) = _CheckMask_1
        checkBoxMask(0) = _CheckMask_0

        Dim Index As Integer
        For Index = 0 To checkBoxComp.Length - 1
            'Обработка клика по чекбоксам
            AddHandler checkBoxComp(Index).Click, AddressOf checkBoxComp_Click
            AddHandler checkBoxMask(Index).Click, AddressOf checkBoxMask_Click
            'Обработка фокуса чекбоксов
            AddHandler checkBoxComp(Index).GotFocus, AddressOf checkBoxComp_Focus
            AddHandler checkBoxMask(Index).GotFocus, AddressOf checkBoxMask_Focus
            AddHandler checkBoxComp(Index).LostFocus, AddressOf checkBoxComp_Focus
            AddHandler checkBoxMask(Index).LostFocus, AddressOf checkBoxMask_Focus
        Next Index

        'Заполнение комб-боксов
        Dim combTableY As DataTable = New DataTable("combTableY")
        Dim combTableN As DataTable = New DataTable("combTableN")

        ' Enter triggers CommandOk and Escape triggers CommandCancel.
        AcceptButton = CommandOk
        CancelButton = CommandCancel

        ' Row order defines the indices stored in iSubYes and iSubNo: row 0 from String_Right, 1
        ' from String_Down, 2 from String_Left, 3 from String_Up.
        combTableY.Columns.Add("NAME", GetType(String))
        combTableY.Rows.Add(My.Resources.String_Right.ToString)
        combTableY.Rows.Add(My.Resources.String_Down.ToString)
        combTableY.Rows.Add(My.Resources.String_Left.ToString)
        combTableY.Rows.Add(My.Resources.String_Up.ToString)
        ComboYes.DisplayMember = "NAME"
        ComboYes.DataSource = combTableY

        ' ComboNo gets its own table because two combos bound to one table share one position, so
        ' a selection in one would move the other.
        combTableN.Columns.Add("NAME", GetType(String))
        combTableN.Rows.Add(My.Resources.String_Right.ToString)
        combTableN.Rows.Add(My.Resources.String_Down.ToString)
        combTableN.Rows.Add(My.Resources.String_Left.ToString)
        combTableN.Rows.Add(My.Resources.String_Up.ToString)
        ComboNo.DisplayMember = "NAME"
        ComboNo.DataSource = combTableN

        ' Clears any selection set by binding, so the handlers' -1 guard holds until Activated
        ' assigns the real indices.
        ComboYes.SelectedIndex = -1
        ComboNo.SelectedIndex = -1

        'Проверка правильности предопределенных настроек
        If iType(iX, iY) <> DefSensor Then
            ' A cell holding another block type starts from defaults: Yes on row 0, No on row 1,
            ' and no mask or compare bits.
            iSubType = DefSensor
            iSubYes = 0
            iSubNo = 1
            iSubData1 = 0
            iSubData2 = 0
        Else
            ' Otherwise the stored settings are loaded for editing as they are.
            iSubType = iType(iX, iY)
            iSubYes = iYes(iX, iY)
            iSubNo = iNo(iX, iY)
            iSubData1 = iData1(iX, iY)
            iSubData2 = iData2(iX, iY)
        End If

    End Sub

    Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        ' Draws from the working fields, not the shared arrays, so the preview at origin 0,0 shows
        ' unsaved edits.
        main.block_change(e.Graphics, 0, 0, iSubType, iSubYes, iSubNo, iSubData1, iSubData2, False)
    End Sub
End Class
