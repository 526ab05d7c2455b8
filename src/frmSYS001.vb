''' <summary>
''' スプラッシュ画面
''' </summary>
Public Class frmSYS001
    Inherits System.Windows.Forms.Form

    Private lblTitle As New System.Windows.Forms.Label

    ''' <summary>
    ''' Builds the whole splash in code: a borderless, centred window kept out of the taskbar,
    ''' holding one label.
    ''' </summary>
    Public Sub New()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ClientSize = New System.Drawing.Size(400, 160)
        Me.ShowInTaskbar = False
        lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' Only the size changes; the family stays the form's default font.
        lblTitle.Font = New System.Drawing.Font(Me.Font.FontFamily, 20)
        lblTitle.Text = My.Application.Info.Title
        Me.Controls.Add(lblTitle)
    End Sub

End Class
