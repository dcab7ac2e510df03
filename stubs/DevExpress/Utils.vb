' Stand-in for the DevExpress WinForms suite, which no package registry serves: only the types and
' members that PosUtilities uses, each built on a plain Windows Forms control.
Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
    End Class

    Public Class AppearanceObject
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property ForeColor As Color
        Public Property GradientMode As Drawing2D.LinearGradientMode
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions
    End Class

    ''' <summary>The image settings of items, buttons, pages and forms.</summary>
    Public Class ImageOptions
        Public Property SvgImage As Svg.SvgImage
        Public Property SvgImageSize As Size
        Public Property Icon As Icon
    End Class
End Namespace

Namespace DevExpress.Utils.Svg
    Public Class SvgImage
    End Class

    Public Class SvgPalette
        Public Property Name As String
    End Class
End Namespace

Namespace DevExpress.Skins
    Public Class SvgPaletteDictionary
        Public ReadOnly Property Keys As New List(Of Svg.SvgPalette)
        Public ReadOnly Property Count As Integer
            Get
                Return Keys.Count
            End Get
        End Property
    End Class

    Public Class Skin
        Public ReadOnly Property CustomSvgPalettes As New SvgPaletteDictionary
    End Class

    Public Class SkinContainer
        Public ReadOnly Property SkinName As String
        Public ReadOnly Property CommonSkin As New Skin

        Friend Sub New(skinName As String, ParamArray paletteNames As String())
            Me.SkinName = skinName
            For Each paletteName In paletteNames
                CommonSkin.CustomSvgPalettes.Keys.Add(New Svg.SvgPalette With {.Name = paletteName})
            Next
        End Sub
    End Class

    Public Class SkinContainerCollection
        Inherits List(Of SkinContainer)
    End Class

    ''' <summary>The stand-in's own few skins. Nothing is painted with them.</summary>
    Public Class SkinManager
        Private Shared m_allowFormSkins As Boolean
        Public Shared ReadOnly Property [Default] As New SkinManager
        Public ReadOnly Property Skins As New SkinContainerCollection From {
            New SkinContainer("Basic"), New SkinContainer("Bezier", "Dark", "Light"), New SkinContainer("Flat")}

        Public Shared ReadOnly Property AllowFormSkins As Boolean
            Get
                Return m_allowFormSkins
            End Get
        End Property

        Public Shared Sub EnableFormSkins()
            m_allowFormSkins = True
        End Sub

        Public Shared Sub DisableFormSkins()
            m_allowFormSkins = False
        End Sub
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    ''' <summary>Keeps the skin and palette last set.</summary>
    Public Class UserLookAndFeel
        Private m_skinName As String = "Basic"
        Private m_paletteName As String = ""
        Public Shared ReadOnly Property [Default] As New UserLookAndFeel

        Public ReadOnly Property SkinName As String
            Get
                Return m_skinName
            End Get
        End Property

        Public ReadOnly Property ActiveSvgPaletteName As String
            Get
                Return m_paletteName
            End Get
        End Property

        ''' <summary>
        ''' This stub only records the two names and changes no control, while the real DevExpress
        ''' method applies the chosen skin and palette to skinned controls and raises the
        ''' look-and-feel's StyleChanged event.
        ''' </summary>
        Public Sub SetSkinStyle(skinName As String, Optional paletteName As String = "")
            m_skinName = skinName
            m_paletteName = paletteName
        End Sub
    End Class
End Namespace
