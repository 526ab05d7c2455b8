' Stand-in for TORVAVIK.Win.Controls.DateEx (outside library): an InputMan-style date box on a
' WinForms TextBox. Value is a GrapeCity.Win.Input.DateTimeEx (Nothing when empty), edited in
' Format and shown in DisplayFormat; typed text becomes the Value as soon as it reads as a
' date and is put right when the field is left. ValueChanged is raised on each change.

Imports System.ComponentModel
Imports System.Windows.Forms
Imports GrapeCity.Win.Input
Imports TORVAVIK.Common.Utility

Namespace Global.TORVAVIK.Win.Controls

    Public Class DateEx
        Inherits TextBox
        Implements ISupportInitialize

        Public Event ValueChanged As EventHandler

        Private m_intInitDepth As Integer
        Private m_blnSelectOnClick As Boolean
        Private m_blnSettingText As Boolean
        Private m_blnEditing As Boolean
        Private m_objValue As DateTimeEx
        Private m_objFormat As DateFormat = New DateFormat("yyyy/MM/dd", "", "")
        Private m_objDisplayFormat As DateDisplayFormat
        Private m_enmHAlign As AlignHorizontal = AlignHorizontal.Left
        Private m_objColorsField As InputColors

        ''' <summary>The date, or Nothing when the field is empty.</summary>
        Public Property Value As DateTimeEx
            Get
                Return m_objValue
            End Get
            Set(ByVal value As DateTimeEx)
                SetValueCore(value, True)
            End Set
        End Property

        ''' <summary>The pattern while the field is edited ("yyyy/MM/dd", "HH:mm").</summary>
        Public Property Format As DateFormat
            Get
                Return m_objFormat
            End Get
            Set(ByVal value As DateFormat)
                m_objFormat = If(value, New DateFormat("yyyy/MM/dd", "", ""))
                ShowValue()
            End Set
        End Property

        ''' <summary>The pattern while the field does not have the focus (Format when Nothing).</summary>
        Public Property DisplayFormat As DateDisplayFormat
            Get
                Return m_objDisplayFormat
            End Get
            Set(ByVal value As DateDisplayFormat)
                m_objDisplayFormat = value
                ShowValue()
            End Set
        End Property

        Public Property DropDown As DropDown
        Public Property HighlightText As HighlightText = HighlightText.None
        Public Property TextVAlign As AlignVertical = AlignVertical.Middle

        Public Property TextHAlign As AlignHorizontal
            Get
                Return m_enmHAlign
            End Get
            Set(ByVal value As AlignHorizontal)
                m_enmHAlign = value
                TextAlign = If(value = AlignHorizontal.Right, HorizontalAlignment.Right, HorizontalAlignment.Left)
            End Set
        End Property

        Public Overrides Property BackColor As Color
            Get
                Return m_objColors.BackColor
            End Get
            Set(ByVal value As Color)
                m_objColors.BackColor = value
                m_objColors.Apply()
            End Set
        End Property

        Public Overrides Property ForeColor As Color
            Get
                Return m_objColors.ForeColor
            End Get
            Set(ByVal value As Color)
                m_objColors.ForeColor = value
                m_objColors.Apply()
            End Set
        End Property

        Public Property DisabledBackColor As Color
            Get
                Return m_objColors.DisabledBackColor
            End Get
            Set(ByVal value As Color)
                m_objColors.DisabledBackColor = value
                m_objColors.Apply()
            End Set
        End Property

        Public Property DisabledForeColor As Color
            Get
                Return m_objColors.DisabledForeColor
            End Get
            Set(ByVal value As Color)
                m_objColors.DisabledForeColor = value
                m_objColors.Apply()
            End Set
        End Property

        ''' <summary>Text set by code is read in the Format and shown again; text that is no date empties the field.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                If m_intInitDepth > 0 OrElse m_blnSettingText Then
                    MyBase.Text = value
                Else
                    SetValueCore(ParseText(value), True)
                End If
            End Set
        End Property

        ''' <summary>Sets the value from a database field: a date or text reading as one; Nothing, DBNull or anything else empties the field.</summary>
        Public Sub SetValue(ByVal value As Object)
            If value Is Nothing OrElse IsDBNull(value) Then
                Me.Value = Nothing
            ElseIf TypeOf value Is Date Then
                Me.Value = New DateTimeEx(CDate(value))
            ElseIf TypeOf value Is DateTimeEx Then
                Me.Value = CType(value, DateTimeEx)
            ElseIf IsDate(value) Then
                Me.Value = New DateTimeEx(UtilDate.ToDate(value))
            Else
                Me.Value = Nothing
            End If
        End Sub

        ''' <summary>The date as a SQL date literal (date only); NULL when empty.</summary>
        Public Function ToSql() As String
            Return ToSql(SqlDateMember.Date)
        End Function

        ''' <summary>The date as a SQL literal shaped by member (to the minute, end of day); NULL when empty.</summary>
        Public Function ToSql(ByVal member As SqlDateMember) As String
            If m_objValue Is Nothing Then Return UtilDate.ToSql(Nothing, member)
            Return UtilDate.ToSql(CDate(m_objValue), member)
        End Function

        ''' <summary>The colours, made on first use: the base constructor already reads them.</summary>
        Private ReadOnly Property m_objColors As InputColors
            Get
                If m_objColorsField Is Nothing Then m_objColorsField = New InputColors(Me, AddressOf ApplyColors)
                Return m_objColorsField
            End Get
        End Property

        Private Sub ApplyColors(ByVal colBack As Color, ByVal colFore As Color)
            MyBase.BackColor = colBack
            MyBase.ForeColor = colFore
        End Sub

        Private Function ParseText(ByVal strText As String) As DateTimeEx
            Dim datBase As Date = If(m_objValue Is Nothing, Date.Today, m_objValue.Date)
            Return m_objFormat.ParseValue(strText, datBase)
        End Function

        Private Sub SetValueCore(ByVal objValue As DateTimeEx, ByVal blnShow As Boolean)
            Dim blnChanged As Boolean = Not Object.Equals(objValue, m_objValue)
            m_objValue = objValue
            If blnShow Then ShowValue()
            If blnChanged AndAlso m_intInitDepth = 0 Then OnValueChanged(EventArgs.Empty)
        End Sub

        Private Sub ShowValue()
            If m_intInitDepth > 0 Then Return
            Dim objFormat As DateFormat = If(m_blnEditing OrElse m_objDisplayFormat Is Nothing, m_objFormat, m_objDisplayFormat)
            Dim strText As String = objFormat.FormatValue(m_objValue)
            If strText = MyBase.Text Then Return
            m_blnSettingText = True
            Try
                MyBase.Text = strText
            Finally
                m_blnSettingText = False
            End Try
        End Sub

        Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        ''' <summary>Typed text that reads as a whole date becomes the Value at once; an empty text empties it.</summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If m_intInitDepth = 0 AndAlso Not m_blnSettingText Then
                Dim objValue As DateTimeEx = ParseText(MyBase.Text)
                If objValue IsNot Nothing OrElse MyBase.Text.Trim() = "" Then SetValueCore(objValue, False)
            End If
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>Takes digits and the separators of the Format.</summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) Then
                If [ReadOnly] OrElse Not ((e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c) OrElse m_objFormat.Separators.IndexOf(e.KeyChar) >= 0) Then
                    e.Handled = True
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            m_blnEditing = True
            MyBase.OnEnter(e)
            ShowValue()
            If HighlightText <> HighlightText.None Then
                SelectAll()
                m_blnSelectOnClick = True
            End If
        End Sub

        ''' <summary>Leaving shows the Value in DisplayFormat; text that is no date is replaced by the last date.</summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            m_blnEditing = False
            ShowValue()
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>A click that brought the focus keeps the whole text selected.</summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If m_blnSelectOnClick AndAlso SelectionLength = 0 Then SelectAll()
            m_blnSelectOnClick = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            m_objColors.Apply()
            MyBase.OnEnabledChanged(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_intInitDepth += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_intInitDepth > 0 Then m_intInitDepth -= 1
            If m_intInitDepth = 0 Then
                ShowValue()
                m_objColors.Apply()
            End If
        End Sub
    End Class

End Namespace
