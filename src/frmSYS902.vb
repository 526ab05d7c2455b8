' Sets up a form whose load handler lines up the estimate-number fields in one row, clears and
' locks the form's controls in search mode, and disables three group boxes. It leaves only the
' close button enabled. Both handlers catch any exception and show it in a critical message box
' titled with the application title.
Option Explicit On 

'################################################################################
'#　機能：ISJexとのインターフェースをおこなう
'##############################################################################
Imports TORVAVIK.OleDb
Public Class frmSYS902
    Inherits PelreFen.frmBase

    '*******************************************************************************
    '処 理 名︓フォームロード処理
    '関 数 名︓frmSYS902_Load
    '引    数︓ARG1  ：呼び出し元オブジェクト
    '        ︓ARG2  ：パラメータデータクラス(未使用)
    '機能説明︓フォームロード時イベント
    '        ︓フォーム項目の初期化など、画面を表示するために必要な処理を行う
    '戻 り 値︓なし
    '*******************************************************************************
    Private Sub frmSYS902_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Each control is placed from the right edge of the one before it, so these blocks
            ' must run in this order. For example, if iedEstNo2From has Left 100 and Width 60,
            ' lblEstNo2 goes to 168.
            With lblEstNo2
                '見積書№(下)ラベル左
                .Left = iedEstNo2From.Left + iedEstNo2From.Width + 8

            End With
            With iedEstNo1To
                '見積書№(上)終了項目左
                .Left = lblEstNo2.Left + lblEstNo2.Width + 8
            End With
            ' Unlike the first two steps, no 8-pixel gap is added here, so these controls sit
            ' flush against the one before.
            With lblEstNo2To
                '見積書№(上)終了項目左
                .Left = iedEstNo1To.Left + iedEstNo1To.Width
            End With
            With iedEstNo2To
                '見積書№(上)終了項目左
                .Left = lblEstNo2To.Left + lblEstNo2To.Width
            End With


            'コントロールの初期化
            G_fncClearControl(Me)

            'コントロールのロック
            G_fncControlEnabled(Me, e_ModeKbn.検索モード)
            ' These run after G_fncControlEnabled, so the three groups end up disabled whatever
            ' that call set.
            grpMaster.Enabled = False
            grpEst.Enabled = False
            grpMasterConfig.Enabled = False

            'ファンクションボタンロック
            btnClose.Enabled = True

        Catch ex As System.Exception

            'エラーメッセージの表示
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, _
                        MsgBoxStyle.Critical, _
                        My.Application.Info.Title)

        End Try

    End Sub

    '*******************************************************************************
    '処 理 名︓閉じるボタン押下処理
    '関 数 名︓btnClose_Click
    '引    数︓ARG1  ：(ARG1)イベント発生オブジェクト
    '機能説明︓閉じるボタン押下時イベント
    '        ︓閉じるボタン押下時に画面が表示されている場合画面を終了する
    '戻 り 値︓なし
    '*******************************************************************************
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Any failure while closing is reported the same way as a failure during load.
        Try
            '「閉じる」ボタンが押下された場合、
            Me.Close()


        Catch ex As System.Exception
            'エラーメッセージの表示
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, _
                        MsgBoxStyle.Critical, _
                        My.Application.Info.Title)

        End Try
    End Sub

End Class
