Imports Microsoft.Office.Core
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

''' <summary>
''' Holds one text box style and one table style. Both are built with their defaults, so each
''' property holds a value as soon as an instance exists.
''' </summary>
Public Class ShapeStyleParameters

    Public Property ShapeTableStyle As ShapeTableStyleParameters
    Public Property TextBoxStyle As StandardTextBoxParameters

    Public Sub New()

        Me.TextBoxStyle = New StandardTextBoxParameters()
        Me.ShapeTableStyle = New ShapeTableStyleParameters()

    End Sub

#Region "StandardTextBoxParameters"
    ''' <summary>
    ''' Default look for a plain text box. The enum types come from Office Core because TextFrame2
    ''' and its text range use the Core enums, not the PowerPoint ones.
    ''' </summary>
    Public Class StandardTextBoxParameters

        Public Property BodyFontName As String
        Public Property HeadersFontName As String
        Public Property AccentFontName As String
        Public Property FontSize As Integer
        Public Property FontColor As Microsoft.Office.Core.MsoThemeColorIndex

        Public Property LineWeight As Integer
        Public Property LineVisibilty As Microsoft.Office.Core.MsoTriState
        Public Property LineDashStyle As Microsoft.Office.Core.MsoLineDashStyle
        Public Property LineThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property FillVisibility As Microsoft.Office.Core.MsoTriState
        Public Property FillThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property FillBrightness As Double

        Public Property TextAlign As Microsoft.Office.Core.MsoParagraphAlignment
        Public Property TextVerticalAnchor As Microsoft.Office.Core.MsoVerticalAnchor
        Public Property FitToText As Microsoft.Office.Core.MsoAutoSize
        Public Property TopMargin As Integer
        Public Property RightMargin As Integer
        Public Property BottomMargin As Integer
        Public Property LeftMargin As Integer

        Public Sub New()
            RestoreDefaults()
        End Sub
        ''' <summary>
        ''' Overwrites every property, so calling it discards all customisation. The constructor
        ''' uses it so a new instance starts from the same values.
        ''' </summary>
        Public Sub RestoreDefaults()

            ' These are theme font references rather than fixed face names, so text follows the
            ' presentation's theme fonts.
            Me.BodyFontName = "+mn-lt"
            Me.HeadersFontName = "+mj-lt"
            Me.AccentFontName = "+mj-lt"

            Me.FontSize = 12
            Me.FontColor = MsoThemeColorIndex.msoThemeColorText1

            Me.LineWeight = 1
            Me.LineVisibilty = MsoTriState.msoFalse
            Me.LineDashStyle = MsoLineDashStyle.msoLineSolid
            Me.LineThemeColor = MsoThemeColorIndex.msoThemeColorText2
            Me.FillVisibility = MsoTriState.msoFalse
            Me.FillThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
            Me.FillBrightness = 0

            Me.TextAlign = MsoParagraphAlignment.msoAlignLeft
            Me.TextVerticalAnchor = MsoVerticalAnchor.msoAnchorTop
            Me.FitToText = MsoAutoSize.msoAutoSizeShapeToFitText
            ' Margins are in points and go to the four sides of the text frame.
            Me.TopMargin = 3
            Me.RightMargin = 3
            Me.BottomMargin = 3
            Me.LeftMargin = 3

        End Sub
        ''' <summary>
        ''' Applies fill, outline and text formatting. The autofit argument decides sizing: msoFalse
        ''' turns auto-size off, msoTrue fits the shape to its text, and any other value, including
        ''' the default msoTriStateMixed, uses FitToText.
        ''' </summary>
        Public Sub StyleStandardTextBox(ByVal shp As PowerPoint.Shape, _
                                        Optional ByVal autofit As MsoTriState = MsoTriState.msoTriStateMixed)
            With shp.Fill

                .ForeColor.ObjectThemeColor = Me.FillThemeColor
                ' Clears any tint left from earlier formatting so only FillBrightness shifts the
                ' theme colour. Brightness runs from -1 (darker) through 0 to 1 (lighter).
                .ForeColor.TintAndShade = 0#
                .ForeColor.Brightness = Me.FillBrightness
                .Transparency = 0#
                ' The fill colour is written even when FillVisibility is msoFalse, so the colour
                ' is already in place on the hidden fill.
                .Visible = Me.FillVisibility
                .Solid()

            End With

            With shp.Line

                .ForeColor.ObjectThemeColor = Me.LineThemeColor
                .DashStyle = Me.LineDashStyle
                .Weight = Me.LineWeight
                .Visible = Me.LineVisibilty

            End With

            ' Text settings are applied only when the shape reports a text frame. For other shapes
            ' only fill and outline change.
            If shp.HasTextFrame Then

                With shp.TextFrame2

                    ' Alignment
                    .TextRange.ParagraphFormat.Alignment = Me.TextAlign

                    ' Word Wrap
                    .WordWrap = MsoTriState.msoTrue

                    ' Vertical alignment
                    .VerticalAnchor = Me.TextVerticalAnchor

                    ' set font name
                    .TextRange.Font.Name = Me.BodyFontName

                    ' set font size
                    .TextRange.Font.Size = Me.FontSize

                    ' set font color
                    .TextRange.Font.Fill.ForeColor.ObjectThemeColor = Me.FontColor
                    ' Makes the text fully opaque so an earlier transparency does not carry over
                    ' with the new theme colour.
                    .TextRange.Font.Fill.Transparency = 0
                    .TextRange.Font.Fill.Solid()

                    'set margins
                    .MarginBottom = BottomMargin
                    .MarginTop = TopMargin
                    .MarginLeft = LeftMargin
                    .MarginRight = RightMargin

                    'set autosize of the text frame
                    If autofit = MsoTriState.msoFalse Then

                        .AutoSize = MsoAutoSize.msoAutoSizeNone

                    ElseIf autofit = MsoTriState.msoTrue Then

                        .AutoSize = MsoAutoSize.msoAutoSizeShapeToFitText

                    Else

                        .AutoSize = Me.FitToText

                    End If
                End With

            End If

        End Sub

    End Class
#End Region

#Region "ShapeTableStyleParameters"
    ''' <summary>
    ''' Default look for table parts drawn as separate shapes: body cells, column headers, row
    ''' headers and separator lines.
    ''' </summary>
    Public Class ShapeTableStyleParameters

        Public Property cellExternalMargin As Double
        Public Property cellInternalMargin As Double
        Public Property separatorLineWeight As Integer
        Public Property SeparatorLineDashStyle As Microsoft.Office.Core.MsoLineDashStyle
        Public Property separatorLineThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property separatorLineBrightness As Double

        Public Property def_col_HeaderLineWeight As Integer
        Public Property def_col_HeaderLineVisibilty As Microsoft.Office.Core.MsoTriState
        Public Property def_col_HeaderLineDashStyle As Microsoft.Office.Core.MsoLineDashStyle
        Public Property def_col_HeaderLineThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property def_col_HeaderFillVisible As Microsoft.Office.Core.MsoTriState
        Public Property def_col_HeaderFillThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property def_col_HeaderFillBrightness As Double

        Public Property def_col_HeaderTextAlign As Microsoft.Office.Core.MsoParagraphAlignment
        Public Property def_col_HeaderTextVerticalAnchor As Microsoft.Office.Core.MsoVerticalAnchor
        Public Property def_col_HeaderFontThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property def_col_HeaderFontBold As Microsoft.Office.Core.MsoTriState
        Public Property def_col_HeaderAutosize As Microsoft.Office.Core.MsoAutoSize

        Public Property rowHeaderSeparatorLineVisibility As Microsoft.Office.Core.MsoTriState
        Public Property rowHeaderSeparatorLineDashStyle As Microsoft.Office.Core.MsoLineDashStyle
        Public Property rowHeaderSeparatorLineThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property rowHeaderSeparatorLineBrightness As Double

        Public Property abc_row_HeaderLineWeight As Integer
        Public Property abc_row_HeaderLineVisibilty As Microsoft.Office.Core.MsoTriState
        Public Property abc_row_HeaderLineDashStyle As Microsoft.Office.Core.MsoLineDashStyle
        Public Property abc_row_HeaderLineThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property abc_row_HeaderFillVisible As Microsoft.Office.Core.MsoTriState
        Public Property abc_row_HeaderFillThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property abc_row_HeaderFillBrightness As Double

        Public Property abc_row_HeaderTextAlign As Microsoft.Office.Core.MsoParagraphAlignment
        Public Property abc_row_HeaderTextVerticalAnchor As Microsoft.Office.Core.MsoVerticalAnchor
        Public Property abc_row_HeaderFontThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property abc_row_HeaderFontBold As Microsoft.Office.Core.MsoTriState

        Public Property cellBorder As Microsoft.Office.Core.MsoTriState

        ''' <summary>
        ''' Starts from the defaults so every style method has values even when nothing is
        ''' customised.
        ''' </summary>
        Public Sub New()
            RestoreDefaultParameters()
        End Sub

        Public Sub RestoreDefaultParameters()

            Me.cellExternalMargin = 2.5
            Me.cellInternalMargin = 2.8
            Me.separatorLineWeight = 1
            Me.SeparatorLineDashStyle = MsoLineDashStyle.msoLineDash
            Me.separatorLineThemeColor = MsoThemeColorIndex.msoThemeColorDark1
            Me.separatorLineBrightness = 0.4

            Me.def_col_HeaderLineWeight = 0
            Me.def_col_HeaderLineVisibilty = MsoTriState.msoFalse
            Me.def_col_HeaderLineDashStyle = MsoLineDashStyle.msoLineSolid
            Me.def_col_HeaderLineThemeColor = MsoThemeColorIndex.msoThemeColorText2
            Me.def_col_HeaderFillVisible = MsoTriState.msoFalse
            Me.def_col_HeaderFillThemeColor = MsoThemeColorIndex.msoThemeColorText1
            Me.def_col_HeaderFillBrightness = 0
            Me.def_col_HeaderTextAlign = MsoParagraphAlignment.msoAlignCenter
            Me.def_col_HeaderTextVerticalAnchor = MsoVerticalAnchor.msoAnchorBottom
            Me.def_col_HeaderFontThemeColor = MsoThemeColorIndex.msoThemeColorText2
            Me.def_col_HeaderFontBold = MsoTriState.msoTrue
            Me.def_col_HeaderAutosize = MsoAutoSize.msoAutoSizeShapeToFitText

            Me.rowHeaderSeparatorLineDashStyle = MsoLineDashStyle.msoLineSolid
            Me.rowHeaderSeparatorLineThemeColor = MsoThemeColorIndex.msoThemeColorText2
            Me.rowHeaderSeparatorLineBrightness = 0
            Me.rowHeaderSeparatorLineVisibility = MsoTriState.msoTrue

            Me.abc_row_HeaderLineWeight = 0
            Me.abc_row_HeaderLineVisibilty = MsoTriState.msoFalse
            Me.abc_row_HeaderLineDashStyle = MsoLineDashStyle.msoLineSolid
            Me.abc_row_HeaderLineThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
            Me.abc_row_HeaderFillVisible = MsoTriState.msoTrue
            Me.abc_row_HeaderFillThemeColor = MsoThemeColorIndex.msoThemeColorText2
            Me.abc_row_HeaderFillBrightness = 0
            Me.abc_row_HeaderTextAlign = MsoParagraphAlignment.msoAlignLeft
            Me.abc_row_HeaderTextVerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle
            Me.abc_row_HeaderFontThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
            Me.abc_row_HeaderFontBold = MsoTriState.msoTrue

            Me.cellBorder = MsoTriState.msoFalse

        End Sub

        ''' <summary>
        ''' Each call builds a fresh StandardTextBoxParameters, so cells always get the text box
        ''' defaults, not the values held in ShapeStyleParameters.TextBoxStyle. Auto-size is off, so
        ''' cells keep the size they were given.
        ''' </summary>
        Public Sub StyleCell(ByVal shp As PowerPoint.Shape)

            'shape default cell style

            Dim shpstyleparams As New StandardTextBoxParameters
            shpstyleparams.StyleStandardTextBox(shp, MsoTriState.msoFalse)
            With shp
                ' Must come after the base styling, which has just set line visibility from the
                ' text box defaults.
                .Line.Visible = Me.cellBorder
            End With

        End Sub

        ''' <summary>
        ''' Starts from the cell base style, then overrides outline, fill and text. AutoSize is set
        ''' again at the end, replacing the msoAutoSizeNone from the base call.
        ''' </summary>
        Public Sub StyleColHeader4(ByVal shp As PowerPoint.Shape)
            Dim shpstyleparams As New StandardTextBoxParameters
            shpstyleparams.StyleStandardTextBox(shp, MsoTriState.msoFalse)
            With shp.Line
                .Weight = def_col_HeaderLineWeight
                .Visible = Me.def_col_HeaderLineVisibilty
                .DashStyle = Me.def_col_HeaderLineDashStyle
                .ForeColor.ObjectThemeColor = Me.def_col_HeaderLineThemeColor
            End With

            With shp.Fill
                ' The fill colour is written only when the fill is shown. Otherwise the colour
                ' from the base styling stays on the hidden fill.
                If Me.def_col_HeaderFillVisible = Microsoft.Office.Core.MsoTriState.msoTrue Then
                    .Visible = Me.def_col_HeaderFillVisible
                    .ForeColor.ObjectThemeColor = Me.def_col_HeaderFillThemeColor
                    .ForeColor.Brightness = Me.def_col_HeaderFillBrightness
                Else
                    .Visible = Me.def_col_HeaderFillVisible
                End If
                ' Runs in both branches, after visibility is set.
                .Solid()
            End With

            If shp.HasTextFrame Then
                With shp.TextFrame2
                    .VerticalAnchor = Me.def_col_HeaderTextVerticalAnchor
                    .TextRange.Font.Fill.ForeColor.ObjectThemeColor = Me.def_col_HeaderFontThemeColor
                    .TextRange.Font.Fill.Solid()
                    .TextRange.Font.Bold = Me.def_col_HeaderFontBold
                    .TextRange.ParagraphFormat.Alignment = Me.def_col_HeaderTextAlign
                    .AutoSize = Me.def_col_HeaderAutosize
                End With
            End If

        End Sub

        ''' <summary>
        ''' Same sequence as the column header, but AutoSize is left as the base call set it, so row
        ''' headers keep their size.
        ''' </summary>
        Public Sub StyleRowHeader5(ByVal shp As PowerPoint.Shape)

            'shape default cell style

            Dim shpstyleparams As New StandardTextBoxParameters
            shpstyleparams.StyleStandardTextBox(shp, MsoTriState.msoFalse)

            With shp.Line
                .Weight = Me.abc_row_HeaderLineWeight
                .Visible = Me.abc_row_HeaderLineVisibilty
                .DashStyle = Me.abc_row_HeaderLineDashStyle
                .ForeColor.ObjectThemeColor = Me.abc_row_HeaderLineThemeColor
            End With

            With shp.Fill
                If Me.abc_row_HeaderFillVisible = Microsoft.Office.Core.MsoTriState.msoTrue Then
                    .Visible = Me.abc_row_HeaderFillVisible
                    .ForeColor.ObjectThemeColor = Me.abc_row_HeaderFillThemeColor
                    .ForeColor.Brightness = Me.abc_row_HeaderFillBrightness
                Else
                    .Visible = Me.abc_row_HeaderFillVisible
                End If
                .Solid()
            End With

            If shp.HasTextFrame Then
                With shp.TextFrame2
                    .VerticalAnchor = Me.abc_row_HeaderTextVerticalAnchor
                    .TextRange.Font.Fill.ForeColor.ObjectThemeColor = Me.abc_row_HeaderFontThemeColor
                    .TextRange.Font.Fill.Solid()
                    .TextRange.Font.Bold = Me.abc_row_HeaderFontBold
                    .TextRange.ParagraphFormat.Alignment = Me.abc_row_HeaderTextAlign
                End With
            End If

        End Sub

        ''' <summary>
        ''' Touches only outline properties, so it also works on line shapes that have no text
        ''' frame.
        ''' </summary>
        Public Sub StyleSeparator(ByVal shp As PowerPoint.Shape)

            shp.Line.Weight = Me.separatorLineWeight
            shp.Line.ForeColor.ObjectThemeColor = Me.separatorLineThemeColor
            shp.Line.DashStyle = Me.SeparatorLineDashStyle
            ' Brightness is written after the theme colour so that it adjusts that colour. With
            ' the defaults, Dark1 is lightened by 0.4.
            shp.Line.ForeColor.Brightness = Me.separatorLineBrightness

        End Sub

        ''' <summary>
        ''' Takes its weight from separatorLineWeight, shared with StyleSeparator, but its dash
        ''' style, colour and brightness from the rowHeaderSeparator properties. By default this
        ''' gives a solid line instead of a dashed one.
        ''' </summary>
        Public Sub StyleColHeaderSeparator(ByVal shp As PowerPoint.Shape)

            shp.Line.Weight = Me.separatorLineWeight
            shp.Line.ForeColor.ObjectThemeColor = Me.rowHeaderSeparatorLineThemeColor
            shp.Line.DashStyle = Me.rowHeaderSeparatorLineDashStyle
            shp.Line.ForeColor.Brightness = Me.rowHeaderSeparatorLineBrightness

        End Sub

    End Class
#End Region

End Class
