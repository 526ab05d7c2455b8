' Edits the shared system color scheme and the system property list, both stored in SAT001. On
' load, P_fncDisp reads the SYSTEM_COLOR row with code "*" into six numeric color inputs, falling
' back to the current user's colors when that row is missing, and fills the grid from
' SYSTEM_PROPERTY rows. Each input's ValueChanged handler repaints its swatch label and the sample
' buttons and panels. The color buttons and sample controls open a ColorDialog that writes the
' chosen color back into an input, which triggers that repaint. F_UpdateFlg is raised by grid
' edits and by the TextChanged_ValueChanged override, is cleared at the end of P_fncDisp, and
' drives the unsaved-changes prompts on closing and redisplay, while registration saves colors and
' grid values in one transaction and then reloads.
Option Explicit On

Imports System.Text
Imports TORVAVIK.Common
Imports TORVAVIK.Win.Controls
Imports TORVAVIK.Common.Utility.UtilNumber
Imports TORVAVIK.Common.Utility.UtilString

Public Class frmSYS901

#Region "★定数定義欄★"

''' <summary>
''' Grid column indexes CODE=0, VALUE1=1, VALUE2=2, which line up with the order of the columns
''' selected for the grid in P_fncDisp.
''' </summary>
Private Enum LIST_COL_NO
  [CODE]
  [VALUE1]
  [VALUE2]
End Enum

#End Region

#Region "★任意処理定義欄★"




#End Region

