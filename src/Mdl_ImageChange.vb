Namespace HealthCare
''' <summary>
''' Swaps the images on toolbar buttons, ordinary buttons and the main form's judgement picture
''' boxes between fixed resource images. The two button routines map a numeric code to a pair of
''' images, a plain one and a '_Point' (black-dot) one, and blnDefault picks which. A code with no
''' Case leaves the current image in place. Hantei_ImageChange works directly on Frm_Main: it resets
''' five judgement pictures to their '対象外' images, marks at most one as '対象', and then shows or
''' hides all five together.
''' </summary>
Module Mdl_ImageChange
	'スタート////////////////////////////////////////////////////////////////
	'　機能：	ToolStripButtonのイメージが変わる
	'　備考：	Public Sub TSBut_ImageChange(ctl as ToolStripButton,intSetImg as String,blnDefault as boolean)
	'////////////////////////////////////////////////////////////////////////
	Public Sub TSBut_ImageChange(ByVal ctl As ToolStripButton, ByVal intSetImg As String, Optional ByVal blnDefault As Boolean = True)

		'Defaultのイメージに変える場合
		If blnDefault = True Then
			' intSetImg is a String but is compared with numeric Case values, so the text is
			' converted to a number first. Both '3' and '03' select the add image. Only codes 2 to
			' 5 are handled here.
			Select Case intSetImg
				Case 3
					ctl.Image = My.Resources.UserAdd
				Case 4
					ctl.Image = My.Resources.UserUpdate
				Case 5
					ctl.Image = My.Resources.UserDelete
				Case 2
					ctl.Image = My.Resources.Close
			End Select

			'黒ポチに変える場合
		Else
			' Uses the same codes as the default branch, each paired with its '_Point' image, so
			' calling with the same code and a different blnDefault toggles between the two looks.
			Select Case intSetImg
				Case 3
					ctl.Image = My.Resources.UserAdd_Point
				Case 4
					ctl.Image = My.Resources.UserUpdate_Point
				Case 5
					ctl.Image = My.Resources.UserDelete_Point
				Case 2
					ctl.Image = My.Resources.Close_Point
			End Select
		End If

	End Sub


	'スタート////////////////////////////////////////////////////////////////
	'　機能：	Buttonのイメージが変わる
	'　備考：	Public Sub But_ImageChange(ctl as System.Windows.Forms.Button,intSetImg as String,blnDefault as boolean)
	'////////////////////////////////////////////////////////////////////////
	Public Sub But_ImageChange(ByVal ctl As System.Windows.Forms.Button, ByVal intSetImg As String, Optional ByVal blnDefault As Boolean = True)
		'Defaultのイメージに変える場合
		If blnDefault = True Then
			' Codes run from 0 to 23, but 17 and 18 have no Case. Those codes, like any code above
			' 23, leave the button's image unchanged.
			Select Case intSetImg
				Case 0
					ctl.Image = My.Resources.UserEdit
				Case 1
					ctl.Image = My.Resources.Login_G
				Case 2
					ctl.Image = My.Resources.Close
				Case 15
					ctl.Image = My.Resources.Close_String
				Case 3
					ctl.Image = My.Resources.User_Add_String
				Case 4
					ctl.Image = My.Resources.User_Edit_String
				Case 5
					ctl.Image = My.Resources.User_Delete_String
				Case 6
					ctl.Image = My.Resources.Setting_32x32
				Case 7
					ctl.Image = My.Resources.format
				Case 8
					ctl.Image = My.Resources.format_16x16
				Case 9
					ctl.Image = My.Resources.Hantei_String
				Case 10
					ctl.Image = My.Resources.UpDate_String
				Case 11
					ctl.Image = My.Resources.FileOpen_Blue_48x48
				Case 12
					ctl.Image = My.Resources.Delete
				Case 13
					ctl.Image = My.Resources.Graph
				Case 14
					ctl.Image = My.Resources.GraphSetting_2D_String
				Case 16
					ctl.Image = My.Resources.デフォルトに戻す_String_R
				Case 19
					ctl.Image = My.Resources.Graph_OK_String
				Case 20
					ctl.Image = My.Resources.Graph_Cancel_String
				Case 21
					ctl.Image = My.Resources.Mail
				Case 22
					ctl.Image = My.Resources.Printer_
				Case 23
					ctl.Image = My.Resources.Output_
			End Select

			'黒ポチに変える場合
		Else
			' Mirrors the default table case for case. A code added above also needs its '_Point'
			' counterpart here, or the black-dot state will not change that button's image.
			Select Case intSetImg
				Case 0
					ctl.Image = My.Resources.UserEdit_Point
				Case 1
					ctl.Image = My.Resources.Login_point_G
				Case 2
					ctl.Image = My.Resources.Close_Point
				Case 15
					ctl.Image = My.Resources.Close_Point_String
				Case 3
					ctl.Image = My.Resources.User_Add_Point_String
				Case 4
					ctl.Image = My.Resources.User_Edit_Point_String
				Case 5
					ctl.Image = My.Resources.User_Delete_Point_String
				Case 6
					ctl.Image = My.Resources.Setting_32x32_Point
				Case 7
					ctl.Image = My.Resources.format_Point
				Case 8
					ctl.Image = My.Resources.format_Point_16x16
				Case 9
					ctl.Image = My.Resources.Hantei_String_Point
				Case 10
					ctl.Image = My.Resources.UpDate_Point_String
				Case 11
					ctl.Image = My.Resources.FileOpen_Blue_Point_48x48
				Case 12
					ctl.Image = My.Resources.Delete_Point
				Case 13
					ctl.Image = My.Resources.Graph_Point
				Case 14
					ctl.Image = My.Resources.GraphSetting_2D_Point_String
				Case 16
					ctl.Image = My.Resources.デフォルトに戻す_String_Point_R
				Case 19
					ctl.Image = My.Resources.Graph_OK_String_Point
				Case 20
					ctl.Image = My.Resources.Graph_Cancel_String_Point
				Case 21
					ctl.Image = My.Resources.Mail_point
				Case 22
					ctl.Image = My.Resources.Printer_Point
				Case 23
					ctl.Image = My.Resources.Output_Point
			End Select
		End If

	End Sub


	'スタート////////////////////////////////////////////////////////////////
	'　機能：	MRImage(Combo)の
	'　備考：	判定イメージ（右上　判定）初期表示
	'////////////////////////////////////////////////////////////////////////
	''' <summary>判定イメージ（右上　判定）初期表示</summary>
	''' <param name="iset">0:Non,1:かくれ,2:肥満,3:やせ,4:標準,5:かた</param>
	'''<remarks>判定イメージ（右上　判定）初期表示</remarks>
	Public Sub Hantei_ImageChange(Optional ByVal iSet As Integer = 0)

		'フラグ(非表示のフラグ)
		Dim bln As Boolean = True

		' With Frm_Main goes through the form's default instance, so the changes land on that
		' instance only.
		With Frm_Main

			'判定イメージ（右上　判定）初期表示 "対象外"を一旦表示
			.Pic_Kakure.Image = My.Resources.かくれ肥満_対象外
			.Pic_Himan.Image = My.Resources.肥満_対象外
			.Pic_Yase.Image = My.Resources.やせ_対象外
			.Pic_Hyoujyun.Image = My.Resources.標準_対象外
			.Pic_Kata.Image = My.Resources.かた太り_対象外

			'iSet=0の場合非表示のみ
			Select Case iSet
				' All five pictures were just reset to their '対象外' images, so clearing the flag
				' here hides them all. For 1 to 5, exactly one picture is swapped to its '対象'
				' image.
				Case 0
					bln = False
					'判定イメージ（右上　判定）　高見沢・柴田判定（かくれ〜） "対象"を表示
				Case 1
					.Pic_Kakure.Image = My.Resources.かくれ肥満_対象
					'判定イメージ（右上　判定）　高見沢・柴田判定（肥満〜） "対象"を表示
				Case 2
					.Pic_Himan.Image = My.Resources.肥満_対象
					'判定イメージ（右上　判定）　高見沢・柴田判定（やせ〜） "対象"を表示
				Case 3
					.Pic_Yase.Image = My.Resources.やせ_対象
					'判定イメージ（右上　判定）　高見沢・柴田判定（標準〜） "対象"を表示
				Case 4
					.Pic_Hyoujyun.Image = My.Resources.標準_対象
					'判定イメージ（右上　判定）　高見沢・柴田判定（肩〜） "対象"を表示
				Case 5
					.Pic_Kata.Image = My.Resources.かた太り_対象
			End Select
			' Visibility is set for all five together after the image choice. For example, iSet=2
			' shows all five with only Pic_Himan marked '対象'. A value outside 0 to 5 matches no
			' Case, so all five are shown with only '対象外' images.
			.Pic_Kakure.Visible = bln
			.Pic_Himan.Visible = bln
			.Pic_Yase.Visible = bln
			.Pic_Hyoujyun.Visible = bln
			.Pic_Kata.Visible = bln

		End With
	End Sub

End Module

End Namespace
