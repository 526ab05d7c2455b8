' Stands in for DataDynamics.ActiveReports.Viewer: a WinForms control showing a report document page
' by page, with its toolbar (table of contents, print, page moves, zoom) and a table of contents
' listing the pages.
Imports System.Windows.Forms
Imports DataDynamics.ActiveReports.Toolbar

Namespace Global.DataDynamics.ActiveReports.Viewer

    Public Enum ViewType
        Normal
    End Enum

    ''' <summary>Settings of the page view.</summary>
    Public Class ReportViewer
        Private ReadOnly P_objOwner As Viewer
        Private P_intCurrentPage As Integer

        Friend Sub New(ByVal owner As Viewer)
            P_objOwner = owner
        End Sub

        ''' <summary>Index (from 0) of the page shown.</summary>
        Public Property CurrentPage As Integer
            Get
                Return P_intCurrentPage
            End Get
            Set(ByVal value As Integer)
                P_intCurrentPage = Math.Max(0, Math.Min(value, P_objOwner.PageCount - 1))
                P_objOwner.ShowPage()
            End Set
        End Property

        ''' <summary>Kept for a multi-page view; the stand-in shows one page at a time (Normal).</summary>
        Public Property MultiplePageCols As Integer = 1
        Public Property MultiplePageRows As Integer = 1
        Public Property ViewType As ViewType = ViewType.Normal

        ''' <summary>Scale of the page on screen (1 = actual size).</summary>
        Friend Property Zoom As Single = 1.0F
    End Class

    ''' <summary>The pane listing the pages; a click shows that page.</summary>
    Public Class TableOfContents
        Friend ReadOnly Property Pane As New Panel With {.Dock = DockStyle.Left, .Width = 200, .Visible = False}
        Private ReadOnly P_objTitle As New Windows.Forms.Label With {.Dock = DockStyle.Top, .Height = 20}
        Friend ReadOnly Property List As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}

        Friend Sub New()
            Pane.Controls.Add(List)
            Pane.Controls.Add(P_objTitle)
        End Sub

        Public Property Text As String
            Get
                Return P_objTitle.Text
            End Get
            Set(ByVal value As String)
                P_objTitle.Text = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return Pane.Width
            End Get
            Set(ByVal value As Integer)
                Pane.Width = value
            End Set
        End Property
    End Class

    Public Class Viewer
        Inherits UserControl

        Public Event ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs)

        Private WithEvents P_objToolbar As New Global.DataDynamics.ActiveReports.Toolbar.Toolbar
        Private WithEvents P_objTocList As ListBox
        Private ReadOnly P_objScroll As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = SystemColors.AppWorkspace}
        Private ReadOnly P_objCanvas As New PageCanvas With {.Location = New Point(10, 10)}
        Private P_objDocument As Global.DataDynamics.ActiveReports.Document.Document

        Public ReadOnly Property ReportViewer As ReportViewer
        Public ReadOnly Property TableOfContents As New TableOfContents

        Public Sub New()
            ReportViewer = New ReportViewer(Me)
            P_objTocList = TableOfContents.List
            P_objScroll.Controls.Add(P_objCanvas)
            Controls.Add(P_objScroll)
            Controls.Add(TableOfContents.Pane)
            Controls.Add(P_objToolbar.Strip)
            ' The viewer's own tools; callers remove and insert tools by position.
            AddTool("目次", "TOC")
            AddTool("", "")
            AddTool("印刷", "PRINT")
            AddTool("", "")
            AddTool("先頭頁", "FIRST")
            AddTool("最終頁", "LAST")
            AddTool("前頁", "PREV")
            AddTool("次頁", "NEXT")
            AddTool("", "")
            AddTool("拡大", "ZOOMIN")
            AddTool("縮小", "ZOOMOUT")
        End Sub

        Private Sub AddTool(ByVal caption As String, ByVal command As String)
            Dim objTool As Tool = If(command = "", New Separator(), New Global.DataDynamics.ActiveReports.Toolbar.Button With {.ButtonStyle = ButtonStyle.Text})
            objTool.Caption = caption
            objTool.ToolTip = caption
            objTool.Command = command
            objTool.Id = P_objToolbar.Tools.Count + 1
            P_objToolbar.Tools.Add(objTool)
        End Sub

        Public ReadOnly Property Toolbar As Global.DataDynamics.ActiveReports.Toolbar.Toolbar
            Get
                Return P_objToolbar
            End Get
        End Property

        ''' <summary>The document shown; setting it shows its first page.</summary>
        Public Property Document As Global.DataDynamics.ActiveReports.Document.Document
            Get
                Return P_objDocument
            End Get
            Set(ByVal value As Global.DataDynamics.ActiveReports.Document.Document)
                P_objDocument = value
                P_objTocList.Items.Clear()
                For intPage As Integer = 1 To PageCount
                    P_objTocList.Items.Add(intPage.ToString() & " ページ")
                Next
                ReportViewer.CurrentPage = 0
            End Set
        End Property

        Friend ReadOnly Property PageCount As Integer
            Get
                Return If(P_objDocument Is Nothing, 0, P_objDocument.Pages.Count)
            End Get
        End Property

        ''' <summary>Puts the current page on the canvas at the current zoom.</summary>
        Friend Sub ShowPage()
            If PageCount = 0 Then
                P_objCanvas.Page = Nothing
                P_objCanvas.Size = Size.Empty
                Return
            End If
            Dim objPage As Global.DataDynamics.ActiveReports.Document.Page = P_objDocument.Pages(ReportViewer.CurrentPage)
            P_objCanvas.Page = objPage
            P_objCanvas.Zoom = ReportViewer.Zoom
            Using g As Graphics = P_objCanvas.CreateGraphics()
                P_objCanvas.Size = New Size(CInt(objPage.Width * g.DpiX * ReportViewer.Zoom), CInt(objPage.Height * g.DpiY * ReportViewer.Zoom))
            End Using
            P_objCanvas.Invalidate()
            If P_objTocList.SelectedIndex <> ReportViewer.CurrentPage AndAlso ReportViewer.CurrentPage < P_objTocList.Items.Count Then
                P_objTocList.SelectedIndex = ReportViewer.CurrentPage
            End If
        End Sub

        Private Sub TocList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles P_objTocList.SelectedIndexChanged
            If P_objTocList.SelectedIndex >= 0 AndAlso P_objTocList.SelectedIndex <> ReportViewer.CurrentPage Then
                ReportViewer.CurrentPage = P_objTocList.SelectedIndex
            End If
        End Sub

        Private Sub Toolbar_ToolClicked(ByVal tool As Tool) Handles P_objToolbar.ToolClicked
            With ReportViewer
                Select Case tool.Command
                    Case "TOC" : TableOfContents.Pane.Visible = Not TableOfContents.Pane.Visible
                    Case "PRINT" : If P_objDocument IsNot Nothing Then P_objDocument.Print(True, True)
                    Case "FIRST" : .CurrentPage = 0
                    Case "LAST" : .CurrentPage = PageCount - 1
                    Case "PREV" : .CurrentPage -= 1
                    Case "NEXT" : .CurrentPage += 1
                    Case "ZOOMIN" : .Zoom = Math.Min(.Zoom * 1.25F, 4.0F) : ShowPage()
                    Case "ZOOMOUT" : .Zoom = Math.Max(.Zoom / 1.25F, 0.25F) : ShowPage()
                End Select
            End With
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
        End Sub

        ''' <summary>Draws one page on white paper.</summary>
        Private Class PageCanvas
            Inherits Control

            Friend Page As Global.DataDynamics.ActiveReports.Document.Page
            Friend Zoom As Single = 1.0F

            Public Sub New()
                SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
                BackColor = Color.White
            End Sub

            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                MyBase.OnPaint(e)
                If Page Is Nothing Then Return
                e.Graphics.PageUnit = GraphicsUnit.Pixel
                Page.Draw(e.Graphics, e.Graphics.DpiX * Zoom)
            End Sub
        End Class
    End Class

End Namespace
