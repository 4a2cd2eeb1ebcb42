Namespace HealthCare
''' <summary>
''' Provides quote stripping for input text and a reversible hexadecimal encoding for stored
''' passwords. PasswordChange turns each character into hex and rotates the result by one character.
''' PasswordUndo reverses the rotation and parses the hex back, so the two must change together.
''' </summary>
Module Mdl_Password
	'*** テキスト置換 ****************************************************************
	'*** 機能    :２種類の半角文字を削除
	'*** () の中は「Ｘの置換え文字列」 および、パラメータ（Ｘに対応）で
	'*** Ｘ:Ｓ.ＱＬインジェクション対策（スペース、ダブルコーテーション、シングルコーテーションを削除）
	'*** Ｙ:Ｓ.１＋ダブル、シングルコーテーション（半角）
	'*** Ｚ:Ｓ.空欄が入っている場合に特殊文字削除
	'*** (戻り値)  置換した変数
	'*** 関連ファイル :Replace関数
	'*** 作成日   :？／？
	Public Function TextReplace(ByRef strItem As String, ByRef lngWideChk As Integer) As String
		On Error GoTo ERR_

		Dim strReWork As String
		strReWork = strItem

		'空欄を許可しない場合
		If lngWideChk = 0 Then
			' With lngWideChk 0, half-width spaces are removed as well as the quotes below. For
			' example, "O'Ne il" becomes "ONeil".
			strReWork = Replace(strReWork, " ", "")
		End If

		'記号の排除処理
		strReWork = Replace(strReWork, "'", "")
		strReWork = Replace(strReWork, """", "")	''＋ダブル、シングルコーテーション（半角）

		' With 1, the full-width right quote is removed too. Half-width single and double quotes
		' are removed for every value, and any runtime error yields an empty string.
		If lngWideChk = 1 Then	'全ての半角を許可しない
			strReWork = Replace(strReWork, "’", "")	'全角半角のシングルコーテーションを削除
		End If

EXIT_:
		TextReplace = strReWork
		Exit Function
ERR_:
		strReWork = ""
		Resume EXIT_
	End Function
	'*** パスワード 変換 *************************************************************
	'*** 機能    :パスワードを変換する(暗号)
	'*** () の中は「」 (パラメータ)
	'*** (戻り値) パスワードの変換文字
	'*** 関連ファイル :Asc,Mid,Hex関数
	'*** 作成日   :？／？
	Public Function PasswordChange(ByRef strPassword As String) As String
		Dim iWork As Short
		Dim lngCode As Integer
		Dim strRtresult As String
		Dim lngLength As Integer
		Dim strText As String
		'パスワードの変換(暗号)
		PasswordChange = ""
		strRtresult = ""

		If strPassword.Length > 0 Then
			For iWork = 1 To strPassword.Length
				lngCode = Asc(Mid(strPassword, iWork, 1))
				' Codes from 0 to 255 become plain hex, so 'A' (65) gives '41'. Other characters
				' become 'G' plus their four-digit Unicode hex, a marker that PasswordUndo looks
				' for.
				If lngCode >= 0 And lngCode <= 255 Then
					strText = Hex(lngCode)
				Else
					strText = "G" & Hex(AscW(Mid(strPassword, iWork, 1))).PadLeft(4, "0"c)
				End If
				strRtresult = strRtresult & strText
			Next
			lngLength = strRtresult.ToString().Length
			' Moves the last character to the front: 'AB' gives '4142', which becomes '2414'.
			strRtresult = Mid(strRtresult, lngLength, 1) & Mid(strRtresult, 1, lngLength - 1)
			PasswordChange = strRtresult
		End If
	End Function
	'*** パスワード 元文字変換 *******************************************************
	'*** 機能    :パスワードを復元する(復号)
	'*** () の中は「」 (パラメータ)
	'*** (戻り値) パスワードの元文字変換文字
	'*** 関連ファイル :Mid,Chr,Val関数
	'*** 作成日   :？／？
	Public Function PasswordUndo(ByRef strPassword As String) As String
		Dim iWork As Short
		Dim strRtresult As String
		Dim lngLength As Integer
		Dim strText As String
		'パスワードを復元する(復号する)
		PasswordUndo = ""
		strRtresult = ""

		If strPassword.Length > 0 Then
			lngLength = strPassword.ToString().Length
			' Undoes the rotation by moving the first character to the end, so '2414' becomes
			' '4142' again.
			strText = Mid(strPassword, 2, lngLength - 1) & Mid(strPassword, 1, 1)

			For iWork = 1 To strText.Length Step 2
				If Mid(strText, iWork, 1) = "G" Then
					strRtresult = strRtresult & ChrW(Convert.ToInt32(Mid(strText, iWork + 1, 4), 16))
					' Together with Step 2, this advances five characters: the 'G' and its four
					' hex digits.
					iWork = iWork + 3S
				Else
					' Plain pairs are read as two hex digits, so '41' becomes Chr(65), which is
					' 'A'.
					strRtresult = strRtresult & Chr(Val("&H" & Mid(strText, iWork, 2)))
				End If
			Next
			PasswordUndo = strRtresult
		End If
	End Function
End Module
End Namespace
