''' <summary>
''' マスタメンテナンス画面の基底フォーム
''' </summary>
Public Class frmBaseMaster
    Inherits frmBase

    ''' <summary>
    ''' 画面モード (MASTER_MODE.INSERT: 編集, MASTER_MODE.REFERENCE: 参照・選択)
    ''' </summary>
    Protected P_bytMode As MASTER_MODE

    ''' <summary>
    ''' Excel出力ファイル名（画面タイトル）
    ''' </summary>
    Protected Function P_fncGetMasterExcelName() As String
        Return Me.Text
    End Function

End Class
