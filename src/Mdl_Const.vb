' 定数・列挙体
Namespace HealthCare
Module Mdl_Const
	'スタート////////////////////////////////////////////////////////////////
	'　機能：	目標設定（基本情報.目標設定）
	'　備考：	0:目標体重 1:現状維持（±g_IjiHanni %） 2:目標体脂肪率 3:目標なし
	'////////////////////////////////////////////////////////////////////////
	Public Enum enuMokuhyou
		Taijyuu = 0
		Ijiji = 1
		Taishibou = 2
		Nashi = 3
	End Enum
End Module
End Namespace
