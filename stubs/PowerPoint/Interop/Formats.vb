' Stand-in for PowerPoint's fill, line and colour formats (Microsoft.Office.Interop.PowerPoint) and
' for Office's theme colours and picture crop (Microsoft.Office.Core), kept in memory.

Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>A colour: an RGB value (red in the low byte, as Office stores it) or a theme colour, with its tint and brightness.</summary>
    Public Class ColorFormat
        Private mRgb As Integer
        Private mTheme As MsoThemeColorIndex = MsoThemeColorIndex.msoNotThemeColor

        Friend Sub New()
        End Sub

        Friend Sub New(rgb As Integer)
            mRgb = rgb
        End Sub

        ''' <summary>A colour kept elsewhere (a text range's characters): RGB reads and writes through these.</summary>
        Friend Sub New(getRgb As Func(Of Integer), setRgb As Action(Of Integer))
            mGetRgb = getRgb
            mSetRgb = setRgb
        End Sub

        Private ReadOnly mGetRgb As Func(Of Integer)
        Private ReadOnly mSetRgb As Action(Of Integer)

        ''' <summary>Setting an RGB value drops the theme colour and its brightness.</summary>
        Public Property RGB As Integer
            Get
                If mGetRgb IsNot Nothing Then Return mGetRgb()
                Return mRgb
            End Get
            Set(value As Integer)
                If mSetRgb IsNot Nothing Then mSetRgb(value)
                mRgb = value
                mTheme = MsoThemeColorIndex.msoNotThemeColor
                Brightness = 0
                TintAndShade = 0
            End Set
        End Property

        ''' <summary>Setting a theme colour takes its RGB value from the theme.</summary>
        Public Property ObjectThemeColor As MsoThemeColorIndex
            Get
                Return mTheme
            End Get
            Set(value As MsoThemeColorIndex)
                mTheme = value
                mRgb = OfficeTheme.Rgb(value)
            End Set
        End Property

        Public Property TintAndShade As Single

        Public Property Brightness As Single

        Friend Sub CopyFrom(other As ColorFormat)
            mRgb = other.RGB
            mTheme = other.mTheme
            TintAndShade = other.TintAndShade
            Brightness = other.Brightness
        End Sub

        Friend Function Clone() As ColorFormat
            Dim c As New ColorFormat()
            c.CopyFrom(Me)
            Return c
        End Function
    End Class

    ''' <summary>A shape's fill: visibility, colours, transparency, solid or two-colour gradient.</summary>
    Public Class FillFormat
        Private ReadOnly mFore As ColorFormat
        Private ReadOnly mBack As New ColorFormat(OfficeTheme.Rgb(MsoThemeColorIndex.msoThemeColorBackground1))

        Friend Sub New(visible As Boolean, rgb As Integer)
            Me.Visible = If(visible, MsoTriState.msoTrue, MsoTriState.msoFalse)
            mFore = New ColorFormat(rgb)
        End Sub

        Public Property Visible As MsoTriState

        ''' <summary>The fill colour; assigning another ColorFormat copies its colour.</summary>
        Public Property ForeColor As ColorFormat
            Get
                Return mFore
            End Get
            Set(value As ColorFormat)
                mFore.CopyFrom(value)
            End Set
        End Property

        Public ReadOnly Property BackColor As ColorFormat
            Get
                Return mBack
            End Get
        End Property

        Public Property Transparency As Single

        ''' <summary>The gradient style, or 0 for a solid fill.</summary>
        Friend Property GradientStyle As MsoGradientStyle

        Public Sub Solid()
            Visible = MsoTriState.msoTrue
            GradientStyle = 0
        End Sub

        Public Sub TwoColorGradient(Style As MsoGradientStyle, [Variant] As Integer)
            Visible = MsoTriState.msoTrue
            GradientStyle = Style
        End Sub

        Friend Function Clone() As FillFormat
            Dim c As New FillFormat(False, 0)
            c.Visible = Visible
            c.mFore.CopyFrom(mFore)
            c.mBack.CopyFrom(mBack)
            c.Transparency = Transparency
            c.GradientStyle = GradientStyle
            Return c
        End Function
    End Class

    ''' <summary>A shape's outline: visibility, colour, dash style and weight.</summary>
    Public Class LineFormat
        Private ReadOnly mFore As ColorFormat

        Friend Sub New(visible As Boolean, rgb As Integer, weight As Single)
            Me.Visible = If(visible, MsoTriState.msoTrue, MsoTriState.msoFalse)
            mFore = New ColorFormat(rgb)
            Me.Weight = weight
        End Sub

        Public Property Visible As MsoTriState

        ''' <summary>The line colour; assigning another ColorFormat copies its colour.</summary>
        Public Property ForeColor As ColorFormat
            Get
                Return mFore
            End Get
            Set(value As ColorFormat)
                mFore.CopyFrom(value)
            End Set
        End Property

        Public Property DashStyle As MsoLineDashStyle = MsoLineDashStyle.msoLineSolid

        Public Property Weight As Single

        Friend Function Clone() As LineFormat
            Dim c As New LineFormat(False, 0, Weight)
            c.Visible = Visible
            c.mFore.CopyFrom(mFore)
            c.DashStyle = DashStyle
            Return c
        End Function
    End Class

