' Stand-in for the DevExpress WinForms suite: its editors as the plain Windows Forms controls.
Namespace DevExpress.XtraEditors
    Public Enum ScrollUIMode
        [Default]
        Fluent
    End Enum

    Public Class WindowsFormsSettings
        ''' <summary>
        ''' In this stub these four settings only hold their values and change nothing on any form
        ''' or scroll bar, unlike DevExpress, where they set those globally.
        ''' </summary>
        Public Shared Property AllowRoundedWindowCorners As DefaultBoolean
        Public Shared Property ScrollUIMode As ScrollUIMode
        Public Shared Property FormThickBorder As Boolean
        Public Shared Property ThickBorderWidth As Integer
    End Class

    Public Class XtraForm
        Inherits Form
        Public ReadOnly Property Appearance As New AppearanceObject
        ''' <summary>
        ''' In this stub an icon set here does not reach the form, unlike XtraForm in DevExpress.
        ''' </summary>
        Public ReadOnly Property IconOptions As New ImageOptions
    End Class

    Public Class SimpleButton
        Inherits Button
        Public ReadOnly Property Appearance As New AppearanceObject
        ''' <summary>
        ''' In this stub an image set here is not drawn on the button, unlike SimpleButton in
        ''' DevExpress.
        ''' </summary>
        Public ReadOnly Property ImageOptions As New ImageOptions
    End Class

    Public Class ListBoxControl
        Inherits ListBox
        Implements ISupportInitialize
        Public ReadOnly Property Appearance As New AppearanceObject
        ''' <summary>
        ''' This shadows the inherited property, so setting it leaves the list box's real border
        ''' unchanged in this stub.
        ''' </summary>
        Public Shadows Property BorderStyle As BorderStyles

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CheckedListBoxControl
        Inherits CheckedListBox
        Implements ISupportInitialize
        Public Shadows Property BorderStyle As BorderStyles

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SplitGroupPanel
        Inherits Panel
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Panel1 on the left, SplitterPosition wide, a splitter, and Panel2 filling the rest.</summary>
    Public Class SplitContainerControl
        Inherits Panel
        Implements ISupportInitialize
        Public ReadOnly Property Panel1 As New SplitGroupPanel With {.Dock = DockStyle.Left}
        Public ReadOnly Property Panel2 As New SplitGroupPanel With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(Panel2)
            Controls.Add(New Splitter With {.Dock = DockStyle.Left})
            Controls.Add(Panel1)
        End Sub

        Public Property SplitterPosition As Integer
            Get
                Return Panel1.Width
            End Get
            Set(value As Integer)
                Panel1.Width = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RoundedSkinPanel
        Inherits Panel

        Public Enum RoundedBorderStyle
            [Default]
            None
        End Enum

        ''' <summary>
        ''' In this stub this value is only stored and does not change how the panel is drawn.
        ''' </summary>
        Public Shadows Property BorderStyle As RoundedBorderStyle
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum BorderStyles
        [Default]
        NoBorder
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
    End Enum

    Public Class ImageComboBoxItem
        Public Property Description As String
        Public Property Value As Object
        Public Property ImageIndex As Integer

        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Class RepositoryItem
        Inherits Component
    End Class

    ''' <summary>A PasswordChar masks the column's shown and edited text.</summary>
    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Public Property PasswordChar As Char
    End Class

    ''' <summary>The cell's editor becomes a pick-only list of Items.</summary>
    Public Class RepositoryItemComboBox
        Inherits RepositoryItem
        Public Property TextEditStyle As TextEditStyles
        Public ReadOnly Property Items As New List(Of Object)
    End Class

    ''' <summary>A cell shows its value's item description and the image at its index in SmallImages.</summary>
    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItem
        Public Property SmallImages As Object
        Public ReadOnly Property Items As New List(Of ImageComboBoxItem)
    End Class
End Namespace

Namespace DevExpress.XtraTab
    Public Class PageAppearance
        Public ReadOnly Property Header As New AppearanceObject
    End Class

    Public Class XtraTabPage
        Inherits TabPage
        Private m_pageVisible As Boolean = True
        Friend Owner As XtraTabControl
        ''' <summary>
        ''' In this stub a tab image set here is never shown in the header.
        ''' </summary>
        Public ReadOnly Property ImageOptions As New ImageOptions

        Public Property PageVisible As Boolean
            Get
                Return m_pageVisible
            End Get
            Set(value As Boolean)
                m_pageVisible = value
                If Owner IsNot Nothing Then Owner.ShowVisiblePages()
            End Set
        End Property
    End Class

    Public Class XtraTabPageCollection
        Inherits ObjectModel.Collection(Of XtraTabPage)
        Private ReadOnly m_owner As XtraTabControl

        Friend Sub New(owner As XtraTabControl)
            m_owner = owner
        End Sub

        Public Sub AddRange(pages As XtraTabPage())
            For Each page In pages
                Add(page)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As XtraTabPage)
            item.Owner = m_owner
            MyBase.InsertItem(index, item)
            m_owner.ShowVisiblePages()
        End Sub
    End Class

    ''' <summary>Shows, in order, the pages whose PageVisible is True.</summary>
    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize
        ''' <summary>
        ''' In this stub the header appearance and BorderStyle are only stored and do not change how
        ''' the tabs are drawn.
        ''' </summary>
        Public ReadOnly Property AppearancePage As New PageAppearance
        Public Property BorderStyle As BorderStyles
        Public Shadows ReadOnly Property TabPages As XtraTabPageCollection

        Public Sub New()
            TabPages = New XtraTabPageCollection(Me)
        End Sub

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If MyBase.TabPages.Contains(value) Then SelectedTab = value
            End Set
        End Property

        Friend Sub ShowVisiblePages()
            Dim selected = SelectedTab
            MyBase.TabPages.Clear()
            For Each page In TabPages
                If page.PageVisible Then MyBase.TabPages.Add(page)
            Next
            If selected IsNot Nothing AndAlso MyBase.TabPages.Contains(selected) Then SelectedTab = selected
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
