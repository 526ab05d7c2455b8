' Runs the lifecycle of the estimate entry form frmREG011. Load labels the lookup buttons, adds
' tooltips and grid header handlers, formats the detail grid, fills the combos and clears the
' screen. It then shows the form and, unless F_Mode is INSERT, runs the estimate number search.
' Closing asks for confirmation while F_UpdateFlg is set, and after the close the screen is
' cleared and the form disposed. Resize re-lays out the grid. Each handler catches its own
' exceptions and shows them in a critical message box with the form caption.
Imports TORVAVIK.Win.Guis
Imports TORVAVIK.Win.Controls
Imports TORVAVIK.Common.Consts
Imports TORVAVIK.Common.Structures
Imports TORVAVIK.Common.Utilities

Imports System.Data.SqlClient
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.BaseGrid

Partial Public Class frmREG011
    Inherits PelreFen.frmBase

#Region "プロパティ"

    '''**********************************************
    ''' <summary>
    '''   Mode プロパティ
    ''' </summary>
    ''' <remarks>
    ''' 使用用途：モード（INSERT or UPDATE）
    ''' </remarks>
    '''**********************************************
    Friend Property F_Mode() As MODE
        Get
            ' Load reads this value, so the caller must set it before the form is loaded.
            F_Mode = P_bytMode
        End Get
        Set(ByVal value As MODE)
            P_bytMode = value
        End Set
    End Property

#End Region

#Region "フォームイベント(閉じる、閉じた時、読込、リサイズ)"

    '''**********************************************
    ''' <summary>
    ''' 閉じた時イベント
    ''' </summary>
    '''**********************************************
    Private Sub frmREG011_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' 画面クリア
            P_fncClear(True, True)

            ' Runs only after P_fncClear has reset the screen, so clearing never touches a
            ' disposed form.
            Me.Dispose()

        Catch excpt As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                        "内容：" & excpt.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    '''**********************************************
    ''' <summary>
    ''' 閉じる時イベント
    ''' </summary>
    '''**********************************************
    Private Sub frmREG011_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A cancelled close stops here, and FormClosed with its clearing and disposal does not
        ' run.
        Try
            ' 更新されていたら確認
            If F_UpdateFlg = True Then
                ' DefaultButton2 makes No the default, so pressing Enter keeps the unsaved form
                ' open.
                If G_fncMsgBox("保存されていません。よろしいですか？", _
                               MsgBoxStyle.YesNo Or _
                               MsgBoxStyle.Question Or _
                               MsgBoxStyle.DefaultButton2, _
                               My.Application.Info.Title _
                  ) = MsgBoxResult.No _
                Then
                    e.Cancel = True
                End If
            End If
        Catch excpt As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                        "内容：" & excpt.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    '''**********************************************
    ''' <summary>
    ''' ロード時イベント
    ''' </summary>
    '''**********************************************
    Private Sub frmREG011_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim myTooltip As ToolTip

            ' システムプロパティ設定
            G_fncSystemProperty(Me)

            ' ボタン生成
            btnEstNo.Text = lblEstNo.Text
            ' Each lookup button shows the same caption as the label beside it, so renaming a
            ' label renames its button.
            btnCustCd.Text = lblCust.Text
            btnFormalNm.Text = lblFormalNm.Text
            btnStaffCd.Text = lblStaffCd.Text

            ' One ToolTip instance serves all five combo-list edit buttons.
            myTooltip = New ToolTip
            myTooltip.SetToolTip(btnCustHonorific, lblCustHonorific.Text & "コンボリスト編集")
            myTooltip.SetToolTip(btnSubtitle, lblSubtitle.Text & "コンボリスト編集")
            myTooltip.SetToolTip(btnDeliveryPlace, lblDeliveryPlace.Text & "コンボリスト編集")
            myTooltip.SetToolTip(btnCondMemo, lblCondMemo.Text & "コンボリスト編集")
            myTooltip.SetToolTip(btnSalesCostRate, lblSalesCostRate.Text & "コンボリスト編集")

            ' Single and double clicks on a column header both go to the same handler.
            AddHandler eshDetail.ColumnHeaders.HeaderClick, AddressOf eshDetail_ColumnHeaders_HeadersClick
            AddHandler eshDetail.ColumnHeaders.HeaderDoubleClick, AddressOf eshDetail_ColumnHeaders_HeadersClick

            ' 変更チェックイベントハンドル追加
            P_fncSetChangedHandle(grpParent)
            ' Change tracking is attached per container, so controls outside these three groups do
            ' not raise change checks.
            P_fncSetChangedHandle(grpTabBasic)
            P_fncSetChangedHandle(grpTabDetail)

            'スプレッドシートのセルに値を入力する前(初期化)に呼ぶ必要がある
            eshDetail.Redraw = False
            ' Redraw is switched off while formatting so the grid is not repainted mid-change.
            eshDetail.G_fncFormat()
            eshDetail.Redraw = True

            ' Copies the company tax rounding setting into the shared user info, where code
            ' outside this form can read it.
            Dim stcCompany As New CompanyMaster("")
            G_stcUserInfo.bytTaxRound = stcCompany.bytTaxRound

            'コンボにデータを設定
            G_fncSetCombo(15, _
                          icoCustHonorific, _
                          icoCustHonorific.Tag, 1, False, _
                          icoSubtitle, _
                          icoSubtitle.Tag, 1, False, _
                          icoDeliveryPlace, _
                          icoDeliveryPlace.Tag, 1, False, _
                          icoCondMemo, _
                          icoCondMemo.Tag, 1, False, _
                          icoSalesCostRate, _
                          icoSalesCostRate.Tag, 1, False, _
                          Nothing, _
                          "", 1, True)

            ' Fills the source kind division, kind and kind division combos in one call.
            G_fncSetBMT111ComboAll(icoSrcKindDivision, icoKind, icoKindDivision)

            ' Puts btnDisp 8 pixels right of the wider control, e.g. widths 120 and 100 give
            ' iedEstNo2.Left + 128. The check compares widths only, so it assumes both controls
            ' share a left edge.
            If iedEstNo2.Width > icoSrcKindDivision.Width Then
                btnDisp.Left = iedEstNo2.Left + iedEstNo2.Width + 8
            Else
                btnDisp.Left = icoSrcKindDivision.Left + icoSrcKindDivision.Width + 8
            End If

            ' Clearing comes after every combo is filled and before the form is shown and
            ' searched.
            P_fncClear(False, True)

            ' フォームの表示
            Me.Show()

            ' 一覧からエントリー画面を呼んだ場合
            If Not (F_Mode = MODE.INSERT) Then
                ' 見積番号で検索をかける
                btnEstNo_Click(Nothing, Nothing)
            End If

        Catch excpt As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                        "内容：" & excpt.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    '''**********************************************
    ''' <summary>
    ''' リサイズ時イベント
    ''' </summary>
    '''**********************************************
    Private Sub frmREG011_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try
            ' The grid re-lays itself out on every form resize, including minimising and
            ' restoring.
            eshDetail.G_fncResize()

        Catch excpt As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                        "内容：" & excpt.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

#End Region

End Class