End Namespace

Namespace Microsoft.Office.Core

    ''' <summary>The fixed Office-like theme the stand-ins use: RGB values (red in the low byte) of its colours.</summary>
    Friend Module OfficeTheme
        ''' <summary>Office's RGB value (red in the low byte) of a colour written RRGGBB.</summary>
        Friend Function FromRrggbb(hex As Integer) As Integer
            Return ((hex >> 16) And &HFF) Or (hex And &HFF00) Or ((hex And &HFF) << 16)
        End Function

        Friend Function Rgb(index As MsoThemeColorIndex) As Integer
            Select Case index
                Case MsoThemeColorIndex.msoThemeColorDark1, MsoThemeColorIndex.msoThemeColorText1 : Return FromRrggbb(&H0)
                Case MsoThemeColorIndex.msoThemeColorBackground1 : Return FromRrggbb(&HFFFFFF)
                Case MsoThemeColorIndex.msoThemeColorText2 : Return FromRrggbb(&H44546A)
                Case MsoThemeColorIndex.msoThemeColorAccent1 : Return FromRrggbb(&H4472C4)
                Case MsoThemeColorIndex.msoThemeColorAccent2 : Return FromRrggbb(&HED7D31)
                Case MsoThemeColorIndex.msoThemeColorAccent3 : Return FromRrggbb(&HA5A5A5)
                Case MsoThemeColorIndex.msoThemeColorAccent4 : Return FromRrggbb(&HFFC000)
                Case MsoThemeColorIndex.msoThemeColorAccent5 : Return FromRrggbb(&H5B9BD5)
                Case MsoThemeColorIndex.msoThemeColorAccent6 : Return FromRrggbb(&H70AD47)
                Case Else : Return 0
            End Select
        End Function
    End Module

    ''' <summary>A slide's theme colours.</summary>
    Public Class ThemeColorScheme
        ''' <summary>The colour of a slot (the accent slots share their numbers with the theme colours').</summary>
        Public Function Colors(Index As MsoThemeColorSchemeIndex) As ThemeColor
            Return New ThemeColor(OfficeTheme.Rgb(CType(Index, MsoThemeColorIndex)))
        End Function
    End Class

    ''' <summary>One theme colour.</summary>
    Public Class ThemeColor
        Private ReadOnly mRgb As Integer

        Friend Sub New(rgb As Integer)
            mRgb = rgb
        End Sub

        Public ReadOnly Property RGB As Integer
            Get
                Return mRgb
            End Get
        End Property
    End Class

    ''' <summary>The size of a picture inside its (possibly cropped) frame.</summary>
    Public Class Crop
        Public Property PictureWidth As Single
        Public Property PictureHeight As Single
    End Class

End Namespace
