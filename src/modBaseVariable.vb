' Holds two program-wide variables, the shared database client and the login user information,
' which any code in the project can read or replace.
Option Strict Off
Option Explicit On

Imports ActiveReports
Imports TORVAVIK.OleDb

Public Module modBaseVariable
	'----------------------------------------------------------------------
    '処理　　　：グローバル変数定義
    '----------------------------------------------------------------------

#Region "データベース関連"
    ''' <summary>
    ''' This starts as Nothing, so any code that uses it must run only after something has assigned
    ''' a client.
    ''' </summary>
    Public G_objDbClient As OleDbClient                          'データベース制御クラス
#End Region

    '----------------------------------------------------------------------
    'システムマスタ情報(ログインユーザ情報等の、Tbl_UserMasterに依存しない情報を格納する変数)
    Public G_stcUserInfo As UserInfo                              'ログインユーザ情報構造体変数

End Module
