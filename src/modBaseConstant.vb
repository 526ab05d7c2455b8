' Holds the program's shared compile-time values: database file settings, Japanese message texts,
' maximum lengths per key code, numeric ceilings, setting key names and enumerations for master
' kinds, input field types, modes and rounding. Nothing here runs, and every member is a constant
' or an enum. Several message texts begin with a particle such as を, が or で, so they read as
' suffixes after a field or process name.
Option Strict On
Option Explicit On

Imports TORVAVIK.Win

Public Module modBaseConstant

#Region "データベース関連定数"
    Public Const F_DB_PASSWORD As String = "YOUR_DB_PASSWORD"
    Public Const F_DB_DATASOURCE As String = "PelreFen.dat"
#End Region

#Region "エラー関連定数"
    ''' <summary>
    ''' The text starts with で and ends with 内容： after a line break, so the name of the failing step
    ''' goes before it and the error detail after it.
    ''' </summary>
    Public Const G_MSG_CD_E0001 As String = "でエラーが発生しました。" & vbCrLf & "内容："
    Public Const G_MSG_CD_I0001 As String = "登録しました。"
    Public Const G_MSG_CD_I0002 As String = "該当データが存在しません。"
    Public Const G_MSG_CD_I0003 As String = "修正しました。"
    Public Const G_MSG_CD_I0004 As String = "削除しました。"
    Public Const G_MSG_CD_I0007 As String = "実行しました。"
    Public Const G_MSG_CD_Q0001 As String = "登録します。よろしいですか？"
    Public Const G_MSG_CD_Q0002 As String = "修正します。よろしいですか？"
    Public Const G_MSG_CD_Q0003 As String = "削除します。よろしいですか？"
    Public Const G_MSG_CD_Q0007 As String = "保存されていません。よろしいですか？"
    Public Const G_MSG_CD_Q0009 As String = "クリアします。よろしいですか？"
    Public Const G_MSG_CD_Q0011 As String = "単価が変更されています。置き換えますか？"
    Public Const G_MSG_CD_Q1001 As String = "すべてのウィンドウを終了し、再度ログインが必要です。よろしいですか？"
    Public Const G_MSG_CD_Q1002 As String = "現在使用中のデータベースは上書きされ、元に戻すことはできません。よろしいですか？"
    Public Const G_MSG_CD_W0001 As String = "を入力してください。"
    Public Const G_MSG_CD_W0002 As String = "が誤っています。"
    Public Const G_MSG_CD_W0003 As String = "既に登録されています。"
    Public Const G_MSG_CD_W0004 As String = "を選択してください。"
    Public Const G_MSG_CD_W0005 As String = "入力してください。"
    Public Const G_MSG_CD_W0006 As String = "日付が正しくありません。"
    Public Const G_MSG_CD_W0008 As String = "存在しません。"
    ''' <summary>
    ''' Begins with 件 (items), so a count has to be placed in front of it.
    ''' </summary>
    Public Const G_MSG_CD_W0009 As String = "件を超えています。再度絞込み条件を追加してください。"
    Public Const G_MSG_CD_W0010 As String = "登録できません。"
    Public Const G_MSG_CD_W0011 As String = "修正できません。"
    Public Const G_MSG_CD_W0012 As String = "削除できません。"
    Public Const G_MSG_CD_W0016 As String = "表示できません。"
    Public Const G_MSG_CD_W0017 As String = "見積金額合計が標準原価合計を下回っています。"
    Public Const G_MSG_CD_W1001 As String = "パスワードを登録してください。"
    Public Const G_MSG_CD_W1002 As String = "ファイルが正しくありません。確認後、再度実行してください。"
#End Region

    'KEY値を制限する定数
    Public Enum CODE_DIGIT
        ''' <summary>
        ''' Each value caps the character length of that kind of key; for example, a user code has
        ''' at most 3 characters, which matches the three-character G_ADMIN_USER_CD "999".
        ''' </summary>
        COMPANY_CD = 10
        CUST_CD = 4
        DETAIL_PCD = 3
        DETAIL_CODE = 3
        ITEMS_CD = 6
        ITEMS_PRICE_CD = 180
        KIND_CD = 20
        KIND_DIVISION = 2
        LEVEL_CD = 4
        LVL_CD = 2
        PRICE_RANK_CD = 2
        SECTION_CD = 3
        SUBKEY_CD = 10
        USER_CD = 3
    End Enum

#Region "定数定義"
    Public Const G_ADMIN_USER_CD As String = "999"        'ｼｽﾃﾑ管理者

    ''' <summary>
    ''' These are declared as Long because 9999999999 (ten nines) is above Integer's maximum of
    ''' 2,147,483,647. G_PRICE_MAX would fit in an Integer, but it is kept as Long like the others.
    ''' </summary>
    Public Const G_DETAIL_NO_MAX As Long = 9999999999
    Public Const G_SUM_MAX As Long = 999999999999
    Public Const G_PRICE_MAX As Long = 999999999

    ''' <summary>
    ''' Single-character placeholder string for a primary key that has no data.
    ''' </summary>
    Public Const G_PKEY_NODATA As String = "*"
    Public Const G_MST_LEVEL As Byte = 2
    Public Const G_SEARCH_MAX_CNT As Integer = 5000     '検索結果件数最大

    Public Const G_CHILD_DETAIL_COMBO_TAG As String = "CHILD_DETAIL_PCD"

    ''' <summary>
    ''' Marker strings with ascending and descending meanings.
    ''' </summary>
    Public Const G_SHEET_ASC_STRING As String = "▲"
    Public Const G_SHEET_DESC_STRING As String = "▼"

    'ユーザー定義伝票を使用する場合に、伝票入力の文字数上限を設定します。
    Public Const G_DETAIL_NUMBER_LEN_MAX As Byte = 12
#End Region

    Public Const G_PELREFEN_TYPE As String = "PELREFEN_TYPE"

#Region "システム関連定数"
    Public Const G_SYSTEM_PROPERTY As String = "SYSTEM_PROPERTY"
    Public Const G_SYSTEM_COLOR As String = "SYSTEM_COLOR"
    Public Const G_SYSTEM_FILE_OUT_PATH As String = "SYSTEM_FILE_OUT_PATH"

    Public Const G_DEF_MAX_ROW As Integer = 50
    Public Const G_DETAIL_LEN As Integer = 30
    Public Const G_DETAIL_DEC As Integer = 0
#End Region

#Region "基本アイテム種類区分"
    ''' <summary>
    ''' "00" is two characters long, which matches CODE_DIGIT.KIND_DIVISION = 2.
    ''' </summary>
    Public Const G_UNUSED_KIND_CD As String = "0"
    Public Const G_UNUSED_KIND_DIVISION As String = "00"
