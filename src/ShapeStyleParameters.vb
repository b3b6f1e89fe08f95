' Holds style settings for PowerPoint shapes and writes them onto shapes through the Office
' interop object model. One nested class styles standard text boxes. The other styles shapes laid
' out as a table: cells, column headers, row headers and separator lines. The outer class creates
' one instance of each, so callers can read or change either group through a single object. Cell
' and header styling first runs a freshly built text-box style with its defaults over the shape,
' then overwrites line, fill and text settings with table values, so that base pass must come
' first.
Imports Microsoft.Office.Core
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

Public Class ShapeStyleParameters

    Public Property ShapeTableStyle As ShapeTableStyleParameters
    Public Property TextBoxStyle As StandardTextBoxParameters

    ''' <summary>
    ''' Both nested instances are built here, so neither property is Nothing right after
    ''' construction and each starts with its own defaults.
    ''' </summary>
    Public Sub New()

        Me.TextBoxStyle = New StandardTextBoxParameters()
        Me.ShapeTableStyle = New ShapeTableStyleParameters()

    End Sub

#Region "StandardTextBoxParameters"
    ''' <summary>
    ''' Keeps the values for a plain text box, resets them in RestoreDefaults and writes them to a
    ''' shape in StyleStandardTextBox.
    ''' </summary>
    Public Class StandardTextBoxParameters

        ''' <summary>
        ''' The "+mn-lt" and "+mj-lt" defaults are PowerPoint theme font references rather than
        ''' fixed font names, so the text follows the presentation theme's fonts.
        ''' StyleStandardTextBox reads only BodyFontName.
        ''' </summary>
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

        ''' <summary>
        ''' Defaults are loaded at construction, so a new instance can style a shape at once; the
        ''' table methods rely on this when they create one on the fly.
        ''' </summary>
        Public Sub New()
            RestoreDefaults()
        End Sub
        ''' <summary>
        ''' Overwrites every property, which discards any earlier customisation made to this
        ''' instance.
        ''' </summary>
        Public Sub RestoreDefaults()

            Me.BodyFontName = "+mn-lt"
            Me.HeadersFontName = "+mj-lt"
            Me.AccentFontName = "+mj-lt"

            Me.FontSize = 12
            Me.FontColor = MsoThemeColorIndex.msoThemeColorText1

            ' Line and fill are hidden by default, but their colour, weight and dash are still
            ' set, so switching only a visibility property to msoTrue shows a styled border or
            ' background.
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
            ' Margins are whole numbers and are assigned to the text frame's point-based margins,
            ' so 3 gives a 3-point inset on each side.
            Me.TopMargin = 3
            Me.RightMargin = 3
            Me.BottomMargin = 3
            Me.LeftMargin = 3

        End Sub
        ''' <summary>
        ''' Applies fill, then line, then text settings to shp. The autofit argument chooses the
        ''' text frame's AutoSize: msoFalse gives msoAutoSizeNone, msoTrue gives shape-to-fit-text,
        ''' and any other value, including the msoTriStateMixed default, uses the FitToText
        ''' property.
        ''' </summary>
        Public Sub StyleStandardTextBox(ByVal shp As PowerPoint.Shape, _
                                        Optional ByVal autofit As MsoTriState = MsoTriState.msoTriStateMixed)
            ' TintAndShade and Transparency are reset to 0 so earlier settings on the shape do not
            ' change the theme colour. Solid() then forces a solid fill type, and Visible decides
            ' whether the fill shows at all.
            With shp.Fill

                .ForeColor.ObjectThemeColor = Me.FillThemeColor
                .ForeColor.TintAndShade = 0#
                .ForeColor.Brightness = Me.FillBrightness
                .Transparency = 0#
                .Visible = Me.FillVisibility
                .Solid()

            End With

            ' Weight takes the integer LineWeight, so line widths here are whole points.
            With shp.Line

                .ForeColor.ObjectThemeColor = Me.LineThemeColor
                .DashStyle = Me.LineDashStyle
                .Weight = Me.LineWeight
                .Visible = Me.LineVisibilty

            End With

            ' Shapes such as lines or pictures have no text frame, and reaching TextFrame2 on them
            ' would fail. For those shapes only the fill and line changes above are applied.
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
                    ' Transparency 0 and a solid font fill make the theme text colour show fully
                    ' opaque.
                    .TextRange.Font.Fill.Transparency = 0
                    .TextRange.Font.Fill.Solid()

                    'set margins
                    .MarginBottom = BottomMargin
                    ' These use the same properties as Me.TopMargin and the others; the Me prefix
                    ' is only omitted here.
                    .MarginTop = TopMargin
                    .MarginLeft = LeftMargin
                    .MarginRight = RightMargin

                    'set autosize of the text frame
                    If autofit = MsoTriState.msoFalse Then

                        .AutoSize = MsoAutoSize.msoAutoSizeNone

                    ElseIf autofit = MsoTriState.msoTrue Then

                        .AutoSize = MsoAutoSize.msoAutoSizeShapeToFitText

                    Else

                        ' Reached for msoTriStateMixed or any other value that is neither msoTrue
                        ' nor msoFalse. With the defaults, the shape then grows or shrinks to fit
                        ' its text.
                        .AutoSize = Me.FitToText

                    End If
                End With

            End If

        End Sub

    End Class
#End Region

#Region "ShapeTableStyleParameters"
    ''' <summary>
    ''' Holds the settings for shapes that make up a table and applies them per role. The cell and
    ''' header methods start from a new StandardTextBoxParameters with its defaults. They do not use
    ''' the outer TextBoxStyle instance, so changes made there do not reach table cells.
    ''' </summary>
    Public Class ShapeTableStyleParameters

        Public Property cellExternalMargin As Double
        Public Property cellInternalMargin As Double
        Public Property separatorLineWeight As Integer
        Public Property SeparatorLineDashStyle As Microsoft.Office.Core.MsoLineDashStyle
        Public Property separatorLineThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property separatorLineBrightness As Double

        Public Property colHeaderLineWeight As Integer
        Public Property colHeaderLineVisibilty As Microsoft.Office.Core.MsoTriState
        Public Property colHeaderLineDashStyle As Microsoft.Office.Core.MsoLineDashStyle
        Public Property colHeaderLineThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property colHeaderFillVisible As Microsoft.Office.Core.MsoTriState
        Public Property colHeaderFillThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property colHeaderFillBrightness As Double

        Public Property colHeaderTextAlign As Microsoft.Office.Core.MsoParagraphAlignment
        Public Property colHeaderTextVerticalAnchor As Microsoft.Office.Core.MsoVerticalAnchor
        Public Property colHeaderFontThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property colHeaderFontBold As Microsoft.Office.Core.MsoTriState
        Public Property colHeaderAutosize As Microsoft.Office.Core.MsoAutoSize

        ''' <summary>
        ''' Despite the row-header prefix, the dash style, colour and brightness here are read by
        ''' StyleColHeaderSeparator. Its weight comes from separatorLineWeight.
        ''' </summary>
        Public Property rowHeaderSeparatorLineVisibility As Microsoft.Office.Core.MsoTriState
        Public Property rowHeaderSeparatorLineDashStyle As Microsoft.Office.Core.MsoLineDashStyle
        Public Property rowHeaderSeparatorLineThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property rowHeaderSeparatorLineBrightness As Double

        Public Property rowHeaderLineWeight As Integer
        Public Property rowHeaderLineVisibilty As Microsoft.Office.Core.MsoTriState
        Public Property rowHeaderLineDashStyle As Microsoft.Office.Core.MsoLineDashStyle
        Public Property rowHeaderLineThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property rowHeaderFillVisible As Microsoft.Office.Core.MsoTriState
        Public Property rowHeaderFillThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property rowHeaderFillBrightness As Double

        Public Property rowHeaderTextAlign As Microsoft.Office.Core.MsoParagraphAlignment
        Public Property rowHeaderTextVerticalAnchor As Microsoft.Office.Core.MsoVerticalAnchor
        Public Property rowHeaderFontThemeColor As Microsoft.Office.Core.MsoThemeColorIndex
        Public Property rowHeaderFontBold As Microsoft.Office.Core.MsoTriState

        ''' <summary>
        ''' Read by StyleCell as the visibility of each cell's border line.
        ''' </summary>
        Public Property cellBorder As Microsoft.Office.Core.MsoTriState

        Public Sub New()
            RestoreDefaultParameters()
        End Sub

        ''' <summary>
        ''' By default, column headers have no border or fill and use bold, centred, bottom-anchored
        ''' text in Text2. Row headers get a Text2 fill with bold Background1 text, left-aligned and
        ''' centred vertically, so their text contrasts with their own fill.
        ''' </summary>
        Public Sub RestoreDefaultParameters()

            Me.cellExternalMargin = 2.5
            Me.cellInternalMargin = 2.8
            Me.separatorLineWeight = 1
            Me.SeparatorLineDashStyle = MsoLineDashStyle.msoLineDash
            Me.separatorLineThemeColor = MsoThemeColorIndex.msoThemeColorDark1
            Me.separatorLineBrightness = 0.4

            ' A weight of 0 goes with hidden visibility. If a caller turns colHeaderLineVisibilty
            ' on, the weight must be raised as well to show a visible border.
            Me.colHeaderLineWeight = 0
            Me.colHeaderLineVisibilty = MsoTriState.msoFalse
            Me.colHeaderLineDashStyle = MsoLineDashStyle.msoLineSolid
            Me.colHeaderLineThemeColor = MsoThemeColorIndex.msoThemeColorText2
            Me.colHeaderFillVisible = MsoTriState.msoFalse
            Me.colHeaderFillThemeColor = MsoThemeColorIndex.msoThemeColorText1
            Me.colHeaderFillBrightness = 0
            Me.colHeaderTextAlign = MsoParagraphAlignment.msoAlignCenter
            Me.colHeaderTextVerticalAnchor = MsoVerticalAnchor.msoAnchorBottom
            Me.colHeaderFontThemeColor = MsoThemeColorIndex.msoThemeColorText2
            Me.colHeaderFontBold = MsoTriState.msoTrue
            Me.colHeaderAutosize = MsoAutoSize.msoAutoSizeShapeToFitText

            Me.rowHeaderSeparatorLineDashStyle = MsoLineDashStyle.msoLineSolid
            Me.rowHeaderSeparatorLineThemeColor = MsoThemeColorIndex.msoThemeColorText2
            Me.rowHeaderSeparatorLineBrightness = 0
            Me.rowHeaderSeparatorLineVisibility = MsoTriState.msoTrue

            Me.rowHeaderLineWeight = 0
            Me.rowHeaderLineVisibilty = MsoTriState.msoFalse
            Me.rowHeaderLineDashStyle = MsoLineDashStyle.msoLineSolid
            Me.rowHeaderLineThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
            Me.rowHeaderFillVisible = MsoTriState.msoTrue
            Me.rowHeaderFillThemeColor = MsoThemeColorIndex.msoThemeColorText2
            Me.rowHeaderFillBrightness = 0
            Me.rowHeaderTextAlign = MsoParagraphAlignment.msoAlignLeft
            Me.rowHeaderTextVerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle
            Me.rowHeaderFontThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
            Me.rowHeaderFontBold = MsoTriState.msoTrue

            Me.cellBorder = MsoTriState.msoFalse

        End Sub

        ''' <summary>
        ''' The base pass uses autofit msoFalse, so AutoSize becomes none and the cell keeps the
        ''' size its caller gave it. Only the border visibility is then changed; fill and text stay
        ''' as the default text-box pass left them.
        ''' </summary>
        Public Sub StyleCell(ByVal shp As PowerPoint.Shape)

            'shape default cell style

            Dim shpstyleparams As New StandardTextBoxParameters
            shpstyleparams.StyleStandardTextBox(shp, MsoTriState.msoFalse)
            With shp
                .Line.Visible = Me.cellBorder
            End With

        End Sub

        ''' <summary>
        ''' Overrides the base text-box pass for a column header: line first, then fill, then text.
        ''' The text AutoSize is restored from colHeaderAutosize afterwards, so with defaults the
        ''' header grows to fit its text even though the base pass set AutoSize to none.
        ''' </summary>
        Public Sub StyleColHeader(ByVal shp As PowerPoint.Shape)
            Dim shpstyleparams As New StandardTextBoxParameters
            shpstyleparams.StyleStandardTextBox(shp, MsoTriState.msoFalse)
            With shp.Line
                .Weight = colHeaderLineWeight
                .Visible = Me.colHeaderLineVisibilty
                .DashStyle = Me.colHeaderLineDashStyle
                .ForeColor.ObjectThemeColor = Me.colHeaderLineThemeColor
            End With

            With shp.Fill
                ' The colour and brightness are written only when the fill is shown; a hidden fill
                ' leaves whatever colour the base pass set. Solid() runs in both branches.
                If Me.colHeaderFillVisible = Microsoft.Office.Core.MsoTriState.msoTrue Then
                    .Visible = Me.colHeaderFillVisible
                    .ForeColor.ObjectThemeColor = Me.colHeaderFillThemeColor
                    .ForeColor.Brightness = Me.colHeaderFillBrightness
                Else
                    .Visible = Me.colHeaderFillVisible
                End If
                .Solid()
            End With

            If shp.HasTextFrame Then
                With shp.TextFrame2
                    .VerticalAnchor = Me.colHeaderTextVerticalAnchor
                    .TextRange.Font.Fill.ForeColor.ObjectThemeColor = Me.colHeaderFontThemeColor
                    .TextRange.Font.Fill.Solid()
                    .TextRange.Font.Bold = Me.colHeaderFontBold
                    .TextRange.ParagraphFormat.Alignment = Me.colHeaderTextAlign
                    ' Replaces the msoAutoSizeNone set by the base pass; this is the only table
                    ' method that changes AutoSize after that pass.
                    .AutoSize = Me.colHeaderAutosize
                End With
            End If

        End Sub

        ''' <summary>
        ''' Same steps as StyleColHeader but with the row-header values and without an AutoSize
        ''' override. Row headers therefore keep msoAutoSizeNone from the base pass and do not
        ''' resize to their text.
        ''' </summary>
        Public Sub StyleRowHeader(ByVal shp As PowerPoint.Shape)

            'shape default cell style

            Dim shpstyleparams As New StandardTextBoxParameters
            shpstyleparams.StyleStandardTextBox(shp, MsoTriState.msoFalse)

            With shp.Line
                .Weight = Me.rowHeaderLineWeight
                .Visible = Me.rowHeaderLineVisibilty
                .DashStyle = Me.rowHeaderLineDashStyle
                .ForeColor.ObjectThemeColor = Me.rowHeaderLineThemeColor
            End With

            With shp.Fill
                ' With the defaults this branch runs, giving the header a visible Text2 fill at
                ' brightness 0 behind Background1 text.
                If Me.rowHeaderFillVisible = Microsoft.Office.Core.MsoTriState.msoTrue Then
                    .Visible = Me.rowHeaderFillVisible
                    .ForeColor.ObjectThemeColor = Me.rowHeaderFillThemeColor
                    .ForeColor.Brightness = Me.rowHeaderFillBrightness
                Else
                    .Visible = Me.rowHeaderFillVisible
                End If
                .Solid()
            End With

            If shp.HasTextFrame Then
                With shp.TextFrame2
                    .VerticalAnchor = Me.rowHeaderTextVerticalAnchor
                    .TextRange.Font.Fill.ForeColor.ObjectThemeColor = Me.rowHeaderFontThemeColor
                    .TextRange.Font.Fill.Solid()
                    .TextRange.Font.Bold = Me.rowHeaderFontBold
                    .TextRange.ParagraphFormat.Alignment = Me.rowHeaderTextAlign
                End With
            End If

        End Sub

        ''' <summary>
        ''' Changes only the line's weight, colour, dash and brightness; visibility and fill stay as
        ''' they were. With defaults the result is a weight-1 dashed Dark1 line lightened by
        ''' brightness 0.4.
        ''' </summary>
        Public Sub StyleSeparator(ByVal shp As PowerPoint.Shape)

            shp.Line.Weight = Me.separatorLineWeight
            shp.Line.ForeColor.ObjectThemeColor = Me.separatorLineThemeColor
            shp.Line.DashStyle = Me.SeparatorLineDashStyle
            ' Brightness is written after the theme colour so that it adjusts the colour that has
            ' just been set.
            shp.Line.ForeColor.Brightness = Me.separatorLineBrightness

        End Sub

        ''' <summary>
        ''' Uses the same weight as StyleSeparator but the dash style, colour and brightness of the
        ''' rowHeaderSeparator properties. With defaults this gives a solid Text2 line at brightness
        ''' 0, which differs from the dashed, lighter body separators.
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