#Region "★フォームイベント処理定義欄☆"
  'クローズ処理
  Private Sub frmSYS901_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' Every handler in this form wraps its work in Try and reports any exception through
    ' G_fncMsgBox with the form caption, so errors are shown to the user instead of leaving the
    ' event.
    Try
      '破棄処理
      Me.Dispose()
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  'クローズ前処理
  Private Sub frmSYS901_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try
      '更新されていたら
      If F_UpdateFlg Then
        '確認メッセージ
        If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
          ' Cancelling keeps the form open with its edits; because the prompt's default button is
          ' the second one (No), pressing Enter also keeps the form open.
          e.Cancel = True
        End If
      End If

    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  'フォームロード処理
  Private Sub frmSYS901_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    Try
      '各コントロールの変更を検知する
      P_fncSetChangedHandle(Me)

      ' Loading the values raises change events after the handlers are attached, but P_fncDisp
      ' resets F_UpdateFlg as its last step, so a fresh screen starts as unchanged.
      P_fncDisp()
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '選択反転色イベント処理
  Private Sub btnReverceColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReverceColor.Click
    Try
      ' The dialog stores the picked color in inuReverceColor, and that input's ValueChanged
      ' handler then updates the hover color of every sample button.
      P_fncShowColorDialog(inuReverceColor, lblReverceColor)
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '必須入力色イベント処理
  Private Sub btnNeedColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeedColor.Click, lblSample2.Click
    Try
      ' Also bound to clicking lblSample2, so clicking the required-field sample opens the same
      ' dialog as the button.
      P_fncShowColorDialog(inuNeedColor, lblNeedColor)
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '分類背景色イベント処理
  Private Sub btnGroupColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupColor.Click, btnSample2.Click
    Try
      ' Clicking btnSample2 opens the group background dialog as well, since that sample shows the
      ' group color.
      P_fncShowColorDialog(inuGroupColor, lblGroupColor)
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '分類文字色イベント処理
  Private Sub btnGroupFColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupFColor.Click, btnSample3.Click
    Try
      ' btnSample3 is a second click target, so either the button or that sample opens the group
      ' text color dialog.
      P_fncShowColorDialog(inuGroupFColor, lblGroupFColor)
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '機能背景色イベント処理
  Private Sub btnFuncColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuncColor.Click, btnSample1.Click, btnSample4.Click
    Try
      ' Both btnSample1 and btnSample4 open the function background dialog; btnSample1 shows that
      ' color as its text, btnSample4 as its background.
      P_fncShowColorDialog(inuFuncColor, lblFuncColor)
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '機能文字色イベント処理
  Private Sub btnFuncFColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuncFColor.Click, btnSample5.Click
    Try
      ' btnSample5 also opens the function text color dialog.
      P_fncShowColorDialog(inuFuncFColor, lblFuncFColor)
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  'シート変更処理
  Private Sub eshList_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged
    Try
      ' Any cell edit in the grid counts as an unsaved change for the close and redisplay prompts.
      F_UpdateFlg = True

    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '標準に戻すイベント処理
  Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click
    Try
      Dim I_intRowCnt As Integer = 0

      ' For each row, copies VALUE1 into VALUE2, so VALUE1 serves as the default; a row with
      ' VALUE1 "10" and VALUE2 "20" ends up with VALUE2 "10". Nothing reaches the database until
      ' registration.
      For I_intRowCnt = 0 To eshList.MaxRows - 1
        eshList(LIST_COL_NO.VALUE2, I_intRowCnt).Text = eshList(LIST_COL_NO.VALUE1, I_intRowCnt).Text
      Next

    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '再表示処理
  Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
    Try
      ' The inner Try lets Exit Try leave only the reload block, so the outer Finally still turns
      ' redraw back on and restores the cursor.
      Try
        '更新されていたら
        If F_UpdateFlg Then
          If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
            ' Answering No skips the reload and keeps the current unsaved edits on screen.
            Exit Try
          End If
        End If

        'カーソルを砂時計にする
        Me.Cursor = Cursors.WaitCursor
        '再表示中は再描画停止
        eshList.Redraw = False

        ' P_fncDisp also sets and restores the cursor and redraw in its own Finally; the outer
        ' Finally here repeats that for the prompt path.
        P_fncDisp()

      Catch ex As Exception
        '例外が発生した時の処理
        G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
      End Try
    Finally
      '再描画再開
      eshList.Redraw = True

      'カーソルを元に戻す
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  '登録処理
  Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
    Try
      ' Any answer other than Yes leaves before the transaction starts; the outer Finally still
      ' resets the cursor.
      If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.Yes Then
        Exit Try
      End If

      'カーソルを砂時計にする
      Me.Cursor = Cursors.WaitCursor

      'データベース更新開始
      G_objDbClient.BeginTransaction()

      ' This inner Try covers everything after BeginTransaction so any failure is rolled back; a
      ' failure in BeginTransaction itself goes to the outer Catch with nothing to roll back.
      Try
        Dim I_Sql As StringBuilder
        Dim I_intRowCnt As Integer

        ' Kind "SYSTEM_COLOR" with code "*" is the same key P_fncDisp reads the colors from.
        Dim No_SystemKindCd As String = "SYSTEM_COLOR"
        Dim No_SystemTitle As String = Me.Text
        Dim No_Code As String = "*"

        ' Each color is passed as decimal text of its Win32 value, in the order P_fncDisp reads
        ' them back as VALUE1 to VALUE6: function background, function text, group background,
        ' group text, selection, required.
        Dim No_FuncColor As String = ToLong(inuFuncColor.Value).ToString
        Dim No_FuncFColor As String = ToLong(inuFuncFColor.Value).ToString
        Dim No_GroupColor As String = ToLong(inuGroupColor.Value).ToString
        Dim No_GroupFColor As String = ToLong(inuGroupFColor.Value).ToString
        Dim No_ReverceColor As String = ToLong(inuReverceColor.Value).ToString
        Dim No_NeedColor As String = ToLong(inuNeedColor.Value).ToString

        ' The remaining value slots are passed blank or zero, since this screen has only six
        ' colors.
        Dim No_value3 As String = ""
        Dim No_value4 As String = ""
        Dim No_value5 As String = ""
        Dim No_value6 As String = ""
        Dim No_value7 As Long = 0
        Dim No_textvalue As String = ""
        G_fncSetSystemConfig(No_SystemKindCd, No_SystemTitle, No_Code, No_FuncColor, No_FuncFColor, No_GroupColor, No_GroupFColor, No_ReverceColor, No_NeedColor, No_value3, No_value4, No_value5, No_value6, No_value7, No_textvalue)
        Text = No_SystemTitle

        'システムプロパティの保存
        For I_intRowCnt = 0 To eshList.MaxRows - 1
          ' A new builder per row, so each UPDATE statement holds exactly one row's values.
          I_Sql = New StringBuilder()
          I_Sql.Append(" UPDATE SAT001 ")
          ' Only VALUE2 is written; VALUE1 stays as loaded, so it remains the source that the
          ' default button copies from.
          I_Sql.Append(" SET    [VALUE2]  = ").Append(ToSql(eshList(LIST_COL_NO.VALUE2, I_intRowCnt).Text))
          I_Sql.Append(" WHERE  [KIND_CD] = ").Append(ToSql("SYSTEM_PROPERTY"))
          ' Rows are matched by kind SYSTEM_PROPERTY and the CODE shown in the grid, the same key
          ' set the grid was loaded with.
          I_Sql.Append(" AND    [CODE]    = ").Append(ToSql(eshList(LIST_COL_NO.CODE, I_intRowCnt).Text))

          '更新SQL発行
          G_objDbClient.ExecuteNonQuery(I_Sql.ToString)
        Next

        ' Commit runs only after the color settings call and every row update have completed
        ' without throwing; any exception before this point goes to Rollback.
        G_objDbClient.Commit()

        G_fncMsgBox("登録しました。", MessageBoxIcon.Information, My.Application.Info.Title)

        ' G_fncGetUserInfo is called with the current user's code before the redisplay, which
        ' re-reads G_stcUserInfo, whose colors P_fncDisp uses when no SYSTEM_COLOR row exists.
        G_fncGetUserInfo(G_stcUserInfo.strUserCd)

        '再表示
        P_fncDisp()

      Catch ex As Exception
        ' Rolls back the transaction opened above, then reports the error; the screen keeps the
        ' values the user entered.
        G_objDbClient.Rollback()
        G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
      End Try
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    Finally
      'カーソルを元に戻す
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  '閉じるイベント処理
  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Try
      '画面を閉じる
      Me.Close()
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '選択反転色の色コード変更処理
  Private Sub inuReverceColor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inuReverceColor.ValueChanged
    Try
      ' FromWin32 reads the input as a Win32 COLORREF, laid out as 0x00BBGGRR, so a value of 255
      ' shows pure red.
      lblReverceColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuReverceColor.Value))

      ' The selection color is only used as the mouse-over background of the five sample buttons;
      ' their normal colors come from the other handlers.
      btnSample1.FlatAppearance.MouseOverBackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuReverceColor.Value))

      btnSample2.FlatAppearance.MouseOverBackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuReverceColor.Value))
      btnSample3.FlatAppearance.MouseOverBackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuReverceColor.Value))

      btnSample4.FlatAppearance.MouseOverBackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuReverceColor.Value))
      btnSample5.FlatAppearance.MouseOverBackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuReverceColor.Value))
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '必須入力色の色コード変更処理
  Private Sub inuNeedColor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inuNeedColor.ValueChanged
    Try
      lblNeedColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuNeedColor.Value))
      ' lblSample2 previews a required field, so it takes this color as its background.
      lblSample2.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuNeedColor.Value))
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '分類背景色の色コード変更処理
  Private Sub inuGroupColor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inuGroupColor.ValueChanged
    Try
      lblGroupColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupColor.Value))
      ' Group samples take this as their background; their flat borders get the same color so no
      ' outline shows against it.
      btnSample2.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupColor.Value))
      btnSample3.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupColor.Value))
      pnlSample1.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupColor.Value))
      btnSample2.FlatAppearance.BorderColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupColor.Value))
      btnSample3.FlatAppearance.BorderColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupColor.Value))
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '分類文字色の色コード変更処理
  Private Sub inuGroupFColor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inuGroupFColor.ValueChanged
    Try
      lblGroupFColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupFColor.Value))
      ' The group text color applies to the same controls whose background the group color sets.
      btnSample2.ForeColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupFColor.Value))
      btnSample3.ForeColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupFColor.Value))
      pnlSample1.ForeColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupFColor.Value))
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '機能背景色の色コード変更処理
  Private Sub inuFuncColor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inuFuncColor.ValueChanged
    Try
      lblFuncColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncColor.Value))
      ' btnSample1 takes the function background as its text color, while btnSample4 and
      ' btnSample5 take it as background and border.
      btnSample1.ForeColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncColor.Value))
      btnSample4.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncColor.Value))
      btnSample5.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncColor.Value))
      pnlSample2.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncColor.Value))
      btnSample4.FlatAppearance.BorderColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncColor.Value))
      btnSample5.FlatAppearance.BorderColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncColor.Value))
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  '機能文字色の色コード変更処理
  Private Sub inuFuncFColor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inuFuncFColor.ValueChanged
    Try
      lblFuncFColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncFColor.Value))
      ' The function text color goes on the controls that use the function background as their
      ' fill.
      btnSample4.ForeColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncFColor.Value))
      btnSample5.ForeColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncFColor.Value))
      pnlSample2.ForeColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncFColor.Value))
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub

  'テキスト類、コンボボックス類の変更イベント
  Protected Overrides Sub TextChanged_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      ' Any text or combo box change counts as an unsaved edit.
      F_UpdateFlg = True
    Catch ex As Exception
      '例外が発生した時の処理
      G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbNewLine & "内容：" & ex.Message, Windows.Forms.MessageBoxIcon.Error, My.Application.Info.Title)
    End Try
  End Sub


