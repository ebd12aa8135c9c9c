Option Strict Off
Option Explicit On
Imports System.Drawing.Printing

Imports System.Drawing.Drawing2D

Partial Public Class main
	Inherits System.Windows.Forms.Form
	'**************************************************************
	' ﾓｼﾞｭｰﾙ変数の定義(保存せず)
	'**************************************************************
	Private Const DefMouseIconDrag As Integer = 11
	Private Const DefMouseIconDrop As Integer = 12

	'==========================================================
	' ﾌﾞﾛｯｸの整合性ﾁｪｯｸ
	'==========================================================
	Private Function block_check() As Integer
		' Checks the 20×20 grid for exactly one start block, arrows that land on blocks, judgment
		' blocks that nothing links to, and setting numbers used more than once. Returns True when
		' nothing is found.
		Dim i, j As Integer
		Dim tempi2, tempi3 As Integer
		Dim tempi4 As Integer
		Dim Temp_NUM_01 As Integer
		Dim Temp_NUM_02 As Integer
		Dim Temp_NUM_03 As Integer
		Dim Temp_NUM_04 As Integer
		Dim Temp_NUM_05 As Integer
		Dim Temp_NUM_06 As Integer
		Dim Temp_NUM_07 As Integer
		Dim Temp_NUM_08 As Integer
		Dim Temp_NUM_09 As Integer
		Dim Temp_NUM_10 As Integer
		Dim Temp_NUM_11 As Integer
		Dim Temp_NUM_12 As Integer
		Dim Temp_NUM_13 As Integer
		Dim Temp_NUM_14 As Integer
		Dim Temp_NUM_15 As Integer
		Dim Temp_NUM_16 As Integer
		Dim Temp_NUM_17 As Integer
		Dim error_message As String
		
		Temp_NUM_01 = 0 ' 開始数
		tempi4 = 0 ' リンクエラー数
		tempi3 = 0 ' リンクされていない数
		tempi2 = 0
		Temp_NUM_02 = 0
		Temp_NUM_03 = 0
		Temp_NUM_04 = 0
		Temp_NUM_05 = 0
		Temp_NUM_06 = 0
		Temp_NUM_07 = 0
		Temp_NUM_08 = 0
		Temp_NUM_09 = 0
		Temp_NUM_10 = 0
		Temp_NUM_11 = 0
		Temp_NUM_12 = 0
		Temp_NUM_13 = 0
		Temp_NUM_14 = 0
		Temp_NUM_15 = 0
		Temp_NUM_16 = 0
		Temp_NUM_17 = 0
		
		error_message = ""
		
		' Temp_NUM_01 : 開始数チェック
		' Temp_NUM_02-17 : 設定重複チェック
		For j = 0 To 19
			For i = 0 To 19
				' ブロック種類設定チェック
				tempi2 = 0
				' Empty, start (1) and setting (3) cells are marked as linked up front, so they
				' never add to the unlinked count.
				Select Case iType(i, j)
					Case 0
						' 一切処理をしない
						tempi2 = 2
					Case 1 ' 開始
						' 開始数をインクリメント
						Temp_NUM_01 = Temp_NUM_01 + 1
						' 以後の処理はしない
						tempi2 = 2
					Case 3 ' 設定
						' 設定の数をインクリメント
						Select Case iData1(i, j)
							Case 0
								Temp_NUM_02 = Temp_NUM_02 + 1
							Case 1
								Temp_NUM_03 = Temp_NUM_03 + 1
							Case 2
								Temp_NUM_04 = Temp_NUM_04 + 1
							Case 3
								Temp_NUM_05 = Temp_NUM_05 + 1
							Case 4
								Temp_NUM_06 = Temp_NUM_06 + 1
							Case 5
								Temp_NUM_07 = Temp_NUM_07 + 1
							Case 6
								Temp_NUM_08 = Temp_NUM_08 + 1
							Case 7
								Temp_NUM_09 = Temp_NUM_09 + 1
							Case 8
								Temp_NUM_10 = Temp_NUM_10 + 1
							Case 9
								Temp_NUM_11 = Temp_NUM_11 + 1
							Case 10
								Temp_NUM_12 = Temp_NUM_12 + 1
							Case 11
								Temp_NUM_13 = Temp_NUM_13 + 1
							Case 12
								Temp_NUM_14 = Temp_NUM_14 + 1
							Case 13
								Temp_NUM_15 = Temp_NUM_15 + 1
							Case 14
								Temp_NUM_16 = Temp_NUM_16 + 1
							Case 15
								Temp_NUM_17 = Temp_NUM_17 + 1
						End Select
						' 以後の処理はしない
						tempi2 = 2
					' A judgment block counts as linked only when a neighbour's arrow points back
					' at it: the right neighbour pointing left (2), the lower one pointing up (3),
					' the left one pointing right (0), or the upper one pointing down (1). Arrows
					' from empty cells and from type 4 never count.
					Case 2, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15 ' 判定
						' 自分側が誰からもリンクされていない場合移行の処理はしない
						' 右
						If i < 19 Then
							Select Case iType(i + 1, j)
								Case 0, 4 '(なにもしない)
								Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
									If iYes(i + 1, j) = (2) Then
										tempi2 = 2
									End If
								Case 5, 8, 11, 12, 15 ' 判定(ダブル)
									If iYes(i + 1, j) = (2) Then
										tempi2 = 2
									End If
									If iNo(i + 1, j) = (2) Then
										tempi2 = 2
									End If
							End Select
						End If
						' 下
						If j < 19 Then
							Select Case iType(i, j + 1)
								Case 0, 4 '(なにもしない)
								Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
									If iYes(i, j + 1) = (3) Then
										tempi2 = 2
									End If
								Case 5, 8, 11, 12, 15 ' 判定(ダブル)
									If iYes(i, j + 1) = (3) Then
										tempi2 = 2
									End If
									If iNo(i, j + 1) = (3) Then
										tempi2 = 2
									End If
							End Select
						End If
						' 左
						If i > 0 Then
							Select Case iType(i - 1, j)
								Case 0, 4 '(なにもしない)
								Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
									If iYes(i - 1, j) = (0) Then
										tempi2 = 2
									End If
								Case 5, 8, 11, 12, 15 ' 判定(ダブル)
									If iYes(i - 1, j) = (0) Then
										tempi2 = 2
									End If
									If iNo(i - 1, j) = (0) Then
										tempi2 = 2
									End If
							End Select
						End If
						' 上
						If j > 0 Then
							Select Case iType(i, j - 1)
								Case 0, 4 '(なにもしない)
								Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
									If iYes(i, j - 1) = (1) Then
										tempi2 = 2
									End If
								Case 5, 8, 11, 12, 15 ' 判定(ダブル)
									If iYes(i, j - 1) = (1) Then
										tempi2 = 2
									End If
									If iNo(i, j - 1) = (1) Then
										tempi2 = 2
									End If
							End Select
						End If
				End Select
				' どこからもリンクされていない
				If tempi2 <> 2 Then
					tempi3 = tempi3 + 1
				End If
				' リンク上のエラー
				tempi2 = 0
				' This second pass counts link errors. A single-exit block needs its yes arrow to
				' land on a non-empty cell, and a double block needs both arrows to, so tempi2
				' must reach exactly 2. An arrow pointing off the grid edge counts as landing. A
				' direction outside 0 to 3 leaves tempi2 short and counts as an error. Types 0 and
				' 4 are never checked.
				Select Case iType(i, j)
					Case 0, 4 ' (なにもしない)
						tempi2 = 2
					Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
						Select Case iYes(i, j)
							Case 0 ' 右
								If i < 19 Then
									If iType(i + 1, j) <> 0 Then
										tempi2 = 2
									End If
								Else
									tempi2 = 2
								End If
							Case 1 ' 下
								If j < 19 Then
									If iType(i, j + 1) <> 0 Then
										tempi2 = 2
									End If
								Else
									tempi2 = 2
								End If
							Case 2 ' 左
								If i > 0 Then
									If iType(i - 1, j) <> 0 Then
										tempi2 = 2
									End If
								Else
									tempi2 = 2
								End If
							Case 3 ' 上
								If j > 0 Then
									If iType(i, j - 1) <> 0 Then
										tempi2 = 2
									End If
								Else
									tempi2 = 2
								End If
						End Select
					Case 5, 8, 11, 12, 15 ' 判定(ダブル)
						Select Case iYes(i, j)
							Case 0 ' 右
								If i < 19 Then
									If iType(i + 1, j) <> 0 Then
										tempi2 = tempi2 + 1
									End If
								Else
									tempi2 = tempi2 + 1
								End If
							Case 1 ' 下
								If j < 19 Then
									If iType(i, j + 1) <> 0 Then
										tempi2 = tempi2 + 1
									End If
								Else
									tempi2 = tempi2 + 1
								End If
							Case 2 ' 左
								If i > 0 Then
									If iType(i - 1, j) <> 0 Then
										tempi2 = tempi2 + 1
									End If
								Else
									tempi2 = tempi2 + 1
								End If
							Case 3 ' 上
								If j > 0 Then
									If iType(i, j - 1) <> 0 Then
										tempi2 = tempi2 + 1
									End If
								Else
									tempi2 = tempi2 + 1
								End If
						End Select
						Select Case iNo(i, j)
							Case 0 ' 右
								If i < 19 Then
									If iType(i + 1, j) <> 0 Then
										tempi2 = tempi2 + 1
									End If
								Else
									tempi2 = tempi2 + 1
								End If
							Case 1 ' 下
								If j < 19 Then
									If iType(i, j + 1) <> 0 Then
										tempi2 = tempi2 + 1
									End If
								Else
									tempi2 = tempi2 + 1
								End If
							Case 2 ' 左
								If i > 0 Then
									If iType(i - 1, j) <> 0 Then
										tempi2 = tempi2 + 1
									End If
								Else
									tempi2 = tempi2 + 1
								End If
							Case 3 ' 上
								If j > 0 Then
									If iType(i, j - 1) <> 0 Then
										tempi2 = tempi2 + 1
									End If
								Else
									tempi2 = tempi2 + 1
								End If
						End Select
				End Select
				' エラーが発生
				If tempi2 <> 2 Then
					tempi4 = tempi4 + 1
				End If
			Next
		Next
		
		' チェック 開始数が1以外
		If Temp_NUM_01 = 0 Then
			error_message = error_message & My.Resources.String6.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_01 > 1 Then
			error_message = error_message & My.Resources.String7.ToString & Temp_NUM_01 & My.Resources.String8.ToString & vbCrLf & vbCrLf
		End If
		' チェック リンク先にエラー
		If tempi4 > 0 Then
			error_message = error_message & My.Resources.String9.ToString & tempi4 & My.Resources.String10.ToString & vbCrLf & vbCrLf
		End If
		' チェック リンクされていないブロック
		If tempi3 > 0 Then
			error_message = error_message & My.Resources.String11.ToString & tempi3 & My.Resources.String12.ToString & vbCrLf & vbCrLf
		End If
		' チェック 設定の重複
		If Temp_NUM_02 > 1 Then
			error_message = error_message & My.Resources.String13.ToString & Temp_NUM_02 & My.Resources.String14.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_03 > 1 Then
			error_message = error_message & My.Resources.String15.ToString & Temp_NUM_03 & My.Resources.String16.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_04 > 1 Then
			error_message = error_message & My.Resources.String17.ToString & Temp_NUM_04 & My.Resources.String18.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_05 > 1 Then
			error_message = error_message & My.Resources.String19.ToString & Temp_NUM_05 & My.Resources.String20.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_06 > 1 Then
			error_message = error_message & My.Resources.String21.ToString & Temp_NUM_06 & My.Resources.String22.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_07 > 1 Then
			error_message = error_message & My.Resources.String23.ToString & Temp_NUM_07 & My.Resources.String24.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_08 > 1 Then
			error_message = error_message & My.Resources.String25.ToString & Temp_NUM_08 & My.Resources.String26.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_09 > 1 Then
			error_message = error_message & My.Resources.String27.ToString & Temp_NUM_09 & My.Resources.String28.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_10 > 1 Then
			error_message = error_message & My.Resources.String29.ToString & Temp_NUM_10 & My.Resources.String30.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_11 > 1 Then
			error_message = error_message & My.Resources.String31.ToString & Temp_NUM_11 & My.Resources.String32.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_12 > 1 Then
			error_message = error_message & My.Resources.String33.ToString & Temp_NUM_12 & My.Resources.String34.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_13 > 1 Then
			error_message = error_message & My.Resources.String35.ToString & Temp_NUM_13 & My.Resources.String36.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_14 > 1 Then
			error_message = error_message & My.Resources.String37.ToString & Temp_NUM_14 & My.Resources.String38.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_15 > 1 Then
			error_message = error_message & My.Resources.String39.ToString & Temp_NUM_15 & My.Resources.String40.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_16 > 1 Then
			error_message = error_message & My.Resources.String41.ToString & Temp_NUM_16 & My.Resources.String42.ToString & vbCrLf & vbCrLf
		End If
		If Temp_NUM_17 > 1 Then
			error_message = error_message & My.Resources.String43.ToString & Temp_NUM_17 & My.Resources.String44.ToString & vbCrLf & vbCrLf
		End If
		
		' エラー発生
		If error_message <> "" Then
			MsgBox(error_message, MsgBoxStyle.OkOnly)
			block_check = False
			Exit Function
		End If
		
		block_check = True
	End Function
	
	'**************************************************************
	' ブロックPaint時処理
	'**************************************************************
	Private Sub Buttons_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
		Dim Button As System.Windows.Forms.Control
		' The palette button's Tag holds its block type, and the same value becomes the dropped
		' block's type.
		Button = CType(sender, System.Windows.Forms.Control)
		
		block_change(e.Graphics, -1, -1, CInt(Button.Tag), 0, 0, 0, 0, False)
	End Sub
	
	'==========================================================
	' MouseDown処理
	'==========================================================
	Private Sub Buttons_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		' Any button other than left cancels a drag in progress and hides the ghost.
		If e.Button <> Windows.Forms.MouseButtons.Left Then
			Picture3.Enabled = False
			Picture3.Visible = False
			iMouseState = 0
			Me.Refresh()
			Exit Sub
		End If
		
		' The mouse state goes from 0 (idle) to DefMouseIconDrag on a left press, and to
		' DefMouseIconDrop once the first handled move builds the ghost. A release or any other
		' button returns it to 0.
		Select Case iMouseState
			Case 0 ' 通常
				iMouseState = DefMouseIconDrag
				Me.Refresh()
			Case DefMouseIconDrag ' ドラッグ中
			Case DefMouseIconDrop ' ドロップ
		End Select
	End Sub
	
	'==========================================================
	' MouseMove処理
	'==========================================================
	Private Sub Buttons_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Dim RectangleProperty As System.Drawing.Rectangle
		Dim Button As System.Windows.Forms.Control
		Dim Path As New GraphicsPath()
		Dim X As Integer
		Dim Y As Integer
		Dim tempi1 As Integer
		Dim tempi2 As Integer
		
		Button = CType(sender, System.Windows.Forms.Control)
		
		' 細かい動きで反応しないように対応
		If iOldX - 5 < e.X And e.X < iOldX + 5 And iOldY - 5 < e.Y And e.Y < iOldY + 5 Then
			Exit Sub
		End If
		iOldX = e.X
		iOldY = e.Y
		
		' クライアント座標の取得
		iX = Int((Button.Left + e.X - Picture1.Left - Picture2.Left - DefArrowSizeX / 2) / (DefBlockSizeX + DefArrowSizeX))
		iY = Int((Button.Top + e.Y - Picture1.Top - Picture2.Top - DefArrowSizeY / 2) / (DefBlockSizeY + DefArrowSizeY))
		' 範囲外なら丸める
		If iX < 0 Then iX = 0
		If iX > 19 Then iX = 19
		If iY < 0 Then iY = 0
		If iY > 19 Then iY = 19
		
		' This is set before the button check, so the cell under the pointer is shown even when
		' nothing is being dragged.
		ToolStripStatusLabel1.Text = "X=" & iX & " " & "Y=" & iY
		
		' ボタンが押されていない場合
		If e.Button <> Windows.Forms.MouseButtons.Left Then
			Picture3.Enabled = False
			Picture3.Visible = False
			iMouseState = 0
			Me.Refresh()
			Exit Sub
		End If
		
		Select Case iMouseState
			
			Case DefMouseIconDrag
				' ドラッグ中
				
				' 入力する移動データの作成
				iMoveSizeX = 1
				iMoveSizeY = 1
				
				' When sBODY_TYPE is "5" the default exits are swapped: yes goes down and no goes
				' right, instead of yes right and no down.
				If sBODY_TYPE <> "5" Then ' 通常型
					iMoveType(0, 0) = CType(Button.Tag, Integer)
					iMoveYes(0, 0) = EN_TZ_YES_TYPE.EN_YES_RIGHT
					iMoveNo(0, 0) = EN_TZ_NO_TYPE.EN_NO_DOWN
					iMoveData1(0, 0) = EN_TZ_DATA1_TYPE.EN_CATEGORY_NORMAL
					iMoveData2(0, 0) = 0
					iMoveSel(0, 0) = True
				Else ' 表計算型
					iMoveType(0, 0) = CType(Button.Tag, Integer)
					iMoveYes(0, 0) = EN_TZ_YES_TYPE.EN_YES_DOWN
					iMoveNo(0, 0) = EN_TZ_NO_TYPE.EN_NO_RIGHT
					iMoveData1(0, 0) = EN_TZ_DATA1_TYPE.EN_CATEGORY_NORMAL
					iMoveData2(0, 0) = 0
					iMoveSel(0, 0) = True
				End If
				
				X = 0
				Y = 0
				' BOXの位置を計算
				tempi1 = (DefArrowSizeX + DefBlockSizeX) * X
				tempi2 = (DefArrowSizeY + DefBlockSizeY) * Y
				' The ghost's region follows the block outline, plus a small square for each arrow
				' stub, so only the block shape shows while dragging. The outline is an octagon
				' with 8-pixel corners cut off, or a rectangle when sBODY_TYPE is "5".
				Select Case iMoveType(X, Y)
					Case 0 ' なにもしない
					Case 4
						If sBODY_TYPE <> "5" Then ' 通常型
							Path.AddPolygon(New Point() {New Point(DefArrowSizeX + 8 + tempi1, DefArrowSizeY + 0 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX - 8 + tempi1, DefArrowSizeY + 0 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX + tempi1, DefArrowSizeY + 8 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX + tempi1, DefArrowSizeY + DefBlockSizeY - 8 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX - 8 + tempi1, DefArrowSizeY + DefBlockSizeY + tempi2), New Point(DefArrowSizeX + 8 + tempi1, DefArrowSizeY + DefBlockSizeY + tempi2), New Point(DefArrowSizeX + tempi1, DefArrowSizeY + DefBlockSizeY - 8 + tempi2), New Point(DefArrowSizeX + tempi1, DefArrowSizeY + 8 + tempi2)})
						Else ' 表計算型
							RectangleProperty = New Rectangle(tempi1, 0, DefBlockSizeX + tempi2, DefBlockSizeY)
							Path.AddRectangle(RectangleProperty)
						End If
					Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
						If sBODY_TYPE <> "5" Then ' 通常型
							Path.AddPolygon(New Point() {New Point(DefArrowSizeX + 8 + tempi1, DefArrowSizeY + 0 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX - 8 + tempi1, DefArrowSizeY + 0 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX + tempi1, DefArrowSizeY + 8 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX + tempi1, DefArrowSizeY + DefBlockSizeY - 8 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX - 8 + tempi1, DefArrowSizeY + DefBlockSizeY + tempi2), New Point(DefArrowSizeX + 8 + tempi1, DefArrowSizeY + DefBlockSizeY + tempi2), New Point(DefArrowSizeX + tempi1, DefArrowSizeY + DefBlockSizeY - 8 + tempi2), New Point(DefArrowSizeX + tempi1, DefArrowSizeY + 8 + tempi2)})
						Else ' 表計算型
							RectangleProperty = New Rectangle(tempi1, 0, DefBlockSizeX + tempi2, DefBlockSizeY)
							Path.AddRectangle(RectangleProperty)
						End If
						Select Case iMoveYes(X, Y)
							Case EN_TZ_YES_TYPE.EN_YES_RIGHT
								RectangleProperty = New Rectangle(DefArrowSizeX + DefBlockSizeX + tempi1, DefBlockSizeY / 2 + tempi2, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_DOWN
								RectangleProperty = New Rectangle(DefArrowSizeX + DefBlockSizeX / 2 + tempi1, DefArrowSizeY + DefBlockSizeY + tempi2, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_LEFT
								RectangleProperty = New Rectangle(0 + tempi1, DefArrowSizeY + DefBlockSizeY / 2 + tempi2, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_UP
								RectangleProperty = New Rectangle(DefBlockSizeX / 2 + tempi1, 0 + tempi2, DefArrowSizeX, DefArrowSizeY)
						End Select
						Path.AddRectangle(RectangleProperty)
					Case 5, 8, 11, 12, 15 ' 判定(ダブル)
						If sBODY_TYPE <> "5" Then ' 通常型
							Path.AddPolygon(New Point() {New Point(DefArrowSizeX + 8 + tempi1, DefArrowSizeY + 0 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX - 8 + tempi1, DefArrowSizeY + 0 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX + tempi1, DefArrowSizeY + 8 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX + tempi1, DefArrowSizeY + DefBlockSizeY - 8 + tempi2), New Point(DefArrowSizeX + DefBlockSizeX - 8 + tempi1, DefArrowSizeY + DefBlockSizeY + tempi2), New Point(DefArrowSizeX + 8 + tempi1, DefArrowSizeY + DefBlockSizeY + tempi2), New Point(DefArrowSizeX + tempi1, DefArrowSizeY + DefBlockSizeY - 8 + tempi2), New Point(DefArrowSizeX + tempi1, DefArrowSizeY + 8 + tempi2)})
						Else ' 表計算型
							RectangleProperty = New Rectangle(tempi1, 0, DefBlockSizeX + tempi2, DefBlockSizeY)
							Path.AddRectangle(RectangleProperty)
						End If
						Select Case iMoveYes(X, Y)
							Case EN_TZ_YES_TYPE.EN_YES_RIGHT
								RectangleProperty = New Rectangle(DefArrowSizeX + DefBlockSizeX + tempi1, DefBlockSizeY / 2 + tempi2, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_DOWN
								RectangleProperty = New Rectangle(DefArrowSizeX + DefBlockSizeX / 2 + tempi1, DefArrowSizeY + DefBlockSizeY + tempi2, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_LEFT
								RectangleProperty = New Rectangle(0 + tempi1, DefArrowSizeY + DefBlockSizeY / 2 + tempi2, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_UP
								RectangleProperty = New Rectangle(DefBlockSizeX / 2 + tempi1, 0, DefArrowSizeX + tempi2, DefArrowSizeY)
						End Select
						Path.AddRectangle(RectangleProperty)
						Select Case iMoveNo(X, Y)
							Case EN_TZ_NO_TYPE.EN_NO_RIGHT
								RectangleProperty = New Rectangle(DefArrowSizeX + DefBlockSizeX + tempi1, DefBlockSizeY / 2 + tempi2, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_NO_TYPE.EN_NO_DOWN
								RectangleProperty = New Rectangle(DefArrowSizeX + DefBlockSizeX / 2 + tempi1, DefArrowSizeY + DefBlockSizeY + tempi2, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_NO_TYPE.EN_NO_LEFT
								RectangleProperty = New Rectangle(0 + tempi1, DefArrowSizeY + DefBlockSizeY / 2 + tempi2, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_NO_TYPE.EN_NO_UP
								RectangleProperty = New Rectangle(DefBlockSizeX / 2 + tempi1, 0 + tempi2, DefArrowSizeX, DefArrowSizeY)
						End Select
						Path.AddRectangle(RectangleProperty)
				End Select
				Picture3.Region = New System.Drawing.Region(Path)
				' The ghost is one arrow wider and taller than a cell, (arrow + block) × 1 +
				' arrow, which leaves arrow room on both sides.
				Picture3.Width = (DefArrowSizeX + DefBlockSizeX) * iMoveSizeX + DefArrowSizeX
				Picture3.Height = (DefArrowSizeY + DefBlockSizeY) * iMoveSizeY + DefArrowSizeY
				' Subtracting one arrow plus half a block puts the block's centre under the
				' pointer horizontally. Vertically the ghost sits a further 25 pixels higher.
				Picture3.Left = Button.Left + e.X - (DefArrowSizeX + DefBlockSizeX / 2)
				Picture3.Top = Button.Top + e.Y - (DefArrowSizeY + DefBlockSizeY / 2) - 25
				Picture3.Enabled = True
				Picture3.Visible = True
				
				iMouseState = DefMouseIconDrop
				Me.Refresh()
				
			Case DefMouseIconDrop
				' ドロップ
				Picture3.Left = Button.Left + e.X - (DefArrowSizeX + DefBlockSizeX / 2)
				Picture3.Top = Button.Top + e.Y - (DefArrowSizeY + DefBlockSizeY / 2) - 25
				Me.Refresh()
		End Select
	End Sub
	
	'==========================================================
	' MouseUp処理
	'==========================================================
	Private Sub Buttons_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Dim j, i As Integer
		Dim Button As System.Windows.Forms.Control
		Button = CType(sender, System.Windows.Forms.Control)
		' ボタンが押されていない場合
		If e.Button <> Windows.Forms.MouseButtons.Left Then
			Picture3.Enabled = False
			Picture3.Visible = False
			iMouseState = 0
			Me.Refresh()
			Exit Sub
		End If
		Select Case iMouseState
			Case DefMouseIconDrag ' ドラッグ中
				' A release before any move got past the filter drops nothing.
				iMouseState = 0
				Me.Refresh()
			Case DefMouseIconDrop ' ドロップ
				Dim answer As Integer
				answer = MsgBoxResult.Yes
				' ドロップ地点が範囲外か判定
				If Button.Left + e.X < Picture2.Left Or Picture2.Left + Picture2.Width < Button.Left + e.X Or Button.Top + e.Y < Picture2.Top Or Picture2.Top + Picture2.Height < Button.Top + e.Y Then
					answer = MsgBoxResult.No
				End If
				' iX and iY come from the last MouseMove that got past the 5-pixel filter, not
				' from this release point. They are always clamped to 0 to 19, so the index is
				' valid even though And evaluates both sides. An occupied cell asks for
				' confirmation before it is overwritten.
				If iType(iX, iY) <> 0 And answer = MsgBoxResult.Yes Then
					answer = MsgBox(My.Resources.String2.ToString, MsgBoxStyle.YesNo)
				End If
				If answer = MsgBoxResult.No Then
					Picture3.Enabled = False
					Picture3.Visible = False
					iMouseState = 0
					Me.Refresh()
					Exit Sub
				End If
				' Every selection is cleared so that only the dropped block ends up selected.
				For j = 0 To 19
					For i = 0 To 19
						iSel(i, j) = 0
					Next i
				Next j
				iType(iX, iY) = iMoveType(0, 0)
				iYes(iX, iY) = iMoveYes(0, 0)
				iNo(iX, iY) = iMoveNo(0, 0)
				iData1(iX, iY) = iMoveData1(0, 0)
				iData2(iX, iY) = iMoveData2(0, 0)
				' CInt(True) is -1, so the selected cell stores -1, not 1.
				iSel(iX, iY) = CInt(iMoveSel(0, 0))
				
				iEditState = 1
				Picture3.Enabled = False
				Picture3.Visible = False
				iMouseState = 0
				Me.Refresh()
		End Select
	End Sub
	
	Private Sub mnu_print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_print.Click
		Dim document As PrintDocument = New PrintDocument
		AddHandler document.PrintPage, AddressOf Me.pd_PrintPage
		Dim dlg As PrintDialog = New PrintDialog()
		dlg.Document = document
		dlg.AllowSomePages = True
		dlg.PrinterSettings.PrintRange = PrintRange.AllPages
		dlg.PrinterSettings.FromPage = 1
		dlg.PrinterSettings.ToPage = 1
		' Reset before printing so each job starts from page 1. FromPage and ToPage also default
		' to 1, while AllowSomePages lets the user choose a range. Printing happens only when the
		' dialog returns OK.
		currentPage = 1   ' ページ番号を初期化する
		If dlg.ShowDialog() = DialogResult.OK Then
			document.Print()
		End If
	End Sub
	
End Class