#End Region

#Region "書式定義"
    Public Const G_MASK_FORMAT As String = "\(\D{2}\C/\D{2}\C\)×\D{3}台"
#End Region

#Region "列挙型"
    ''' <summary>
    ''' The two parts together give an estimate number of 7 + 4 = 11 digits.
    ''' </summary>
    Public Enum NUMBER_DIGIT
        EST_NO1 = 7     '見積№
        EST_NO2 = 4     '連番
    End Enum

    'マスタ共通への情報渡しID
    Public Enum MASTER_NO
        ''' <summary>
        ''' The numbering has gaps (1, 2, 3, 11, 15, 21, 22, 23, 111), so an integer converts to a
        ''' named member only when it equals one of these exact values.
        ''' </summary>
        USER = 1                'ユーザー
        SECTION = 2             '部門
        CUST = 3                '顧客
        COMPANY = 11            '自社
        CODE = 15               'コード
        LEVEL = 21              '業種
        ITEMS = 22              '基本アイテム
        DETAIL_PCD = 23         '伝票データ項目
        KIND_DIVISION = 111     '品種区分
    End Enum

    ''' <summary>
    ''' Byte backing keeps every value in the 0 to 255 range.
    ''' </summary>
    Public Enum OUTTYP_FLG As Byte
        DETAIL = 0      '内訳書
        COMPLETE_SET = 1 '完成セット
    End Enum

    Public Enum PELREFEN_TYPE As Byte
        Trial = 0 '試用版
        Normal = 1 '通常版
    End Enum

    Public Enum DETAIL_ID1 As Byte
        FREE = 0    '自由入力
        NEED = 1    '必須入力
    End Enum

    Public Enum DETAIL_ID2 As Byte
        EDIT = 0    '単行入力
        NUMBER = 1  '数値
        COMBO = 2   'コンボ
        CHECK = 3   'チェック
        COMBO_LIST = 4  'リストコンボ
        MASK = 5 'マスクコンボ
    End Enum

    Public Enum MASTER_MODE As Byte
        INSERT = 1
        UPDATE = 2
        DELETE = 3
        REFERENCE = 4
        KILL = 5
    End Enum

    ''' <summary>
    ''' Only 1, 3 and 5 are named, so a stored 2 or 4 converts to an unnamed TAX_ROUND value.
    ''' </summary>
    Public Enum TAX_ROUND As Byte
        CEIL = 1
        FLOOR = 3
        ROUND = 5
    End Enum

#End Region

#Region "画面・帳票の区分"
    ''' <summary>
    ''' 見積書の明細順 (rptREG011: 1 = グループ順)
    ''' </summary>
    Public Enum Const_Report As Byte
        ESTIMATION_NO_ITEM = 0
        ESTIMATION = 1
    End Enum

    ''' <summary>
    ''' G_fncSetInputManConfig の設定区分 (1 = 必須入力)
    ''' </summary>
    Public Enum IME_MODE As Byte
        ToHiragana = 1
    End Enum

    ''' <summary>
    ''' G_fncControlEnabled の設定区分 (0 = 入力可)
    ''' </summary>
    Public Enum e_ModeKbn As Byte
        検索モード = 0
    End Enum

    ''' <summary>
    ''' G_fncSqlToSheet の行高さ (-1 = 変更しない)
    ''' </summary>
    Public Enum SearchMode As Integer
        ''' <summary>
        ''' The enum is declared As Integer because its only member is -1, which a Byte-backed enum
        ''' could not hold.
        ''' </summary>
        CellLock = -1
    End Enum
#End Region

End Module
