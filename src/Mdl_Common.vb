' 共通処理 (グローバル変数・共通関数)
Namespace HealthCare
Module Mdl_Common
	'データベース
	Public g_AppDB As ADODB.Connection		'接続中のデータベース
	Public g_DBOpen As Boolean				'接続中（True:接続中）
	Public g_mdbPath As String				'データベースのファイルパス
	Public g_sInfoPath As String			'起動時メッセージファイルパス
	Public g_bV102 As Boolean				'Ver1.02のフィールドあり
	Public g_bV200 As Boolean				'Ver2.00のフィールドあり

	'ログインユーザー（ユーザ情報）
	Public g_Insdkey As Integer				'固有キー
	Public g_UserID As String				'ログインID
	Public g_Name As String					'氏名
	Public g_Sex As String					'性別（男・女）
	Public g_Birthday As String				'生年月日（yyyy/MM/dd）
	Public g_Tassei As Integer				'目標達成（0:未達成 1:達成）
	Public g_Himitsu As Boolean				'体重表示（True:体重を隠す）
	Public g_Msg As Boolean					'メッセージ（True:起動時メッセージなし）

	'目標設定（基本情報）
	Public g_Stand As Double				'身長
	Public g_Keisan As Integer				'標準体重計算方法
	Public g_MokuhyouID As Integer			'目標設定（enuMokuhyou）
	Public g_MokuhyouTaijyuu As Double		'目標体重
	Public g_IjiTaijyuu As Double			'現状体重
	Public g_IjiHanni As Double				'現状維持（±%）
	Public g_MokuhyouTaishibou As Double	'目標体脂肪率
	Public g_BasisMemo As String			'メモ
	Public g_Kikan As Integer				'期間設定
	Public g_KikanDate As Date				'期間日付
	Public g_KikanDateS As Date				'期間開始日付
	Public g_CyuukanDate As Date			'途中経過報告日付
	Public g_Kaishichi As Double			'開始値
	Public g_MokuhyouChange As Boolean		'目標を変更した

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	DBの値を文字列で取得する（Nullは空文字）
	'　備考：	Public Function GetData(vData as Object) as String
	'////////////////////////////////////////////////////////////////////////
	Public Function GetData(ByVal vData As Object) As String
		If vData Is Nothing OrElse IsDBNull(vData) Then
			GetData = ""
		Else
			GetData = CStr(vData)
		End If
	End Function

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	Nullを空文字に置き換える（それ以外はそのまま）
	'　備考：	Public Function CEmpty(vData as Object) as Object
	'////////////////////////////////////////////////////////////////////////
	Public Function CEmpty(ByVal vData As Object) As Object
		If vData Is Nothing OrElse IsDBNull(vData) Then
			CEmpty = ""
		Else
			CEmpty = vData
		End If
	End Function

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	基準日の満年齢を求める
	'　備考：	Public Function GetAge(dtDate as Date,dtBirthday as Date) as Integer
	'////////////////////////////////////////////////////////////////////////
	Public Function GetAge(ByVal dtDate As Date, ByVal dtBirthday As Date) As Integer
		GetAge = dtDate.Year - dtBirthday.Year
		'誕生日前は１つ引く
		If dtDate.Month * 100 + dtDate.Day < dtBirthday.Month * 100 + dtBirthday.Day Then
			GetAge = GetAge - 1
		End If
	End Function

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	性別コードを性別名称にする（0:男 1:女）
	'　備考：	Public Function SexName(iSex as Integer) as String
	'////////////////////////////////////////////////////////////////////////
	Public Function SexName(ByVal iSex As Integer) As String
		Select Case iSex
			Case 0
				SexName = "男"
			Case 1
				SexName = "女"
			Case Else
				SexName = ""
		End Select
	End Function

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	性別名称を性別コードにする（男:0 女:1 それ以外:-1）
	'　備考：	Public Function SexIndex(sSex as String) as Integer
	'////////////////////////////////////////////////////////////////////////
	Public Function SexIndex(ByVal sSex As String) As Integer
		Select Case sSex
			Case "男"
				SexIndex = 0
			Case "女"
				SexIndex = 1
			Case Else
				SexIndex = -1
		End Select
	End Function

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	氏名に敬称を付ける（0:様 1:さん 2:殿 3:ちゃん 4:くん）
	'　備考：	Public Function SetUserName_Keisyou(vName as Object,vKeisyou as Object) as String
	'////////////////////////////////////////////////////////////////////////
	Public Function SetUserName_Keisyou(ByVal vName As Object, ByVal vKeisyou As Object) As String
		Dim sKeisyou() As String = {"様", "さん", "殿", "ちゃん", "くん"}
		Dim iKeisyou As Integer = CInt(Val(GetData(vKeisyou)))

		SetUserName_Keisyou = GetData(vName)
		If iKeisyou >= 0 And iKeisyou <= UBound(sKeisyou) Then
			SetUserName_Keisyou = SetUserName_Keisyou & sKeisyou(iKeisyou)
		End If
	End Function

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	ファイルの有無を確認する（True:あり）
	'　備考：	Public Function FilePathCheck(sPath as String) as Boolean
	'////////////////////////////////////////////////////////////////////////
	Public Function FilePathCheck(ByVal sPath As String) As Boolean
		FilePathCheck = System.IO.File.Exists(sPath)
	End Function

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	親フォルダが無ければ作成する（0:あり 1:作成 -1:失敗）
	'　備考：	Public Function PrePathCheck(sPath as String) as Integer
	'////////////////////////////////////////////////////////////////////////
	Public Function PrePathCheck(ByVal sPath As String) As Integer
		Dim sDir As String = Left(sPath, Len(sPath) - Len(GetFileName(sPath)))

		Try
			If sDir = "" OrElse System.IO.Directory.Exists(sDir) Then
				PrePathCheck = 0
			Else
				System.IO.Directory.CreateDirectory(sDir)
				PrePathCheck = 1
			End If
		Catch ex As Exception
			PrePathCheck = -1
		End Try
	End Function

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	パスからファイル名を取得する
	'　備考：	Public Function GetFileName(sPath as String) as String
	'////////////////////////////////////////////////////////////////////////
	Public Function GetFileName(ByVal sPath As String) As String
		GetFileName = Mid(sPath, Math.Max(InStrRev(sPath, "\"), InStrRev(sPath, "/")) + 1)
	End Function

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	ファイルを開くダイアログで選んだパスをテキストボックスに設定する
	'　備考：	Public Sub FileOpenDialogBox(txtBox as TextBox,sFilter as String)
	'////////////////////////////////////////////////////////////////////////
	Public Sub FileOpenDialogBox(ByVal txtBox As TextBox, ByVal sFilter As String)
		Using dlg As New OpenFileDialog
			dlg.Filter = sFilter
			dlg.FileName = txtBox.Text
			If dlg.ShowDialog() = DialogResult.OK Then
				txtBox.Text = dlg.FileName
			End If
		End Using
	End Sub

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	データベースをBackUpDBフォルダにコピーする（ファイル名_Start_yyyyMMdd.hcr 等）
	'　備考：	Public Function DBBackup(sTag as String) as Boolean
	'////////////////////////////////////////////////////////////////////////
	Public Function DBBackup(ByVal sTag As String) As Boolean
		Dim sDir As String
		Dim sName As String

		DBBackup = False
		Try
			If System.IO.File.Exists(g_mdbPath) Then
				'復旧処理（Frm_Login）が探すフォルダ
				sDir = System.IO.Path.GetDirectoryName(g_mdbPath) & "\BackUpDB"
				System.IO.Directory.CreateDirectory(sDir)
				sName = GetFileName(g_mdbPath)
				sName = System.IO.Path.GetFileNameWithoutExtension(sName) & sTag & Format(Now, "yyyyMMdd") & System.IO.Path.GetExtension(sName)
				System.IO.File.Copy(g_mdbPath, sDir & "\" & sName, True)
				DBBackup = True
			End If
		Catch ex As Exception
			DBBackup = False
		End Try
	End Function

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	グリッドの列幅を自動設定する（iColの列はiMaxWidthまで）
	'　備考：	Public Sub DGrid_ResizeColumn(dgv as DataGridView,iCol as Integer,iMaxWidth as Integer)
	'////////////////////////////////////////////////////////////////////////
	Public Sub DGrid_ResizeColumn(ByVal dgv As DataGridView, ByVal iCol As Integer, ByVal iMaxWidth As Integer)
		dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
		If iCol < dgv.ColumnCount AndAlso dgv.Columns(iCol).Width > iMaxWidth Then
			dgv.Columns(iCol).Width = iMaxWidth
		End If
	End Sub

	'スタート////////////////////////////////////////////////////////////////
	'　機能：	お勧めソフトがインストール済みか確認する（True:インストール済み）
	'　備考：	Public Function GetRegKey(iIndex as Integer) as Boolean
	'　　　　	0:Yahoo!ツールバー 1:KINGSOFT Office 2010 2:KINGSOFT Internet Security 2011
	'////////////////////////////////////////////////////////////////////////
	Public Function GetRegKey(ByVal iIndex As Integer) As Boolean
		Dim sSoft() As String = {"Yahoo!ツールバー", "KINGSOFT Office 2010", "KINGSOFT Internet Security 2011"}
		Dim sUninstall() As String = {"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall", _
									  "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall"}
		Dim rkRoot As Microsoft.Win32.RegistryKey
		Dim rkKey As Microsoft.Win32.RegistryKey

		GetRegKey = False
		Try
			'アンインストール情報の表示名から探す
			For Each rkRoot In New Microsoft.Win32.RegistryKey() {Microsoft.Win32.Registry.LocalMachine, Microsoft.Win32.Registry.CurrentUser}
				For Each sKey As String In sUninstall
					rkKey = rkRoot.OpenSubKey(sKey)
					If Not rkKey Is Nothing Then
						For Each sSub As String In rkKey.GetSubKeyNames()
							Using rkSub As Microsoft.Win32.RegistryKey = rkKey.OpenSubKey(sSub)
								If Not rkSub Is Nothing AndAlso InStr(CStr(rkSub.GetValue("DisplayName", "")), sSoft(iIndex), CompareMethod.Text) > 0 Then
									GetRegKey = True
								End If
							End Using
						Next
						rkKey.Close()
					End If
					If GetRegKey Then Exit Function
				Next
			Next
		Catch ex As Exception
			GetRegKey = False
		End Try
	End Function
End Module
End Namespace
