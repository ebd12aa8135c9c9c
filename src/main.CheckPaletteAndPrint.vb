' Checks the 20-by-20 block grid held in the shared arrays iType, iYes, iNo and iData1, lets the
' user drag a block from a button onto that grid, and starts printing. block_check only reads the
' grid and collects every problem it finds into one message box. The three mouse handlers share
' iMouseState, iOldX/iOldY and iX/iY. MouseDown moves the state from DefMouseNone to
' DefMouseIconDrag, and the first MouseMove past the jitter filter builds a block-shaped floating
' Picture3 and switches to DefMouseIconDrop. MouseUp then copies the one-cell move buffer
' (iMoveType and its sibling arrays) into cell (iX, iY). Any mouse event without the left button
' held resets the state and hides Picture3.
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
	''' <summary>
	''' These two values are iMouseState states next to DefMouseNone. They must differ from it and
	''' from each other, because each Select Case on iMouseState takes the first matching Case.
	''' </summary>
	Private Const DefMouseIconDrop As Integer = 12

	'==========================================================
	' ﾌﾞﾛｯｸの整合性ﾁｪｯｸ
	'==========================================================
	Private Function block_check() As Integer
		' Returns an Integer converted from a Boolean under Option Strict Off: -1 (True) when the
		' grid passes every check and 0 (False) after the error box has been shown. It checks four
		' things: exactly one start block (type 1), no block that nothing links into, no arrow
		' that leads onto an empty cell, and no setting value (iData1 of a type 3 block, 0 to 15)
		' used more than once.
		Dim i, j As Integer
		Dim iLinkChk, iUnlinkedCnt As Integer
		Dim iLinkErrCnt As Integer
		Dim iStartCnt As Integer
		Dim iLabelCntA As Integer
		Dim iLabelCntB As Integer
		Dim iLabelCntC As Integer
		Dim iLabelCntD As Integer
		Dim iLabelCntE As Integer
		Dim iLabelCntF As Integer
		Dim iLabelCntG As Integer
		Dim iLabelCntH As Integer
		Dim iLabelCntI As Integer
		Dim iLabelCntJ As Integer
		Dim iLabelCntK As Integer
		Dim iLabelCntL As Integer
		Dim iLabelCntM As Integer
		Dim iLabelCntN As Integer
		Dim iLabelCntO As Integer
		Dim iLabelCntP As Integer
		Dim error_message As String
		
		iStartCnt = 0 ' 開始数
		iLinkErrCnt = 0 ' リンクエラー数
		iUnlinkedCnt = 0 ' リンクされていない数
		iLinkChk = 0
		iLabelCntA = 0
		iLabelCntB = 0
		iLabelCntC = 0
		iLabelCntD = 0
		iLabelCntE = 0
		iLabelCntF = 0
		iLabelCntG = 0
		iLabelCntH = 0
		iLabelCntI = 0
		iLabelCntJ = 0
		iLabelCntK = 0
		iLabelCntL = 0
		iLabelCntM = 0
		iLabelCntN = 0
		iLabelCntO = 0
		iLabelCntP = 0
		
		error_message = ""
		
		' iStartCnt : 開始数チェック
		' iLabelCntA-P : 設定重複チェック
		For j = 0 To 19
			' i is the column and j the row, so i + 1 is the cell to the right and j + 1 the cell
			' below. Both loops must stay within 0 to 19 to match the neighbour guards below.
			For i = 0 To 19
				' ブロック種類設定チェック
				iLinkChk = 0
				' First pass: iLinkChk reaches 2 when some neighbour's arrow points into this
				' cell. Types 0, 1 and 3 are exempt and set it to 2 at once. A type outside 0 to
				' 15 matches no Case, keeps 0, and is counted as unlinked.
				Select Case iType(i, j)
					Case 0
						' 一切処理をしない
						iLinkChk = 2
					Case 1 ' 開始
						' 開始数をインクリメント
						iStartCnt = iStartCnt + 1
						' 以後の処理はしない
						iLinkChk = 2
					Case 3 ' 設定
						' 設定の数をインクリメント
						Select Case iData1(i, j)
							Case 0
								iLabelCntA = iLabelCntA + 1
							Case 1
								iLabelCntB = iLabelCntB + 1
							Case 2
								iLabelCntC = iLabelCntC + 1
							Case 3
								iLabelCntD = iLabelCntD + 1
							Case 4
								iLabelCntE = iLabelCntE + 1
							Case 5
								iLabelCntF = iLabelCntF + 1
							Case 6
								iLabelCntG = iLabelCntG + 1
							Case 7
								iLabelCntH = iLabelCntH + 1
							Case 8
								iLabelCntI = iLabelCntI + 1
							Case 9
								iLabelCntJ = iLabelCntJ + 1
							Case 10
								iLabelCntK = iLabelCntK + 1
							Case 11
								iLabelCntL = iLabelCntL + 1
							Case 12
								iLabelCntM = iLabelCntM + 1
							Case 13
								iLabelCntN = iLabelCntN + 1
							Case 14
								iLabelCntO = iLabelCntO + 1
							Case 15
								iLabelCntP = iLabelCntP + 1
						End Select
						' 以後の処理はしない
						iLinkChk = 2
					' Direction codes are 0 right, 1 down, 2 left, 3 up. A neighbour links in when
					' its arrow points back at this cell. For example, a start block at (4,5) with
					' iYes = 0 links the block at (5,5), because the left-neighbour branch sees
					' iYes(i - 1, j) = 0.
					Case 2, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15 ' 判定
						' 自分側が誰からもリンクされていない場合移行の処理はしない
						' 右
						If i < 19 Then
							' A neighbour of type 0 or 4 never links in. A double-exit neighbour
							' links in through either its iYes or its iNo arrow. A single-exit
							' neighbour links in only through iYes.
							Select Case iType(i + 1, j)
								Case 0, 4 '(なにもしない)
								Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
									If iYes(i + 1, j) = (2) Then
										iLinkChk = 2
									End If
								Case 5, 8, 11, 12, 15 ' 判定(ダブル)
									If iYes(i + 1, j) = (2) Then
										iLinkChk = 2
									End If
									If iNo(i + 1, j) = (2) Then
										iLinkChk = 2
									End If
							End Select
						End If
						' 下
						If j < 19 Then
							Select Case iType(i, j + 1)
								Case 0, 4 '(なにもしない)
								Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
									If iYes(i, j + 1) = (3) Then
										iLinkChk = 2
									End If
								Case 5, 8, 11, 12, 15 ' 判定(ダブル)
									If iYes(i, j + 1) = (3) Then
										iLinkChk = 2
									End If
									If iNo(i, j + 1) = (3) Then
										iLinkChk = 2
									End If
							End Select
						End If
						' 左
						If i > 0 Then
							Select Case iType(i - 1, j)
								Case 0, 4 '(なにもしない)
								Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
									If iYes(i - 1, j) = (0) Then
										iLinkChk = 2
									End If
								Case 5, 8, 11, 12, 15 ' 判定(ダブル)
									If iYes(i - 1, j) = (0) Then
										iLinkChk = 2
									End If
									If iNo(i - 1, j) = (0) Then
										iLinkChk = 2
									End If
							End Select
						End If
						' 上
						If j > 0 Then
							Select Case iType(i, j - 1)
								Case 0, 4 '(なにもしない)
								Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
									If iYes(i, j - 1) = (1) Then
										iLinkChk = 2
									End If
								Case 5, 8, 11, 12, 15 ' 判定(ダブル)
									If iYes(i, j - 1) = (1) Then
										iLinkChk = 2
									End If
									If iNo(i, j - 1) = (1) Then
										iLinkChk = 2
									End If
							End Select
						End If
				End Select
				' どこからもリンクされていない
				If iLinkChk <> 2 Then
					' Blocks on the grid edge are checked only against the neighbours that exist,
					' through the i and j guards.
					iUnlinkedCnt = iUnlinkedCnt + 1
				End If
				' リンク上のエラー
				iLinkChk = 0
				' This second pass counts link errors. A single-exit block needs its yes arrow to
				' land on a non-empty cell, and a double block needs both arrows to, so iLinkChk
				' must reach exactly 2. An arrow pointing off the grid edge counts as landing. A
				' direction outside 0 to 3 leaves iLinkChk short and counts as an error. Types 0 and
				' 4 are never checked.
				Select Case iType(i, j)
					Case 0, 4 ' (なにもしない)
						iLinkChk = 2
					Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
						' A single-exit block ignores iNo entirely. Only its iYes arrow must land
						' on a cell whose iType is not 0.
						Select Case iYes(i, j)
							Case 0 ' 右
								If i < 19 Then
									If iType(i + 1, j) <> 0 Then
										iLinkChk = 2
									End If
								Else
									' On the last column, a right arrow has no cell to test and is
									' accepted as landing.
									iLinkChk = 2
								End If
							Case 1 ' 下
								If j < 19 Then
									If iType(i, j + 1) <> 0 Then
										iLinkChk = 2
									End If
								Else
									iLinkChk = 2
								End If
							Case 2 ' 左
								If i > 0 Then
									If iType(i - 1, j) <> 0 Then
										iLinkChk = 2
									End If
								Else
									iLinkChk = 2
								End If
							Case 3 ' 上
								If j > 0 Then
									If iType(i, j - 1) <> 0 Then
										iLinkChk = 2
									End If
								Else
									iLinkChk = 2
								End If
						End Select
					Case 5, 8, 11, 12, 15 ' 判定(ダブル)
						' Each arrow that lands adds 1. For example, yes pointing right at a
						' filled cell and no pointing down on the bottom row gives 1 + 1 = 2,
						' which passes. If either arrow points at an empty cell, the total is 1,
						' which is one error.
						Select Case iYes(i, j)
							Case 0 ' 右
								If i < 19 Then
									If iType(i + 1, j) <> 0 Then
										iLinkChk = iLinkChk + 1
									End If
								Else
									iLinkChk = iLinkChk + 1
								End If
							Case 1 ' 下
								If j < 19 Then
									If iType(i, j + 1) <> 0 Then
										iLinkChk = iLinkChk + 1
									End If
								Else
									iLinkChk = iLinkChk + 1
								End If
							Case 2 ' 左
								If i > 0 Then
									If iType(i - 1, j) <> 0 Then
										iLinkChk = iLinkChk + 1
									End If
								Else
									iLinkChk = iLinkChk + 1
								End If
							Case 3 ' 上
								If j > 0 Then
									If iType(i, j - 1) <> 0 Then
										iLinkChk = iLinkChk + 1
									End If
								Else
									iLinkChk = iLinkChk + 1
								End If
						End Select
						Select Case iNo(i, j)
							Case 0 ' 右
								If i < 19 Then
									If iType(i + 1, j) <> 0 Then
										iLinkChk = iLinkChk + 1
									End If
								Else
									iLinkChk = iLinkChk + 1
								End If
							Case 1 ' 下
								If j < 19 Then
									If iType(i, j + 1) <> 0 Then
										iLinkChk = iLinkChk + 1
									End If
								Else
									iLinkChk = iLinkChk + 1
								End If
							Case 2 ' 左
								If i > 0 Then
									If iType(i - 1, j) <> 0 Then
										iLinkChk = iLinkChk + 1
									End If
								Else
									iLinkChk = iLinkChk + 1
								End If
							Case 3 ' 上
								If j > 0 Then
									If iType(i, j - 1) <> 0 Then
										iLinkChk = iLinkChk + 1
									End If
								Else
									iLinkChk = iLinkChk + 1
								End If
						End Select
				End Select
				' エラーが発生
				If iLinkChk <> 2 Then
					iLinkErrCnt = iLinkErrCnt + 1
				End If
			Next
		Next
		
		' チェック 開始数が1以外
		If iStartCnt = 0 Then
			' Messages are appended in a fixed order (start, link, unlinked, then duplicates A to
			' P), each followed by a blank line, so several problems appear together.
			error_message = error_message & My.Resources.String6.ToString & vbCrLf & vbCrLf
		End If
		If iStartCnt > 1 Then
			' The count is placed between two resource strings. For example, three start blocks
			' give String7 & 3 & String8.
			error_message = error_message & My.Resources.String7.ToString & iStartCnt & My.Resources.String8.ToString & vbCrLf & vbCrLf
		End If
		' チェック リンク先にエラー
		If iLinkErrCnt > 0 Then
			error_message = error_message & My.Resources.String9.ToString & iLinkErrCnt & My.Resources.String10.ToString & vbCrLf & vbCrLf
		End If
		' チェック リンクされていないブロック
		If iUnlinkedCnt > 0 Then
			error_message = error_message & My.Resources.String11.ToString & iUnlinkedCnt & My.Resources.String12.ToString & vbCrLf & vbCrLf
		End If
		' チェック 設定の重複
		If iLabelCntA > 1 Then
			' Each setting value may appear at most once. Two type 3 blocks with iData1 = 0 give
			' iLabelCntA = 2 and append String13 & 2 & String14.
			error_message = error_message & My.Resources.String13.ToString & iLabelCntA & My.Resources.String14.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntB > 1 Then
			error_message = error_message & My.Resources.String15.ToString & iLabelCntB & My.Resources.String16.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntC > 1 Then
			error_message = error_message & My.Resources.String17.ToString & iLabelCntC & My.Resources.String18.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntD > 1 Then
			error_message = error_message & My.Resources.String19.ToString & iLabelCntD & My.Resources.String20.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntE > 1 Then
			error_message = error_message & My.Resources.String21.ToString & iLabelCntE & My.Resources.String22.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntF > 1 Then
			error_message = error_message & My.Resources.String23.ToString & iLabelCntF & My.Resources.String24.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntG > 1 Then
			error_message = error_message & My.Resources.String25.ToString & iLabelCntG & My.Resources.String26.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntH > 1 Then
			error_message = error_message & My.Resources.String27.ToString & iLabelCntH & My.Resources.String28.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntI > 1 Then
			error_message = error_message & My.Resources.String29.ToString & iLabelCntI & My.Resources.String30.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntJ > 1 Then
			error_message = error_message & My.Resources.String31.ToString & iLabelCntJ & My.Resources.String32.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntK > 1 Then
			error_message = error_message & My.Resources.String33.ToString & iLabelCntK & My.Resources.String34.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntL > 1 Then
			error_message = error_message & My.Resources.String35.ToString & iLabelCntL & My.Resources.String36.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntM > 1 Then
			error_message = error_message & My.Resources.String37.ToString & iLabelCntM & My.Resources.String38.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntN > 1 Then
			error_message = error_message & My.Resources.String39.ToString & iLabelCntN & My.Resources.String40.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntO > 1 Then
			error_message = error_message & My.Resources.String41.ToString & iLabelCntO & My.Resources.String42.ToString & vbCrLf & vbCrLf
		End If
		If iLabelCntP > 1 Then
			error_message = error_message & My.Resources.String43.ToString & iLabelCntP & My.Resources.String44.ToString & vbCrLf & vbCrLf
		End If
		
		' エラー発生
		If error_message <> "" Then
			' Any non-empty message means failure, whichever checks produced it.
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
		' The sender's Tag holds the block type that this button places. MouseMove copies the same
		' Tag into iMoveType, so the painted button matches the block that gets dropped.
		Button = CType(sender, System.Windows.Forms.Control)
		
		block_change(e.Graphics, -1, -1, CInt(Button.Tag), 0, 0, 0, 0, False)
	End Sub
	
	'==========================================================
	' MouseDown処理
	'==========================================================
	Private Sub Buttons_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		' Pressing any button other than the left one cancels a drag in progress and hides the
		' floating block.
		If e.Button <> Windows.Forms.MouseButtons.Left Then
			Picture3.Enabled = False
			Picture3.Visible = False
			iMouseState = DefMouseNone
			Me.Refresh()
			Exit Sub
		End If
		
		Select Case iMouseState
			Case DefMouseNone ' 通常
				' A left press only arms the drag. The floating shape is built on the next handled
				' MouseMove, and presses in the other states change nothing.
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
		Dim dxy As System.Drawing.Rectangle
		Dim Button As System.Windows.Forms.Control
		Dim Path As New GraphicsPath()
		Dim X As Integer
		Dim Y As Integer
		Dim BlockNoX As Integer
		Dim BlockNoY As Integer
		
		Button = CType(sender, System.Windows.Forms.Control)
		
		' 細かい動きで反応しないように対応
		If iOldX - 5 < e.X And e.X < iOldX + 5 And iOldY - 5 < e.Y And e.Y < iOldY + 5 Then
			Exit Sub
		End If
		' iOldX/iOldY are in the button's own coordinates and are reused by MouseUp for its bounds
		' test.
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
		
		' The status bar shows the cell the block would land in on release.
		ToolStripStatusLabel1.Text = "X=" & iX & " " & "Y=" & iY
		
		' ボタンが押されていない場合
		If e.Button <> Windows.Forms.MouseButtons.Left Then
			Picture3.Enabled = False
			Picture3.Visible = False
			iMouseState = DefMouseNone
			Me.Refresh()
			Exit Sub
		End If
		
		Select Case iMouseState
			
			' Runs once per drag. It fills a 1-by-1 move buffer from the button's Tag, builds the
			' block outline, and then switches the state to DefMouseIconDrop.
			Case DefMouseIconDrag
				' ドラッグ中
				
				' 入力する移動データの作成
				iMoveSizeX = 1
				iMoveSizeY = 1
				
				' The default arrows depend on the body type: normal bodies get yes right and no
				' down, while the BODY_TYPE_RACERF body gets yes down and no right.
				If sBODY_TYPE <> BODY_TYPE_RACERF Then ' 通常型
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
				
				' With X = Y = 0 both cell offsets are 0, so the shape is drawn from Picture3's
				' own origin.
				X = 0
				Y = 0
				' BOXの位置を計算
				BlockNoX = (DefArrowSizeX + DefBlockSizeX) * X
				BlockNoY = (DefArrowSizeY + DefBlockSizeY) * Y
				Select Case iMoveType(X, Y)
					Case 0 ' なにもしない
					' Type 4 gets only its body outline with no arrow rectangles, matching
					' block_check, which never tests its arrows.
					Case 4
						If sBODY_TYPE <> BODY_TYPE_RACERF Then ' 通常型
							' The normal body is an octagon: the block rectangle with 8-pixel
							' corners cut off, inset by one arrow size from the top-left.
							Path.AddPolygon(New Point() {New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + BlockNoX, DefArrowSizeY + 8 + BlockNoY)})
						Else ' 表計算型
							dxy = New Rectangle(BlockNoX, 0, DefBlockSizeX + BlockNoY, DefBlockSizeY)
							Path.AddRectangle(dxy)
						End If
					Case 1, 2, 3, 6, 7, 9, 10, 13, 14 ' 判定
						If sBODY_TYPE <> BODY_TYPE_RACERF Then ' 通常型
							Path.AddPolygon(New Point() {New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + BlockNoX, DefArrowSizeY + 8 + BlockNoY)})
						Else ' 表計算型
							dxy = New Rectangle(BlockNoX, 0, DefBlockSizeX + BlockNoY, DefBlockSizeY)
							Path.AddRectangle(dxy)
						End If
						' One arrow-sized rectangle is added on the side that iMoveYes points to.
						' Double-exit types below also add one for iMoveNo.
						Select Case iMoveYes(X, Y)
							Case EN_TZ_YES_TYPE.EN_YES_RIGHT
								dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_DOWN
								dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX / 2 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_LEFT
								dxy = New Rectangle(0 + BlockNoX, DefArrowSizeY + DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_UP
								dxy = New Rectangle(DefBlockSizeX / 2 + BlockNoX, 0 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
						End Select
						Path.AddRectangle(dxy)
					Case 5, 8, 11, 12, 15 ' 判定(ダブル)
						If sBODY_TYPE <> BODY_TYPE_RACERF Then ' 通常型
							Path.AddPolygon(New Point() {New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + 0 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + DefBlockSizeX - 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + 8 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY), New Point(DefArrowSizeX + BlockNoX, DefArrowSizeY + DefBlockSizeY - 8 + BlockNoY), New Point(DefArrowSizeX + BlockNoX, DefArrowSizeY + 8 + BlockNoY)})
						Else ' 表計算型
							dxy = New Rectangle(BlockNoX, 0, DefBlockSizeX + BlockNoY, DefBlockSizeY)
							Path.AddRectangle(dxy)
						End If
						Select Case iMoveYes(X, Y)
							Case EN_TZ_YES_TYPE.EN_YES_RIGHT
								dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_DOWN
								dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX / 2 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_LEFT
								dxy = New Rectangle(0 + BlockNoX, DefArrowSizeY + DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_YES_TYPE.EN_YES_UP
								dxy = New Rectangle(DefBlockSizeX / 2 + BlockNoX, 0, DefArrowSizeX + BlockNoY, DefArrowSizeY)
						End Select
						Path.AddRectangle(dxy)
						Select Case iMoveNo(X, Y)
							Case EN_TZ_NO_TYPE.EN_NO_RIGHT
								dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX + BlockNoX, DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_NO_TYPE.EN_NO_DOWN
								dxy = New Rectangle(DefArrowSizeX + DefBlockSizeX / 2 + BlockNoX, DefArrowSizeY + DefBlockSizeY + BlockNoY, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_NO_TYPE.EN_NO_LEFT
								dxy = New Rectangle(0 + BlockNoX, DefArrowSizeY + DefBlockSizeY / 2 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
							Case EN_TZ_NO_TYPE.EN_NO_UP
								dxy = New Rectangle(DefBlockSizeX / 2 + BlockNoX, 0 + BlockNoY, DefArrowSizeX, DefArrowSizeY)
						End Select
						Path.AddRectangle(dxy)
				End Select
				' Setting Region to the path clips Picture3 to the block and arrow shapes, so the
				' rest of the control is not shown. Type 0 adds nothing to the path.
				Picture3.Region = New System.Drawing.Region(Path)
				' The size is one cell pitch plus one extra arrow, so arrows on the far right and
				' bottom stay inside the control.
				Picture3.Width = (DefArrowSizeX + DefBlockSizeX) * iMoveSizeX + DefArrowSizeX
				Picture3.Height = (DefArrowSizeY + DefBlockSizeY) * iMoveSizeY + DefArrowSizeY
				' Centres the block body under the pointer, raised by 25 pixels.
				Picture3.Left = Button.Left + e.X - (DefArrowSizeX + DefBlockSizeX / 2)
				Picture3.Top = Button.Top + e.Y - (DefArrowSizeY + DefBlockSizeY / 2) - 25
				Picture3.Enabled = True
				Picture3.Visible = True
				
				' After the shape is built, later moves take the cheaper DefMouseIconDrop branch
				' and only reposition it.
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
			iMouseState = DefMouseNone
			Me.Refresh()
			Exit Sub
		End If
		Select Case iMouseState
			' A release before any handled move means Picture3 was never built, so nothing is
			' placed.
			Case DefMouseIconDrag ' ドラッグ中
				iMouseState = DefMouseNone
				Me.Refresh()
			Case DefMouseIconDrop ' ドロップ
				Dim answer As Integer
				answer = MsgBoxResult.Yes
				' ドロップ地点が範囲外か判定
				' The point is where the last handled MouseMove saw the pointer, as for iX and iY:
				' Mono's X11 driver hands a release left of the button e.Y = -1.
				If Button.Left + iOldX < Picture2.Left Or Picture2.Left + Picture2.Width < Button.Left + iOldX Or Button.Top + iOldY < Picture2.Top Or Picture2.Top + Picture2.Height < Button.Top + iOldY Then
					answer = MsgBoxResult.No
				End If
				' The overwrite prompt appears only for an in-bounds drop on an occupied cell.
				' Answering No takes the same exit as an out-of-bounds drop.
				If iType(iX, iY) <> 0 And answer = MsgBoxResult.Yes Then
					answer = MsgBox(My.Resources.String2.ToString, MsgBoxStyle.YesNo)
				End If
				If answer = MsgBoxResult.No Then
					Picture3.Enabled = False
					Picture3.Visible = False
					iMouseState = DefMouseNone
					Me.Refresh()
					Exit Sub
				End If
				' Every selection is cleared, so the new block ends up as the only selected cell.
				For j = 0 To 19
					For i = 0 To 19
						iSel(i, j) = 0
					Next i
				Next j
				' The target cell is the one computed at the last handled MouseMove, not at the
				' release point, and its previous contents are replaced.
				iType(iX, iY) = iMoveType(0, 0)
				iYes(iX, iY) = iMoveYes(0, 0)
				iNo(iX, iY) = iMoveNo(0, 0)
				iData1(iX, iY) = iMoveData1(0, 0)
				iData2(iX, iY) = iMoveData2(0, 0)
				' iMoveSel holds True, and CInt(True) is -1 in Visual Basic, so the stored
				' selection value is -1.
				iSel(iX, iY) = CInt(iMoveSel(0, 0))
				
				iEditState = 1
				Picture3.Enabled = False
				Picture3.Visible = False
				iMouseState = DefMouseNone
				Me.Refresh()
		End Select
	End Sub
	
	''' <summary>
	''' Builds a new PrintDocument on every click, so pd_PrintPage is attached exactly once to each
	''' document.
	''' </summary>
	Private Sub mnu_print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_print.Click
		Dim document As PrintDocument = New PrintDocument
		AddHandler document.PrintPage, AddressOf Me.pd_PrintPage
		Dim dlg As PrintDialog = New PrintDialog()
		dlg.Document = document
		dlg.AllowSomePages = True
		' The dialog starts on all pages, with a page range of 1 to 1 offered if the user switches
		' to a range.
		dlg.PrinterSettings.PrintRange = PrintRange.AllPages
		dlg.PrinterSettings.FromPage = 1
		dlg.PrinterSettings.ToPage = 1
		currentPage = 1   ' ページ番号を初期化する
		' Printing starts only when the user confirms the dialog. Cancelling leaves only the reset
		' currentPage.
		If dlg.ShowDialog() = DialogResult.OK Then
			document.Print()
		End If
	End Sub
	
End Class
