' Stand-in for the DevExpress WinForms suite: the ribbon is a tool strip of its items' captions.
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
        Inherits Component
        Public Property Caption As String
        Public Property Id As Integer
        Public Property Name As String
        Public Property RibbonStyle As Ribbon.RibbonItemStyles
        ''' <summary>
        ''' Images set here are never shown on the buttons in this stub, unlike DevExpress, which
        ''' draws them on the item.
        ''' </summary>
        Public ReadOnly Property ImageOptions As New ImageOptions
        Public Event ItemClick As ItemClickEventHandler

        Friend Overridable Sub OnClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class BarCheckItem
        Inherits BarItem
        Private m_checked As Boolean
        Public Event CheckedChanged As ItemClickEventHandler

        Public Property Checked As Boolean
            Get
                Return m_checked
            End Get
            Set(value As Boolean)
                If value <> m_checked Then
                    m_checked = value
                    RaiseEvent CheckedChanged(Me, New ItemClickEventArgs(Me))
                End If
            End Set
        End Property

        Friend Overrides Sub OnClick()
            Checked = Not Checked
            MyBase.OnClick()
        End Sub
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem

        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
    End Class
End Namespace

Namespace DevExpress.XtraBars.Ribbon
    Public Enum RibbonControlStyle
        [Default]
        Office2010
    End Enum

    Public Enum RibbonQuickAccessToolbarLocation
        [Default]
        Hidden
    End Enum

    Public Enum RibbonItemStyles
        [Default]
        SmallWithText
    End Enum

    Public Class RibbonItemLinkCollection
        Inherits List(Of BarItem)

        ''' <summary>
        ''' beginGroup is ignored in this stub, so no separator precedes the item, unlike
        ''' DevExpress, where it starts a new group of links.
        ''' </summary>
        Public Overloads Sub Add(item As BarItem, beginGroup As Boolean)
            Add(item)
        End Sub
    End Class

    Public Class RibbonPageGroup
        Inherits Component
        Public Property Name As String
        Public Property Text As String
        Public Property CaptionButtonVisible As DefaultBoolean
        Public ReadOnly Property ItemLinks As New RibbonItemLinkCollection
    End Class

    Public Class RibbonPage
        Inherits Component
        Public Property Name As String
        Public Property Text As String
        Public ReadOnly Property Groups As New List(Of RibbonPageGroup)
    End Class

    ''' <summary>Shows each page's groups, separated, with a button for each item link.</summary>
    Public Class RibbonControl
        Inherits ToolStrip
        Implements ISupportInitialize
        Public Property ApplicationButtonText As String
        ''' <summary>
        ''' These two items are never placed on the strip in this stub.
        ''' </summary>
        Public ReadOnly Property ExpandCollapseItem As New BarButtonItem
        Public ReadOnly Property SearchEditItem As New BarButtonItem
        Public Shadows ReadOnly Property Items As New List(Of BarItem)
        Public ReadOnly Property Pages As New List(Of RibbonPage)
        Public Property MaxItemId As Integer
        Public Property RibbonStyle As RibbonControlStyle
        Public Property ShowApplicationButton As DefaultBoolean
        Public Property StatusBar As RibbonStatusBar
        Public Property ToolbarLocation As RibbonQuickAccessToolbarLocation

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            MyBase.Items.Clear()
            For Each page In Pages
                For Each group In page.Groups
                    If MyBase.Items.Count > 0 Then MyBase.Items.Add(New ToolStripSeparator)
                    For Each item In group.ItemLinks
                        MyBase.Items.Add(CreateButton(item))
                    Next
                Next
            Next
        End Sub

        Private Shared Function CreateButton(item As BarItem) As ToolStripItem
            Dim subItem = TryCast(item, BarSubItem)
            If subItem IsNot Nothing Then
                Dim dropDown As New ToolStripDropDownButton(item.Caption)
                For Each link In subItem.LinksPersistInfo
                    Dim linked = link.Item
                    dropDown.DropDownItems.Add(linked.Caption, Nothing, Sub() linked.OnClick())
                Next
                Return dropDown
            End If
            Dim button As New ToolStripButton(item.Caption)
            AddHandler button.Click, Sub() item.OnClick()
            Dim checkItem = TryCast(item, BarCheckItem)
            If checkItem IsNot Nothing Then AddHandler checkItem.CheckedChanged, Sub() button.Checked = checkItem.Checked
            Return button
        End Function
    End Class

    Public Class RibbonStatusBar
        Inherits StatusStrip
        Public Property Ribbon As RibbonControl
    End Class

    Public Class RibbonForm
        Inherits XtraEditors.XtraForm
        Public Property Ribbon As RibbonControl
        Public Property StatusBar As RibbonStatusBar
    End Class
End Namespace
