<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREG010
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuEst = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEstInsert = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEstRef = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEstKindIns = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEstVersionUp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEstUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEstDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEstReference = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMst = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMST001 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMST002 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMST003 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMST011 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMST022 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMST023 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMST111 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSys = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSYS004 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSYS901 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSYS902 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReLogin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem
        Me.txtSearch = New System.Windows.Forms.ToolStripTextBox
        Me.stsMain = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.mnuMain.SuspendLayout()
        Me.stsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEst, Me.mnuMst, Me.mnuSys, Me.txtSearch})
        Me.mnuMain.Name = "mnuMain"
        Me.mnuEst.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEstInsert, Me.mnuEstRef, Me.mnuEstKindIns, Me.mnuEstVersionUp, Me.mnuEstUpdate, Me.mnuEstDelete, Me.mnuEstReference})
        Me.mnuEst.Text = "見積書作成(&E)"
        Me.mnuEstInsert.Text = "新規入力"
        Me.mnuEstRef.Text = "見積参照"
        Me.mnuEstKindIns.Text = "構成品追加"
        Me.mnuEstVersionUp.Text = "２回目以降"
        Me.mnuEstUpdate.Text = "修正"
        Me.mnuEstDelete.Text = "削除"
        Me.mnuEstReference.Text = "照会"
        Me.mnuMst.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMST001, Me.mnuMST002, Me.mnuMST003, Me.mnuMST011, Me.mnuMST022, Me.mnuMST023, Me.mnuMST111})
        Me.mnuMst.Text = "マスタ(&M)"
        Me.mnuMST001.Text = "氏名マスタメンテナンス"
        Me.mnuMST002.Text = "部門マスタメンテナンス"
        Me.mnuMST003.Text = "得意先マスタメンテナンス"
        Me.mnuMST011.Text = "基本情報"
        Me.mnuMST022.Text = "品目マスタメンテナンス"
        Me.mnuMST023.Text = "品目詳細設定マスタメンテナンス"
        Me.mnuMST111.Text = "構成品種別マスタ"
        Me.mnuSys.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSYS004, Me.mnuSYS901, Me.mnuSYS902, Me.mnuReLogin, Me.mnuEnd})
        Me.mnuSys.Text = "システム(&S)"
        Me.mnuSYS004.Text = "パスワード変更"
        Me.mnuSYS901.Text = "システムプロパティ"
        Me.mnuSYS902.Text = "インターフェース"
        Me.mnuReLogin.Text = "再ログイン"
        Me.mnuEnd.Text = "終了"
        '
        'txtSearch
        '
        Me.txtSearch.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtSearch.TextBox.MinimumSize = New System.Drawing.Size(160, 0) ' Mono sizes the box by its empty text's width, 0
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(160, 23)
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.stsMain.Name = "stsMain"
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        '
        'frmREG010
        '
        Me.ClientSize = New System.Drawing.Size(1024, 740)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmREG010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuEst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstRef As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstKindIns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstVersionUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstReference As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST001 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST002 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST003 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST011 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST022 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST023 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSYS004 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSYS901 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSYS902 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReLogin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
End Class
