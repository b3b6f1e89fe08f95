' Stand-in for the enumerations of Microsoft.Office.Interop.PowerPoint and Microsoft.Office.Core
' (Office's own numeric values), used by the add-in and the host program.

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>What the selection of a window holds.</summary>
    Public Enum PpSelectionType
        ppSelectionNone = 0
        ppSelectionSlides = 1
        ppSelectionShapes = 2
        ppSelectionText = 3
    End Enum

End Namespace

Namespace Microsoft.Office.Core

    ''' <summary>Office's three-state Boolean: msoTrue is -1, as VB's True.</summary>
    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
        msoTriStateMixed = -2
    End Enum

    ''' <summary>How ShapeRange.Align lines shapes up.</summary>
    Public Enum MsoAlignCmd
        msoAlignLefts = 0
        msoAlignCenters = 1
        msoAlignRights = 2
        msoAlignTops = 3
        msoAlignMiddles = 4
        msoAlignBottoms = 5
    End Enum

    ''' <summary>How ShapeRange.Distribute spaces shapes.</summary>
    Public Enum MsoDistributeCmd
        msoDistributeHorizontally = 0
        msoDistributeVertically = 1
    End Enum

    ''' <summary>Z-order moves.</summary>
    Public Enum MsoZOrderCmd
        msoBringToFront = 0
        msoSendToBack = 1
    End Enum

    ''' <summary>Flip directions.</summary>
    Public Enum MsoFlipCmd
        msoFlipVertical = 1
    End Enum

    ''' <summary>Which point stays in place when a shape is scaled.</summary>
    Public Enum MsoScaleFrom
        msoScaleFromTopLeft = 0
    End Enum

    ''' <summary>Kinds of freeform node.</summary>
    Public Enum MsoEditingType
        msoEditingAuto = 0
        msoEditingCorner = 1
        msoEditingSmooth = 2
    End Enum

    ''' <summary>Kinds of freeform segment.</summary>
    Public Enum MsoSegmentType
        msoSegmentLine = 0
    End Enum

    ''' <summary>Kinds of connector.</summary>
    Public Enum MsoConnectorType
        msoConnectorStraight = 1
    End Enum

    ''' <summary>Gradient directions.</summary>
    Public Enum MsoGradientStyle
        msoGradientDiagonalUp = 3
    End Enum

    ''' <summary>Line dash styles.</summary>
    Public Enum MsoLineDashStyle
        msoLineSolid = 1
        msoLineDash = 4
    End Enum

    ''' <summary>Picture compression on insertion.</summary>
    Public Enum MsoPictureCompress
        msoPictureCompressDocDefault = -1
    End Enum

    ''' <summary>Text auto-fit.</summary>
    Public Enum MsoAutoSize
        msoAutoSizeMixed = -2
        msoAutoSizeNone = 0
        msoAutoSizeShapeToFitText = 1
        msoAutoSizeTextToFitShape = 2
    End Enum

    ''' <summary>Vertical text anchors.</summary>
    Public Enum MsoVerticalAnchor
        msoVerticalAnchorMixed = -2
        msoAnchorTop = 1
        msoAnchorTopBaseline = 2
        msoAnchorMiddle = 3
        msoAnchorBottom = 4
        msoAnchorBottomBaseLine = 5
    End Enum

    ''' <summary>Horizontal text anchors.</summary>
    Public Enum MsoHorizontalAnchor
        msoAnchorNone = 1
    End Enum

    ''' <summary>Text directions of a text box.</summary>
    Public Enum MsoTextOrientation
        msoTextOrientationHorizontal = 1
    End Enum

    ''' <summary>Paragraph alignments.</summary>
    Public Enum MsoParagraphAlignment
        msoAlignLeft = 1
        msoAlignCenter = 2
    End Enum

    ''' <summary>Bullet kinds.</summary>
    Public Enum MsoBulletType
        msoBulletNone = 0
        msoBulletUnnumbered = 1
    End Enum

    ''' <summary>Numbering styles of numbered bullets.</summary>
    Public Enum MsoNumberedBulletStyle
        msoBulletAlphaLCPeriod = 0
    End Enum

    ''' <summary>Underline kinds.</summary>
    Public Enum MsoTextUnderlineType
        msoNoUnderline = 0
    End Enum

    ''' <summary>Theme colour slots.</summary>
    Public Enum MsoThemeColorIndex
        msoNotThemeColor = 0
        msoThemeColorDark1 = 1
        msoThemeColorAccent1 = 5
        msoThemeColorAccent2 = 6
        msoThemeColorAccent3 = 7
        msoThemeColorAccent4 = 8
        msoThemeColorAccent5 = 9
        msoThemeColorAccent6 = 10
        msoThemeColorText1 = 13
        msoThemeColorBackground1 = 14
        msoThemeColorText2 = 15
    End Enum

    ''' <summary>Slots of a slide's theme colour scheme.</summary>
    Public Enum MsoThemeColorSchemeIndex
        msoThemeAccent1 = 5
        msoThemeAccent2 = 6
        msoThemeAccent3 = 7
        msoThemeAccent4 = 8
        msoThemeAccent5 = 9
        msoThemeAccent6 = 10
    End Enum

    ''' <summary>Kinds of shape.</summary>
    Public Enum MsoShapeType
        msoAutoShape = 1
        msoComment = 4
        msoFreeform = 5
        msoGroup = 6
        msoEmbeddedOLEObject = 7
        msoLine = 9
        msoLinkedOLEObject = 10
        msoOLEControlObject = 12
        msoPicture = 13
        msoPlaceholder = 14
        msoTextEffect = 15
        msoTextBox = 17
        msoScriptAnchor = 18
        msoTable = 19
        msoInkComment = 23
        msoSlicer = 25
        msoWebVideo = 26
    End Enum

    ''' <summary>Preset geometries of autoshapes.</summary>
    Public Enum MsoAutoShapeType
        msoShapeMixed = -2
        msoShapeRectangle = 1
        msoShapeParallelogram = 2
        msoShapeRoundedRectangle = 5
        msoShapeIsoscelesTriangle = 7
        msoShapeOval = 9
        msoShapeFoldedCorner = 16
        msoShapeRightArrow = 33
        msoShapeUpArrow = 35
        msoShapeDownArrow = 36
        msoShapePentagon = 51
        msoShapeChevron = 52
        msoShapeNotPrimitive = 138
        msoShapePie = 142
        msoShapeMathPlus = 163
        msoShapeMathMinus = 164
        msoShapeMathMultiply = 165
        msoShapeMathDivide = 166
        msoShapeMathEqual = 167
        msoShapeMathNotEqual = 168
    End Enum

    ''' <summary>Languages of text (Windows locale ids).</summary>
    Public Enum MsoLanguageID
        msoLanguageIDMixed = -2
        msoLanguageIDGerman = 1031
        msoLanguageIDEnglishUS = 1033
        msoLanguageIDSpanish = 1034
        msoLanguageIDFrench = 1036
        msoLanguageIDItalian = 1040
        msoLanguageIDBelgianFrench = 2060
        msoLanguageIDFrenchCanadian = 3084
        msoLanguageIDSwissFrench = 4108
        msoLanguageIDFrenchLuxembourg = 5132
        msoLanguageIDFrenchMonaco = 6156
        msoLanguageIDFrenchWestIndies = 7180
        msoLanguageIDFrenchReunion = 8204
        msoLanguageIDFrenchZaire = 9228
        msoLanguageIDFrenchSenegal = 10252
        msoLanguageIDFrenchCameroon = 11276
        msoLanguageIDFrenchCotedIvoire = 12300
        msoLanguageIDFrenchMali = 13324
        msoLanguageIDFrenchMorocco = 14348
        msoLanguageIDFrenchHaiti = 15372
    End Enum

End Namespace
