' Stands in for DataDynamics.ActiveReports.Toolbar: the report viewer's toolbar, its tools (buttons)
' and the click event arguments, drawn with a WinForms ToolStrip.
Imports System.Collections.ObjectModel
Imports System.Windows.Forms

Namespace Global.DataDynamics.ActiveReports.Toolbar

    Public Enum ButtonStyle
        Text
        TextAndIcon
    End Enum

    ''' <summary>A toolbar entry; Id tells the entries apart in ToolClick.</summary>
    Public Class Tool
        Public Property Caption As String = ""
        Public Property ToolTip As String = ""
        ''' <summary>Kept only: the stand-in has no icon images, so tools show their caption.</summary>
        Public Property ImageIndex As Integer = -1
        Public Property Id As Long
        ''' <summary>What the viewer itself does on a click of its own tools ("" for none).</summary>
        Friend Property Command As String = ""
    End Class

    Public Class Button
        Inherits Tool

        Public Property ButtonStyle As ButtonStyle = ButtonStyle.TextAndIcon
    End Class

    ''' <summary>A divider between groups of tools.</summary>
    Friend Class Separator
        Inherits Tool
    End Class

    Public Class ToolClickEventArgs
        Inherits EventArgs

        Public ReadOnly Property Tool As Tool

        Public Sub New(ByVal tool As Tool)
            Me.Tool = tool
        End Sub
    End Class

    ''' <summary>The tools in toolbar order; every change redraws the toolbar.</summary>
    Public Class ToolsCollection
        Inherits Collection(Of Tool)

        Friend Event Changed As EventHandler

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Tool)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Tool)
            MyBase.SetItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class Toolbar
        Private WithEvents P_objTools As New ToolsCollection

        Friend ReadOnly Property Strip As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
        Friend Event ToolClicked(ByVal tool As Tool)

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return P_objTools
            End Get
        End Property

        Public Property Font As Font
            Get
                Return Strip.Font
            End Get
            Set(ByVal value As Font)
                Strip.Font = value
            End Set
        End Property

        Private Sub Tools_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles P_objTools.Changed
            Strip.Items.Clear()
            For Each objTool As Tool In P_objTools
                If TypeOf objTool Is Separator Then
                    Strip.Items.Add(New ToolStripSeparator())
                    Continue For
                End If
                Dim objItem As New ToolStripButton(objTool.Caption) With {.ToolTipText = objTool.ToolTip, .Tag = objTool}
                Dim objButton As Button = TryCast(objTool, Button)
                objItem.DisplayStyle = If(objButton IsNot Nothing AndAlso objButton.ButtonStyle = ButtonStyle.Text,
                                          ToolStripItemDisplayStyle.Text, ToolStripItemDisplayStyle.ImageAndText)
                AddHandler objItem.Click, Sub(s As Object, a As EventArgs) RaiseEvent ToolClicked(DirectCast(DirectCast(s, ToolStripItem).Tag, Tool))
                Strip.Items.Add(objItem)
            Next
        End Sub
    End Class

End Namespace
