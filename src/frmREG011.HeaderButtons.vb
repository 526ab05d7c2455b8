' These are the header-button handlers of an estimate entry form: choosing an estimate number
' through a search dialog, loading it for display, switching tabs, printing and clearing. The mode
' in F_Mode decides which search dialog opens and how the branch number is filled before P_fncDisp
' loads the record. F_UpdateFlg marks unsaved edits, and the display and clear buttons ask for
' confirmation before discarding them. Each handler catches its own exceptions and shows them in a
' critical message box, so a failure leaves the form open.
Option Explicit On

Imports TORVAVIK.Win.Common

Partial Public Class frmREG011
    Inherits frmBase

#Region "クラス変数"

#End Region

#Region "標準イベント"

#Region "Load"
#End Region

#End Region
#Region "メソッド"

#End Region

#Region "一覧選択 button"
    ''' <summary>
    ''' 一覧選択ボタンクリック時処理 
    ''' </summary> 
    Private Sub btnEstNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEstNo.Click
        Try
            ' Insert mode opens frmSRC011 and takes only the main number from it, while every
            ' other mode opens frmSRC012 and takes both the main and branch numbers.
            If F_Mode = MODE.KIND_INS Then

                ' The Using block disposes the search dialog once F_fncShow returns.
                Using frmSRC011 As New frmSRC011
                    Dim tStcNo As NoStructure

                    '検索画面を呼出
                    tStcNo = frmSRC011.F_fncShow("")
                    ' A False blnReturn means no selection was made, so the number boxes and the
                    ' display are left as they were.
                    If tStcNo.blnReturn = True Then
                        iedEstNo1.Text = tStcNo.strNo1  '見積番号を表示
                        iedEstNo2.Text = ""
                        '----------------------------------
                        '採番処理
                        '----------------------------------
                        '最大の枝番を取得
                        iedEstNo2.Text = P_fncGetMaxNo2(iedEstNo1.Text, "", False)
                        ' The record is loaded with the highest existing branch number, and then
                        ' the branch box is emptied. The screen shows the latest branch's data
                        ' while the branch field stays blank.
                        P_fncDisp(iedEstNo1.Text, iedEstNo2.Text)
                        iedEstNo2.Text = "" '見積枝番をクリア
                    End If

                End Using

            Else

                Using frmSRC012 As New frmSRC012
                    Dim tStcNo As NoStructure

                    '検索画面を呼出
                    tStcNo = frmSRC012.F_fncShow("")
                    If tStcNo.blnReturn = True Then
                        iedEstNo1.Text = tStcNo.strNo1  '見積番号を表示
                        ' Both parts of the number come straight from the dialog, so the selected
                        ' record is shown exactly as chosen.
                        iedEstNo2.Text = tStcNo.strNo2  '見積枝番を表示
                        P_fncDisp(iedEstNo1.Text, iedEstNo2.Text)
                    End If

                End Using

            End If

        Catch ex As Exception
            ' The message joins the form caption and the exception text, and the exception goes no
            ' further than this handler.
            Dim strErr As String
            strErr = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            G_fncMsgBox(strErr, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "表示 button"
    ''' <summary>
    ''' 表示ボタンクリック時処理 
    ''' </summary> 
    Private Sub btnDisp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDisp.Click
        Dim strMsg As String '編集メッセージ

        Try
            ' With unsaved edits, the Yes/No prompt defaults to No, and answering No skips the
            ' reload entirely through Exit Try.
            If F_UpdateFlg = True Then
                strMsg = "保存されていません。よろしいですか？"
                If G_fncMsgBox(strMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Try
                End If
            End If

            ' blnRet is always True, so each comparison below simply tests its own condition.
            Dim blnRet As Boolean = True

            ' An empty main number is rejected only while the box has the required-field colour.
            ' If it has any other back colour, an empty value passes on to P_fncDisp.
            If blnRet = (iedEstNo1.Text = "" AndAlso iedEstNo1.BackColor = G_stcUserInfo.objNeedColor) Then
                strMsg = Me.lblEstNo.Text & "(主番号)を入力してください。"
                G_fncMsgBox(strMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
                iedEstNo1.Focus() '該当コントロールへフォーカスセット 
                Exit Try
            End If

            If blnRet = (iedEstNo2.Text = "" AndAlso iedEstNo2.BackColor = G_stcUserInfo.objNeedColor) Then
                strMsg = Me.lblEstNo.Text & "(枝番号)を入力してください。"
                G_fncMsgBox(strMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)
                iedEstNo2.Focus() '該当コントロールへフォーカスセット 
                Exit Try
            End If

            '----------------------------------
            '採番処理
            '----------------------------------
            Select Case F_Mode
                ' Insert mode repeats the btnEstNo_Click sequence, loading from the highest branch
                ' and then blanking the branch box.
                Case MODE.KIND_INS
                    '登録時は最大の枝番を取得
                    iedEstNo2.Text = P_fncGetMaxNo2(iedEstNo1.Text, "", False)
                    P_fncDisp(iedEstNo1.Text, iedEstNo2.Text)
                    iedEstNo2.Text = "" '見積枝番をクリア

                ' Version-up passes the source kind division and True. Unlike insert mode, it
                ' keeps the returned branch number in the box after display.
                Case MODE.VERSION_UP
                    '複写時は最大の枝番+1を取得
                    iedEstNo2.Text = P_fncGetMaxNo2(iedEstNo1.Text, icoSrcKindDivision.Text, True)
                    P_fncDisp(iedEstNo1.Text, iedEstNo2.Text)

                ' All other modes display exactly the numbers typed in the two boxes.
                Case Else
                    P_fncDisp(iedEstNo1.Text, iedEstNo2.Text)
            End Select


        Catch ex As Exception
            Dim strErr As String
            strErr = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            G_fncMsgBox(strErr, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region "タブ切替 buttonEvents"
    ''' <summary>
    ''' タブ切替ボタン処理 
    ''' </summary> 
    Private Sub btnTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTabBasic.Click, btnTabDetail.Click

        '-----------------------
        '処理モード設定
        '-----------------------
        Try
            ' The clicked button itself is passed on, so one handler serves both tab buttons. A
            ' sender that is not a Button would fail the cast and land in the Catch.
            P_fncSetTab(CType(sender, Button))

        Catch ex As Exception
            Dim strErr As String
            strErr = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            G_fncMsgBox(strErr, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub
#End Region
#Region "一覧選択ボタンイベント"
    ''' <summary>
    ''' 一覧選択ボタン有効変更処理
    ''' </summary> 
    Private Sub btnSrc_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEstNo.EnabledChanged,
                                                                                                  btnCustCd.EnabledChanged,
                                                                                                  btnStaffCd.EnabledChanged,
                                                                                                  btnFormalNm.EnabledChanged

        Try

            ' With sender typed as Object, this is a late-bound call. Each of the four search
            ' buttons is hidden whenever it is disabled and shown again when it is enabled.
            sender.Visible = sender.Enabled

        Catch ex As Exception
            Dim strErr As String
            strErr = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            G_fncMsgBox(strErr, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region
#Region "印刷ボタンイベント"
    ''' <summary>
    ''' 印刷ボタンクリック処理
    ''' </summary> 
    Friend Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        Try

            '見積書の中内訳有り と externalに対して内訳なし を別処理にする。
            Using frmREG011_01 As New frmREG011_01

                'フォームを呼び出す際、処理区分を渡す。
                If eshDetail.ColumnHeaders(0, 0).Value.ToString().Contains("▲") = True Then
                    ' A ▲ in the detail grid's first header cell selects the itemised estimate
                    ' report, and any other header selects the report without items. The last
                    ' argument is True only when the sales cost is nonzero.
                    frmREG011_01.F_fncShow(iedEstNo1.Text, iedEstNo2.Text, iedCustCd.Text, Const_Report.ESTIMATION, CBool(inuSalesCost.Value <> 0))
                Else
                    frmREG011_01.F_fncShow(iedEstNo1.Text, iedEstNo2.Text, iedCustCd.Text, Const_Report.ESTIMATION_NO_ITEM, CBool(inuSalesCost.Value <> 0))
                End If
            End Using


        Catch ex As Exception
            Dim strErr As String
            strErr = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            G_fncMsgBox(strErr, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region "クリアボタンイベント"
    ''' <summary>
    ''' クリアボタンクリック処理
    ''' </summary> 
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Dim strMsg As String '編集メッセージ

        Try
            ' Clearing uses the same rule as the display button: with unsaved edits, a No answer
            ' leaves the form untouched.
            If F_UpdateFlg = True Then
                strMsg = "クリアします。よろしいですか？"
                If G_fncMsgBox(strMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Try
                End If
            End If

            ' This runs only when there are no unsaved edits or the user confirmed with Yes.
            P_fncClear(False, True)

        Catch ex As Exception
            Dim strErr As String
            strErr = Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message
            G_fncMsgBox(strErr, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region
End Class
