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
        msoTriStateToggle = -3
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
        msoBringForward = 2
        msoSendBackward = 3
        msoBringInFrontOfText = 4
        msoSendBehindText = 5
    End Enum

    ''' <summary>Flip directions.</summary>
    Public Enum MsoFlipCmd
        msoFlipHorizontal = 0
        msoFlipVertical = 1
    End Enum

    ''' <summary>Which point stays in place when a shape is scaled.</summary>
    Public Enum MsoScaleFrom
        msoScaleFromTopLeft = 0
        msoScaleFromMiddle = 1
        msoScaleFromBottomRight = 2
    End Enum

    ''' <summary>Kinds of freeform node.</summary>
    Public Enum MsoEditingType
        msoEditingAuto = 0
        msoEditingCorner = 1
        msoEditingSmooth = 2
        msoEditingSymmetric = 3
    End Enum

    ''' <summary>Kinds of freeform segment.</summary>
    Public Enum MsoSegmentType
        msoSegmentLine = 0
        msoSegmentCurve = 1
    End Enum

    ''' <summary>Kinds of connector.</summary>
    Public Enum MsoConnectorType
        msoConnectorTypeMixed = -2
        msoConnectorStraight = 1
        msoConnectorElbow = 2
        msoConnectorCurve = 3
    End Enum

    ''' <summary>Gradient directions.</summary>
    Public Enum MsoGradientStyle
        msoGradientMixed = -2
        msoGradientHorizontal = 1
        msoGradientVertical = 2
        msoGradientDiagonalUp = 3
        msoGradientDiagonalDown = 4
        msoGradientFromCorner = 5
        msoGradientFromTitle = 6
        msoGradientFromCenter = 7
    End Enum

    ''' <summary>Line dash styles.</summary>
    Public Enum MsoLineDashStyle
        msoLineDashStyleMixed = -2
        msoLineSolid = 1
        msoLineSquareDot = 2
        msoLineRoundDot = 3
        msoLineDash = 4
        msoLineDashDot = 5
        msoLineDashDotDot = 6
        msoLineLongDash = 7
        msoLineLongDashDot = 8
    End Enum

    ''' <summary>Picture compression on insertion.</summary>
    Public Enum MsoPictureCompress
        msoPictureCompressDocDefault = -1
        msoPictureCompressFalse = 0
        msoPictureCompressTrue = 1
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
        msoHorizontalAnchorMixed = -2
        msoAnchorNone = 1
        msoAnchorCenter = 2
    End Enum

    ''' <summary>Text directions of a text box.</summary>
    Public Enum MsoTextOrientation
        msoTextOrientationMixed = -2
        msoTextOrientationHorizontal = 1
        msoTextOrientationUpward = 2
        msoTextOrientationDownward = 3
        msoTextOrientationVerticalFarEast = 4
        msoTextOrientationVertical = 5
    End Enum

    ''' <summary>Paragraph alignments.</summary>
    Public Enum MsoParagraphAlignment
        msoAlignMixed = -2
        msoAlignLeft = 1
        msoAlignCenter = 2
        msoAlignRight = 3
        msoAlignJustify = 4
        msoAlignDistribute = 5
        msoAlignThaiDistribute = 6
        msoAlignJustifyLow = 7
    End Enum

    ''' <summary>Bullet kinds.</summary>
    Public Enum MsoBulletType
        msoBulletMixed = -2
        msoBulletNone = 0
        msoBulletUnnumbered = 1
        msoBulletNumbered = 2
        msoBulletPicture = 3
    End Enum

    ''' <summary>Numbering styles of numbered bullets.</summary>
    Public Enum MsoNumberedBulletStyle
        msoBulletStyleMixed = -2
        msoBulletAlphaLCPeriod = 0
        msoBulletAlphaUCPeriod = 1
        msoBulletArabicParenRight = 2
        msoBulletArabicPeriod = 3
    End Enum

    ''' <summary>Underline kinds.</summary>
    Public Enum MsoTextUnderlineType
        msoUnderlineMixed = -2
        msoNoUnderline = 0
        msoUnderlineWords = 1
        msoUnderlineSingleLine = 2
        msoUnderlineDoubleLine = 3
    End Enum

    ''' <summary>Shadow kinds (the add-in keeps a shape type in a field of this type).</summary>
    Public Enum MsoShadowType
        msoShadowMixed = -2
        msoShadow1 = 1
        msoShadow2 = 2
        msoShadow3 = 3
        msoShadow4 = 4
        msoShadow5 = 5
        msoShadow6 = 6
    End Enum

    ''' <summary>Theme colour slots.</summary>
    Public Enum MsoThemeColorIndex
        msoThemeColorMixed = -2
        msoNotThemeColor = 0
        msoThemeColorDark1 = 1
        msoThemeColorLight1 = 2
        msoThemeColorDark2 = 3
        msoThemeColorLight2 = 4
        msoThemeColorAccent1 = 5
        msoThemeColorAccent2 = 6
        msoThemeColorAccent3 = 7
        msoThemeColorAccent4 = 8
        msoThemeColorAccent5 = 9
        msoThemeColorAccent6 = 10
        msoThemeColorHyperlink = 11
        msoThemeColorFollowedHyperlink = 12
        msoThemeColorText1 = 13
        msoThemeColorBackground1 = 14
        msoThemeColorText2 = 15
        msoThemeColorBackground2 = 16
    End Enum

    ''' <summary>Slots of a slide's theme colour scheme.</summary>
    Public Enum MsoThemeColorSchemeIndex
        msoThemeDark1 = 1
        msoThemeLight1 = 2
        msoThemeDark2 = 3
        msoThemeLight2 = 4
        msoThemeAccent1 = 5
        msoThemeAccent2 = 6
        msoThemeAccent3 = 7
        msoThemeAccent4 = 8
        msoThemeAccent5 = 9
        msoThemeAccent6 = 10
        msoThemeHyperlink = 11
        msoThemeFollowedHyperlink = 12
    End Enum

    ''' <summary>Kinds of shape.</summary>
    Public Enum MsoShapeType
        msoShapeTypeMixed = -2
        msoAutoShape = 1
        msoCallout = 2
        msoChart = 3
        msoComment = 4
        msoFreeform = 5
        msoGroup = 6
        msoEmbeddedOLEObject = 7
        msoFormControl = 8
        msoLine = 9
        msoLinkedOLEObject = 10
        msoLinkedPicture = 11
        msoOLEControlObject = 12
        msoPicture = 13
        msoPlaceholder = 14
        msoTextEffect = 15
        msoMedia = 16
        msoTextBox = 17
        msoScriptAnchor = 18
        msoTable = 19
        msoCanvas = 20
        msoDiagram = 21
        msoInk = 22
        msoInkComment = 23
        msoSmartArt = 24
        msoSlicer = 25
        msoWebVideo = 26
        msoContentApp = 27
        msoGraphic = 28
        msoLinkedGraphic = 29
        mso3DModel = 30
        msoLinked3DModel = 31
    End Enum

    ''' <summary>Preset geometries of autoshapes.</summary>
    Public Enum MsoAutoShapeType
        msoShapeMixed = -2
        msoShapeRectangle = 1
        msoShapeParallelogram = 2
        msoShapeTrapezoid = 3
        msoShapeDiamond = 4
        msoShapeRoundedRectangle = 5
        msoShapeOctagon = 6
        msoShapeIsoscelesTriangle = 7
        msoShapeRightTriangle = 8
        msoShapeOval = 9
        msoShapeHexagon = 10
        msoShapeCross = 11
        msoShapeRegularPentagon = 12
        msoShapeCan = 13
        msoShapeCube = 14
        msoShapeBevel = 15
        msoShapeFoldedCorner = 16
        msoShapeSmileyFace = 17
        msoShapeDonut = 18
        msoShapeNoSymbol = 19
        msoShapeBlockArc = 20
        msoShapeHeart = 21
        msoShapeLightningBolt = 22
        msoShapeSun = 23
        msoShapeMoon = 24
        msoShapeArc = 25
        msoShapeDoubleBracket = 26
        msoShapeDoubleBrace = 27
        msoShapePlaque = 28
        msoShapeLeftBracket = 29
        msoShapeRightBracket = 30
        msoShapeLeftBrace = 31
        msoShapeRightBrace = 32
        msoShapeRightArrow = 33
        msoShapeLeftArrow = 34
        msoShapeUpArrow = 35
        msoShapeDownArrow = 36
        msoShapeLeftRightArrow = 37
        msoShapeUpDownArrow = 38
        msoShapeQuadArrow = 39
        msoShapeLeftRightUpArrow = 40
        msoShapeBentArrow = 41
        msoShapeUTurnArrow = 42
        msoShapeLeftUpArrow = 43
        msoShapeBentUpArrow = 44
        msoShapeCurvedRightArrow = 45
        msoShapeCurvedLeftArrow = 46
        msoShapeCurvedUpArrow = 47
        msoShapeCurvedDownArrow = 48
        msoShapeStripedRightArrow = 49
        msoShapeNotchedRightArrow = 50
        msoShapePentagon = 51
        msoShapeChevron = 52
        msoShapeRightArrowCallout = 53
        msoShapeLeftArrowCallout = 54
        msoShapeUpArrowCallout = 55
        msoShapeDownArrowCallout = 56
        msoShapeLeftRightArrowCallout = 57
        msoShapeUpDownArrowCallout = 58
        msoShapeQuadArrowCallout = 59
        msoShapeCircularArrow = 60
        msoShapeFlowchartProcess = 61
        msoShapeFlowchartAlternateProcess = 62
        msoShapeFlowchartDecision = 63
        msoShapeFlowchartData = 64
        msoShapeFlowchartPredefinedProcess = 65
        msoShapeFlowchartInternalStorage = 66
        msoShapeFlowchartDocument = 67
        msoShapeFlowchartMultidocument = 68
        msoShapeFlowchartTerminator = 69
        msoShapeFlowchartPreparation = 70
        msoShapeFlowchartManualInput = 71
        msoShapeFlowchartManualOperation = 72
        msoShapeFlowchartConnector = 73
        msoShapeFlowchartOffpageConnector = 74
        msoShapeFlowchartCard = 75
        msoShapeFlowchartPunchedTape = 76
        msoShapeFlowchartSummingJunction = 77
        msoShapeFlowchartOr = 78
        msoShapeFlowchartCollate = 79
        msoShapeFlowchartSort = 80
        msoShapeFlowchartExtract = 81
        msoShapeFlowchartMerge = 82
        msoShapeFlowchartStoredData = 83
        msoShapeFlowchartDelay = 84
        msoShapeFlowchartSequentialAccessStorage = 85
        msoShapeFlowchartMagneticDisk = 86
        msoShapeFlowchartDirectAccessStorage = 87
        msoShapeFlowchartDisplay = 88
        msoShapeExplosion1 = 89
        msoShapeExplosion2 = 90
        msoShape4pointStar = 91
        msoShape5pointStar = 92
        msoShape8pointStar = 93
        msoShape16pointStar = 94
        msoShape24pointStar = 95
        msoShape32pointStar = 96
        msoShapeUpRibbon = 97
        msoShapeDownRibbon = 98
        msoShapeCurvedUpRibbon = 99
        msoShapeCurvedDownRibbon = 100
        msoShapeVerticalScroll = 101
        msoShapeHorizontalScroll = 102
        msoShapeWave = 103
        msoShapeDoubleWave = 104
        msoShapeRectangularCallout = 105
        msoShapeRoundedRectangularCallout = 106
        msoShapeOvalCallout = 107
        msoShapeCloudCallout = 108
        msoShapeNotPrimitive = 138
        msoShapePie = 142
        msoShapeNonIsoscelesTrapezoid = 143
        msoShapeDecagon = 144
        msoShapeHeptagon = 145
        msoShapeDodecagon = 146
        msoShapeStar6Point = 147
        msoShapeStar7Point = 148
        msoShapeStar10Point = 149
        msoShapeStar12Point = 150
        msoShapeRound1Rectangle = 151
        msoShapeRound2SameRectangle = 152
        msoShapeRound2DiagRectangle = 153
        msoShapeSnipRoundRectangle = 154
        msoShapeSnip1Rectangle = 155
        msoShapeSnip2SameRectangle = 156
        msoShapeSnip2DiagRectangle = 157
        msoShapeFrame = 158
        msoShapeHalfFrame = 159
        msoShapeTear = 160
        msoShapeChord = 161
        msoShapeCorner = 162
        msoShapeMathPlus = 163
        msoShapeMathMinus = 164
        msoShapeMathMultiply = 165
        msoShapeMathDivide = 166
        msoShapeMathEqual = 167
        msoShapeMathNotEqual = 168
        msoShapeCornerTabs = 169
        msoShapeSquareTabs = 170
        msoShapePlaqueTabs = 171
        msoShapeGear6 = 172
        msoShapeGear9 = 173
        msoShapeFunnel = 174
        msoShapePieWedge = 175
        msoShapeLeftCircularArrow = 176
        msoShapeLeftRightCircularArrow = 177
        msoShapeSwooshArrow = 178
        msoShapeCloud = 179
        msoShapeChartX = 180
        msoShapeChartStar = 181
        msoShapeChartPlus = 182
        msoShapeLineInverse = 183
    End Enum

    ''' <summary>Languages of text (Windows locale ids).</summary>
    Public Enum MsoLanguageID
        msoLanguageIDMixed = -2
        msoLanguageIDNone = 0
        msoLanguageIDNoProofing = 1024
        msoLanguageIDGerman = 1031
        msoLanguageIDEnglishUS = 1033
        msoLanguageIDSpanish = 1034
        msoLanguageIDFrench = 1036
        msoLanguageIDItalian = 1040
        msoLanguageIDDutch = 1043
        msoLanguageIDEnglishUK = 2057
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
