' Collects up to three formal names for a given name in a modal dialog and returns them to the
' caller. F_fncShow sets the label and fields, chooses read-only or edit mode, clears the shared
' result P_stcReturn and then blocks in ShowDialog. The OK handler checks the required fields,
' copies their texts into P_stcReturn and closes the form. The back button leaves the cleared
' result, so callers should check blnReturn before using the names.
Option Explicit On

''' <summary>
''' 正式名入力クラス
''' </summary>
Public Class frmINP002


    ''' <summary>
    ''' F_fncShow戻り用情報
    ''' </summary>
    Friend Structure Inp002_Return
        ''' <summary>
        ''' True only after the OK handler has passed validation; the back button or the window
        ''' close leaves it False, whatever the inline note says.
        ''' </summary>
        Friend blnReturn As Boolean     'キャンセルされたか
        Friend strFormalNm1 As String  '正式名1
        Friend strFormalNm2 As String  '正式名2
        Friend strFormalNm3 As String  '正式名3
        ''' <summary>
        ''' Resets to the not-confirmed state with empty names; F_fncShow calls it before each
        ''' showing so a previous result cannot carry over.
        ''' </summary>
        Friend Sub Clear()
            Me.blnReturn = False
            Me.strFormalNm1 = ""
            Me.strFormalNm2 = ""
            Me.strFormalNm3 = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Written by the OK handler while the dialog is open and read by F_fncShow once ShowDialog
    ''' returns.
    ''' </summary>
    Private P_stcReturn As Inp002_Return


#Region "イベント"
    ''' <summary>
    ''' FormClosedイベントハンドラ
    ''' </summary>
    Private Sub frmINP002_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'Form終了処理
        Try
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                         "内容：" & ex.Message, _
                                         MsgBoxStyle.Critical, _
                                         My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' Loadイベントハンドラ
    ''' </summary>
    Private Sub frmINP002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'フォームの初期化処理
        Try
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                         "内容：" & ex.Message, _
                                         MsgBoxStyle.Critical, _
                                         My.Application.Info.Title)
        End Try

    End Sub

    ''' <summary>
    ''' 登録メニュークリックイベントハンドラ
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Always True, so each test below reads as "the field is empty and has the required
            ' back color".
            Dim blnNotEntry As Boolean = True

            ' A field counts as required only when its back color equals the user's need color.
            ' The checks run in the order 1, 2, 3 and stop at the first empty required field. For
            ' example, if fields 1 and 3 are both empty and required, only field 1's message
            ' appears, field 1 gets focus and the dialog stays open.
            If blnNotEntry = (iedFormalNm1.Text = "" And iedFormalNm1.BackColor = G_stcUserInfo.objNeedColor) Then
                G_fncMsgBox(lblFormalNm1.Text & "を入力してください。", vbExclamation, My.Application.Info.Title)
                iedFormalNm1.Focus()
                Exit Sub
            End If
            If blnNotEntry = (iedFormalNm2.Text = "" And iedFormalNm2.BackColor = G_stcUserInfo.objNeedColor) Then
                G_fncMsgBox(lblFormalNm2.Text & "を入力してください。", vbExclamation, My.Application.Info.Title)
                iedFormalNm2.Focus()
                Exit Sub
            End If
            If blnNotEntry = (iedFormalNm3.Text = "" And iedFormalNm3.BackColor = G_stcUserInfo.objNeedColor) Then
                G_fncMsgBox(lblFormalNm3.Text & "を入力してください。", vbExclamation, My.Application.Info.Title)
                iedFormalNm3.Focus()
                Exit Sub
            End If
            ' Reached only when every required field has text; optional fields may be copied as
            ' empty strings.
            P_stcReturn.blnReturn = True
            P_stcReturn.strFormalNm1 = iedFormalNm1.Text
            P_stcReturn.strFormalNm2 = iedFormalNm2.Text
            P_stcReturn.strFormalNm3 = iedFormalNm3.Text
            ' Closing ends ShowDialog in F_fncShow, which then returns these values.
            Me.Close()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                         "内容：" & ex.Message, _
                                         MsgBoxStyle.Critical, _
                                         My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 戻るメニュークリックイベントハンドラ
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            ' Leaves P_stcReturn as cleared, so the caller sees blnReturn False and empty names.
            Me.Close()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                                         "内容：" & ex.Message, _
                                         MsgBoxStyle.Critical, _
                                         My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "公開関数"
    ''' <summary>
    ''' 正式名入力の表示関数
    ''' </summary>
    ''' <param name="strName">表示、処理する名前</param>
    ''' <param name="strFormalNm1">正式名1</param>
    ''' <param name="strFormalNm2">正式名2</param>
    ''' <param name="strFormalNm3">正式名3</param>
    ''' <param name="blnReadOnly">読みとり専用モードで立ち上げるときTrue</param>
    Friend Function F_fncShow(ByRef strName As String, Optional ByRef strFormalNm1 As String = "", Optional ByRef strFormalNm2 As String = "", Optional ByRef strFormalNm3 As String = "", Optional ByRef blnReadOnly As Boolean = False) As Inp002_Return
        Try
            lblName.Text = strName
            ' Read-only mode gives all three fields the same setting and hides OK, so the dialog
            ' can only be left without a result.
            If blnReadOnly Then
                G_fncSetInputManConfig(iedFormalNm1, 2)
                G_fncSetInputManConfig(iedFormalNm2, 2)
                G_fncSetInputManConfig(iedFormalNm3, 2)
                btnOk.Visible = False
            Else
                ' In edit mode the first field gets a different setting from the other two; the OK
                ' handler decides whether a field is required from its back color.
                G_fncSetInputManConfig(iedFormalNm1, 1)
                G_fncSetInputManConfig(iedFormalNm2, 0)
                G_fncSetInputManConfig(iedFormalNm3, 0)
                btnOk.Visible = True
            End If
            ' Initial values come from the arguments; results come back only in the returned
            ' structure, never through the ByRef parameters.
            iedFormalNm1.Text = strFormalNm1
            iedFormalNm2.Text = strFormalNm2
            iedFormalNm3.Text = strFormalNm3
            P_stcReturn.Clear()
            Me.ShowDialog()
        Catch ex As Exception
            ' Exceptions pass on to the caller; the Finally block still sets the return value, but
            ' the caller does not receive it when an exception is rethrown.
            Throw
        Finally
            'ReturnのSet
            F_fncShow = P_stcReturn
        End Try
    End Function
#End Region

End Class
