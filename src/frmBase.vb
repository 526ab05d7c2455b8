''' <summary>
''' 画面の基底フォーム
''' </summary>
''' <remarks>
''' Every screen inherits it: the unsaved-edit flags that the screens read and write, the change
''' handler that P_fncSetChangedHandle hooks to the input controls, and the colours of
''' G_stcUserInfo applied by control Tag when the screen loads.
''' </remarks>
Public Class frmBase
    Inherits System.Windows.Forms.Form

#Region "変数"
    ''' <summary>
    ''' 更新フラグ (the closing prompts read it)
    ''' </summary>
    Friend F_UpdateFlg As Boolean

    Protected P_blnChangeFlg As Boolean
    Protected P_blnEdit As Boolean
    Protected P_strNoTmp As String = ""
    Protected P_blnReturn As Boolean
#End Region

#Region "イベント"
    ''' <summary>
    ''' A code or number field whose Tag names a CODE_DIGIT or NUMBER_DIGIT member takes that
    ''' length. Tag "0"/"3" takes the function colours, "2" and "4" to "9" the group colours and
    ''' "1" (the search buttons) the function colour as its text on the parent's back colour, as
    ''' G_fncButtonFocus and the samples of frmSYS901 show them.
    ''' </summary>
    Private Sub frmBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            P_fncSetControl(Me)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 項目変更イベント
    ''' </summary>
    Protected Overridable Sub TextChanged_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        F_UpdateFlg = True
    End Sub

    ''' <summary>
    ''' Closing validates the active control alone, as Windows does (Mono's close validates every
    ''' child, hidden ones included).
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Me.Validate(True)
    End Function
#End Region

#Region "ユーザー定義関数"
    ''' <summary>
    ''' 配下の入力コントロールの変更イベントを TextChanged_ValueChanged に結び付ける
    ''' </summary>
    Protected Function P_fncSetChangedHandle(ByVal objArgs As Control) As Boolean
        For Each ctl As Control In objArgs.Controls
            Select Case True
                Case TypeOf ctl Is NumberEx
                    AddHandler CType(ctl, NumberEx).ValueChanged, AddressOf TextChanged_ValueChanged
                Case TypeOf ctl Is DateEx
                    AddHandler CType(ctl, DateEx).ValueChanged, AddressOf TextChanged_ValueChanged
                Case TypeOf ctl Is MaskEx
                    AddHandler CType(ctl, MaskEx).ValueChanged, AddressOf TextChanged_ValueChanged
                Case TypeOf ctl Is EditEx, TypeOf ctl Is ComboEx
                    AddHandler ctl.TextChanged, AddressOf TextChanged_ValueChanged
                Case ctl.HasChildren
                    P_fncSetChangedHandle(ctl)
            End Select
        Next
        Return True
    End Function

    Private Sub P_fncSetControl(ByVal objArgs As Control)
        For Each ctl As Control In objArgs.Controls
            Select Case CStr(ctl.Tag)
                Case "0", "3"
                    ctl.BackColor = G_stcUserInfo.objFuncColor
                    ctl.ForeColor = G_stcUserInfo.objFuncFColor
                Case "2", "4", "5", "6", "7", "8", "9"
                    ctl.BackColor = G_stcUserInfo.objGroupColor
                    ctl.ForeColor = G_stcUserInfo.objGroupFColor
                Case "1"
                    ctl.BackColor = objArgs.BackColor
                    ctl.ForeColor = G_stcUserInfo.objFuncColor
            End Select
            If TypeOf ctl Is Button AndAlso CStr(ctl.Tag) <> "" Then
                CType(ctl, Button).FlatAppearance.BorderColor = If(CStr(ctl.Tag) = "1", ctl.ForeColor, ctl.BackColor)
                CType(ctl, Button).FlatAppearance.MouseOverBackColor = G_stcUserInfo.objReverceColor
            End If
            For Each typDigit As Type In {GetType(CODE_DIGIT), GetType(NUMBER_DIGIT)}
                If TypeOf ctl Is EditEx AndAlso [Enum].IsDefined(typDigit, ctl.Tag & "") Then
                    CType(ctl, EditEx).MaxLength = CInt([Enum].Parse(typDigit, CStr(ctl.Tag)))
                End If
            Next
            If ctl.HasChildren Then P_fncSetControl(ctl)
        Next
    End Sub
#End Region

End Class
