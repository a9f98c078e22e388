' Stand-in for the DevExpress bars and ribbon (DevExpress.XtraBars), which can't be had here: the members
' that frmMain uses, shown with plain Windows Forms tool strips. Each place that shows a bar item gets a
' tool strip item of its own; a click on it raises the bar item's ItemClick.
Namespace DevExpress.XtraBars

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class ItemClickEventArgs
        Inherits EventArgs

        Public ReadOnly Property Item As BarItem

        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class BarItem
        Private ReadOnly links As New List(Of ToolStripItem)
        Private _caption As String

        ''' <summary>
        ''' Description and Glyph are copied onto a link only when it is made in Show, so later
        ''' changes never reach shown links the way Caption does; in DevExpress a changed bar item
        ''' property shows on its links.
        ''' </summary>
        Public Property Description As String
        Public Property Id As Integer
        Public Property Name As String
        Public Property Glyph As Image
        Public Property LargeGlyph As Image
        Public Event ItemClick As ItemClickEventHandler

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                For Each link In links
                    link.Text = value
                Next
            End Set
        End Property

        Public Sub PerformClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub

        Friend Function Show(inMenu As Boolean) As ToolStripItem
            Dim link = CreateLink(inMenu)
            link.Text = Caption
            link.ToolTipText = Description
            link.Image = Glyph
            links.Add(link)
            Return link
        End Function

        Protected Overridable Function CreateLink(inMenu As Boolean) As ToolStripItem
            Dim link As ToolStripItem = If(inMenu, New ToolStripMenuItem(), CType(New ToolStripButton(), ToolStripItem))
            AddHandler link.Click, Sub() PerformClick()
            Return link
        End Function
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class BarSubItem
        Inherits BarItem

        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)

        Protected Overrides Function CreateLink(inMenu As Boolean) As ToolStripItem
            Dim menu As ToolStripDropDownItem = If(inMenu, New ToolStripMenuItem(), CType(New ToolStripDropDownButton(), ToolStripDropDownItem))
            For Each info In LinksPersistInfo
                menu.DropDownItems.Add(info.Item.Show(True))
            Next
            Return menu
        End Function
    End Class

    Public Class BarStaticItem
        Inherits BarItem

        ''' <summary>
        ''' TextAlignment is stored but never applied to the status label here, unlike DevExpress,
        ''' where it aligns the static item's text.
        ''' </summary>
        Public Property TextAlignment As StringAlignment

        Protected Overrides Function CreateLink(inMenu As Boolean) As ToolStripItem
            Return New ToolStripStatusLabel()
        End Function
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem

        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class BarItemLinkCollection
        Inherits List(Of BarItem)

        ''' <summary>
        ''' beginGroup is ignored in this stub, unlike DevExpress, where it starts a new group with
        ''' a separator before the link.
        ''' </summary>
        Public Overloads Sub Add(item As BarItem, beginGroup As Boolean)
            Add(item)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraBars.Ribbon

    Public Enum RibbonControlStyle
        [Default]
        Office2013
    End Enum

    Public Enum RibbonQuickAccessToolbarLocation
        [Default]
        Hidden
    End Enum

    ''' <summary>
    ''' Docked at the top: the application button, whose drop-down is the application menu, then each
    ''' group of the pages as its caption and its buttons. It fills its status bar too.
    ''' </summary>
    Public Class RibbonControl
        Inherits ToolStrip
        Implements ISupportInitialize

        Public Property ApplicationButtonDropDownControl As ApplicationMenu
        Public ReadOnly Property ExpandCollapseItem As New BarButtonItem
        Public Property Images As Object
        Public Shadows ReadOnly Property Items As New List(Of BarItem)
        Public Property MaxItemId As Integer
        Public ReadOnly Property Pages As New List(Of RibbonPage)
        Public Property RibbonStyle As RibbonControlStyle
        Public Property StatusBar As RibbonStatusBar
        ''' <summary>
        ''' EndInit never shows this toolbar's links, unlike DevExpress, which shows the quick
        ''' access toolbar unless ToolbarLocation is Hidden.
        ''' </summary>
        Public ReadOnly Property Toolbar As New RibbonQuickAccessToolbar
        Public Property ToolbarLocation As RibbonQuickAccessToolbarLocation

        Public Sub New()
            MyBase.New()
            LayoutStyle = ToolStripLayoutStyle.Flow
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Dim applicationButton As New ToolStripDropDownButton("File")
            For Each item In ApplicationButtonDropDownControl.ItemLinks
                applicationButton.DropDownItems.Add(item.Show(True))
            Next
            MyBase.Items.Add(applicationButton)
            For Each page In Pages
                For Each group In page.Groups
                    MyBase.Items.Add(New ToolStripSeparator())
                    MyBase.Items.Add(New ToolStripLabel(group.Text) With {.Font = New Font(Font, FontStyle.Bold)})
                    For Each item In group.ItemLinks
                        MyBase.Items.Add(item.Show(False))
                    Next
                Next
            Next
            For Each item In StatusBar.ItemLinks
                StatusBar.Items.Add(item.Show(False))
            Next
        End Sub
    End Class

    Public Class RibbonQuickAccessToolbar
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
    End Class

    Public Class ApplicationMenu
        Inherits Component
        Implements ISupportInitialize

        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public Property Name As String
        Public Property Ribbon As RibbonControl

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RibbonPage
        Public ReadOnly Property Groups As New List(Of RibbonPageGroup)
        Public Property Name As String
        Public Property Text As String
    End Class

    Public Class RibbonPageGroup
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public Property Name As String
        Public Property Text As String
        Public Property ShowCaptionButton As Boolean
        Public Property AllowTextClipping As Boolean
    End Class

    Public Class RibbonStatusBar
        Inherits StatusStrip

        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public Property Ribbon As RibbonControl
    End Class
End Namespace
