''' <summary>
''' バージョン情報
''' </summary>
Public Class frmSYS005
    Inherits System.Windows.Forms.Form

    Private lblTitle As New System.Windows.Forms.Label
    Private WithEvents btnClose As New System.Windows.Forms.Button

    ''' <summary>
    ''' Builds a fixed, non-resizable dialog in code that centres on its owner form and shows the
    ''' application title and assembly version.
    ''' </summary>
    Public Sub New()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New System.Drawing.Size(320, 120)
        Me.Text = My.Application.Info.Title
        lblTitle.SetBounds(12, 12, 296, 56)
        lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' vbCrLf splits the label into two centred lines, the title above and the version below.
        lblTitle.Text = My.Application.Info.Title & vbCrLf & "Version " & My.Application.Info.Version.ToString
        btnClose.SetBounds(120, 80, 80, 24)
        btnClose.Text = "閉じる"
        ' Setting CancelButton makes Esc fire the close button's click, so the key and the button
        ' both run the same handler.
        Me.CancelButton = btnClose
        Me.Controls.AddRange(New Control() {lblTitle, btnClose})
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