#End Region

#Region "please write private function here  "
  '******************************************************************
  '機能  ：画面表示処理

  '返り値：True    ：正常終了
  '        False   ：異常終了
  '引数  ：なし

  '備考  ：
  '******************************************************************
  Private Function P_fncDisp() As Boolean
    Try
      ' The result stays False unless every step completes and the Return True at the end is
      ' reached.
      P_fncDisp = False

      'カーソルを砂時計にする
      Me.Cursor = Cursors.WaitCursor
      '再表示中は再描画停止
      eshList.Redraw = False

      ' The grid rows are cleared and the grid is unbound before reloading, so no old rows remain.
      eshList.MaxRows = 0
      eshList.DataSource = Nothing

      '登録項目クリア
      G_fncClearControl(Me)

      Dim I_Sql As StringBuilder

      'システムプロパティの設定
      '========================
      I_Sql = New StringBuilder()
      I_Sql.Append(" SELECT * ")
      I_Sql.Append(" FROM   SAT001 ")
      ' Only one settings row is expected, keyed by kind SYSTEM_COLOR and code "*".
      I_Sql.Append(" WHERE  KIND_CD = ").Append(ToSql("SYSTEM_COLOR"))
      I_Sql.Append(" AND    CODE    = ").Append(ToSql("*"))

      Using I_SqlDr As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(I_Sql.ToString)
        ' Only the first row is read; with no row, the current user's colors are converted to
        ' Win32 values and shown instead.
        If I_SqlDr.Read Then
          ' Appending "" turns a DBNull field into an empty string before ToLong reads it.
          inuFuncColor.Value = ToLong(I_SqlDr("VALUE1") & "")      '機能背景色
          inuFuncFColor.Value = ToLong(I_SqlDr("VALUE2") & "")     '機能文字色
          inuGroupColor.Value = ToLong(I_SqlDr("VALUE3") & "")     '分類背景色
          inuGroupFColor.Value = ToLong(I_SqlDr("VALUE4") & "")    '分類文字色
          inuReverceColor.Value = ToLong(I_SqlDr("VALUE5") & "")   '選択反転色
          inuNeedColor.Value = ToLong(I_SqlDr("VALUE6") & "")      '必須入力色
        Else
          inuFuncColor.Value = System.Drawing.ColorTranslator.ToWin32(G_stcUserInfo.objFuncColor)     '機能背景色
          inuFuncFColor.Value = System.Drawing.ColorTranslator.ToWin32(G_stcUserInfo.objFuncFColor)   '機能文字色
          inuGroupColor.Value = System.Drawing.ColorTranslator.ToWin32(G_stcUserInfo.objGroupColor)   '分類背景色
          inuGroupFColor.Value = System.Drawing.ColorTranslator.ToWin32(G_stcUserInfo.objGroupFColor)  '分類文字色
          inuReverceColor.Value = System.Drawing.ColorTranslator.ToWin32(G_stcUserInfo.objReverceColor) '選択反転色
          inuNeedColor.Value = System.Drawing.ColorTranslator.ToWin32(G_stcUserInfo.objNeedColor)      '必須入力色
        End If

        ' Swatches are painted directly here because assigning an input the value it already holds
        ' may raise no ValueChanged, which would leave a stale swatch.
        lblFuncColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncColor.Value))
        lblFuncFColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuFuncFColor.Value))
        lblGroupColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupColor.Value))
        lblGroupFColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuGroupFColor.Value))
        lblReverceColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuReverceColor.Value))
        lblNeedColor.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuNeedColor.Value))

        ' lblSample2 is set here as well, matching what inuNeedColor_ValueChanged does.
        lblSample2.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(inuNeedColor.Value))
      End Using

      I_Sql = New StringBuilder()
      I_Sql.Append(" SELECT SAT001.CODE ")
      I_Sql.Append("       ,SAT001.VALUE1 ")
      I_Sql.Append("       ,SAT001.VALUE2 ")
      I_Sql.Append(" FROM   SAT001 ")
      I_Sql.Append(" WHERE  SAT001.KIND_CD = ").Append(ToSql("SYSTEM_PROPERTY"))
      I_Sql.Append(" ORDER  BY ")
      I_Sql.Append("        SAT001.OUT_ORDER ")
      I_Sql.Append("       ,SAT001.CODE ")

      ' Rows come in OUT_ORDER and then CODE order, with columns CODE, VALUE1 and VALUE2 matching
      ' LIST_COL_NO.
      G_fncSqlToSheet(I_Sql.ToString(), eshList, False, -1, -1)

      ' Cleared only after all loading, so change events raised while filling the inputs and the
      ' grid do not leave the screen marked as edited.
      F_UpdateFlg = False

      ' Errors are rethrown to the caller, whose handler shows the message, while this Finally
      ' still restores redraw and the cursor.
      Return True

    Catch ex As Exception
      '例外が発生した時の処理
      Throw
    Finally
      '再描画再開
      eshList.Redraw = True

      'カーソルを元に戻す
      Me.Cursor = Cursors.Default
    End Try
  End Function


  '******************************************************************
  '機能  ：カラーダイアログ表示処理
  '返り値：Boolean
  '引数  ：NumberEx：カラーコード
  '      ：Label  ：色
  '備考  ：
  '******************************************************************
  Private Function P_fncShowColorDialog(ByRef inuArgs As GrapeCity.Win.Input.Number, ByRef lblArgs As Label) As Boolean
    ' Exceptions are rethrown, so the calling button handler reports them.
    Try
      ' The dialog starts on the label's current color. The ShowDialog result is not checked, so
      ' on Cancel the starting color is written back unchanged.
      Using colDialog As New ColorDialog
        colDialog.FullOpen = True
        ' デフォルトのカラーを指定する
        colDialog.Color = lblArgs.BackColor
        ' ダイアログを表示する
        colDialog.ShowDialog()
        ' 選択された色で背景色を変える
        lblArgs.BackColor = colDialog.Color

        ' Storing the Win32 value in the input raises its ValueChanged when the color differs, and
        ' that handler repaints the matching sample controls.
        inuArgs.Value = System.Drawing.ColorTranslator.ToWin32(lblArgs.BackColor)
      End Using

    Catch ex As Exception
      '例外が発生した時の処理
      Throw
    End Try
  End Function

#End Region

End Class
