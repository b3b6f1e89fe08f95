' These are commands that put special shapes and legends on the current slide of the active
' editing window, or change moon shapes already there. Each public command runs in the same order:
' check AccessGranted, get the window from GetActiveEditingDocWindow, log a telemetry entry, then
' work on the slide. Shapes come from two routes: some are drawn directly with Shapes.AddShape or
' BuildFreeform and styled with theme colours, and others are prebuilt by mVisualFactory, copied
' to the clipboard and pasted onto the slide. Most routes end by passing the result to
' CenterShapeOnSlide. InsertLegend uses the factory route with InsertLegendForm and then calls
' ReplaceTextInGroupedShape to fill placeholder texts.
Option Explicit On

Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon
Imports System.Deployment.Application
Imports System.Text
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Microsoft.Office.Interop.PowerPoint

Partial Public NotInheritable Class ThisAddIn

    Inherits AddInBase

#Region "Private Properties"

#End Region

#Region "Private Methods"

#End Region

#Region "Public Methods"

    Public Function CreateThreeFourthRectangle() As Shape
        ' Returns Nothing when access is refused or no editing window exists. Both checks come
        ' before the telemetry log, so those calls are never logged; every logging command in this
        ' class uses the same order.
        If Not AccessGranted Then Return Nothing
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return Nothing
        Utilities.Log("CreateThreeFourthRectangle", Journal.EntryType.Telemetry)
        ' The freeform starts at (480, 398.3382) points. The three line nodes go right to x
        ' 544.636, down to y 448.8739 and back left to x 480. That draws the top, right and bottom
        ' edges of a 64.636 by 50.5357 box (544.636 - 480 and 448.8739 - 398.3382). No node
        ' returns to the start point, so the left side is not drawn.
        Dim freeFormBuilder As FreeformBuilder = CType(editingDocWindow.View.Slide, Slide).Shapes.BuildFreeform(MsoEditingType.msoEditingAuto, 480, 398.3382)
        freeFormBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 544.636, 398.3382, 0, 0, 0, 0)
        freeFormBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 544.636, 448.8739, 0, 0, 0, 0)
        freeFormBuilder.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingAuto, 480, 448.8739, 0, 0, 0, 0)
        Dim newShape As Shape = freeFormBuilder.ConvertToShape()


        ' The new shape is passed to CenterShapeOnSlide before it is returned. The return value is
        ' set by assigning to the function name.
        CenterShapeOnSlide(newShape)
        CreateThreeFourthRectangle = newShape
    End Function

    ''' <summary>
    ''' nameOfShape picks one of five factory getters by exact string comparison. Any other value
    ''' leaves newShape as Nothing, and the method returns before touching the slide.
    ''' </summary>
    Public Sub CreateSpecialShape(ByVal nameOfShape As String)
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("CreateSpecialShape", Journal.EntryType.Telemetry)
        Dim currentSlide As Slide = editingDocWindow.View.Slide
        If IsNothing(currentSlide) Then Return
        Dim newShape As Shape
        If nameOfShape = "ScaleBreak" Then newShape = mVisualFactory.GetScaleBreakShp()
        If nameOfShape = "BubbleGrowth" Then newShape = mVisualFactory.GetGrowthBubbleShp()
        If nameOfShape = "GrowthLine" Then newShape = mVisualFactory.GetGrowthLineShp()
        If nameOfShape = "SquaredGrowthLine" Then newShape = mVisualFactory.GetSquaredGrowthLineShp()
        If nameOfShape = "TrafficLight" Then newShape = mVisualFactory.GetTrafficLightShp()
        If IsNothing(newShape) Then Return
        ' The factory shape is not placed on the slide directly. It is copied and pasted so that a
        ' copy lands on the user's current slide, which replaces whatever the clipboard held
        ' before.
        newShape.Copy()
        Dim pastedRange As ShapeRange = currentSlide.Shapes.Paste()
        ' Paste returns a ShapeRange. Several pasted shapes are grouped so that one shape can be
        ' centered, a single shape is used as is, and an empty range leaves Nothing, so nothing is
        ' centered.
        If pastedRange.Count > 1 Then
            newShape = pastedRange.Group()
        ElseIf pastedRange.Count = 1 Then
            newShape = pastedRange(1)
        Else
            newShape = Nothing
        End If
        If IsNothing(newShape) Then Return
        CenterShapeOnSlide(newShape)
    End Sub

    ''' <summary>
    ''' Draws a dark Accent 2 isosceles triangle and centers it by computing its position, without
    ''' calling CenterShapeOnSlide.
    ''' </summary>
    Public Sub CreateImplicationTriangle()
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("CreateImplicationTriangle", Journal.EntryType.Telemetry)
        Dim currentSlide As Slide = editingDocWindow.View.Slide
        Dim width As Integer = 100
        Dim height As Integer = 35
        ' The centering is computed here. For a 960 by 540 slide, left = (960 - 100) / 2 = 430 and
        ' top = (540 - 35) / 2 = 252.5, which becomes 252 when stored in an Integer.
        Dim left As Integer = (editingDocWindow.Presentation.PageSetup.SlideWidth - width) / 2
        Dim top As Integer = (editingDocWindow.Presentation.PageSetup.SlideHeight - height) / 2
        Dim newShape As Shape = currentSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeIsoscelesTriangle, left, top, width, height)
        With newShape
            .Fill.Visible = MsoTriState.msoTrue
            .Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent2
            .Fill.ForeColor.TintAndShade = 0
            ' A brightness of -0.35 darkens the theme's Accent 2 colour, so the triangle follows
            ' the presentation theme instead of using a fixed RGB value.
            .Fill.ForeColor.Brightness = -0.35
            .Fill.Transparency = 0
            .Fill.Solid()
            .Line.Visible = MsoTriState.msoFalse
            ' The rotation turns the triangle 90 degrees clockwise about its centre, so the apex
            ' points right. The 100 by 35 box keeps its centre, so the centering computed above
            ' still holds.
            .IncrementRotation(90)

        End With
    End Sub
    ''' <summary>
    ''' sign is matched against five lowercase words. Any other value, including Nothing or an empty
    ''' string, falls back to the plus shape.
    ''' </summary>
    Public Sub CreateMathsBubbleSign(sign As String)
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("CreateMathsBubbleSign", Journal.EntryType.Telemetry)
        Dim currentSlide As Slide = editingDocWindow.View.Slide

        ' The bubble is built at the slide's top-left corner. These coordinates only set where the
        ' bubble and the sign sit relative to each other before they are grouped and centered.
        Dim bubble_width As Integer = 20
        Dim bubble_height As Integer = 20
        Dim bubble_top As Integer = 0
        Dim bubble_left As Integer = 0

        ' The sign is 16 points square and offset by 2 points inside the 20-point bubble (2 + 16 +
        ' 2 = 20), so it sits in the middle with a 2-point ring of bubble around it.
        Dim sign_width As Integer = 16
        Dim sign_height As Integer = 16
        Dim sign_top As Integer = 2
        Dim sign_left As Integer = 2

        Dim signShapeType As MsoAutoShapeType
        If sign = "plus" Then
            signShapeType = MsoAutoShapeType.msoShapeMathPlus
        ElseIf sign = "minus" Then
            signShapeType = MsoAutoShapeType.msoShapeMathMinus
        ElseIf sign = "divide" Then
            signShapeType = MsoAutoShapeType.msoShapeMathDivide
        ElseIf sign = "multiply" Then
            signShapeType = MsoAutoShapeType.msoShapeMathMultiply
        ElseIf sign = "equal" Then
            signShapeType = MsoAutoShapeType.msoShapeMathEqual
        Else
            signShapeType = MsoAutoShapeType.msoShapeMathPlus
        End If

        Dim bubble As Shape = currentSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, bubble_left, bubble_top, bubble_width, bubble_height)
        With bubble
            .Fill.Visible = MsoTriState.msoTrue
            .Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
            .Fill.ForeColor.TintAndShade = 0
            .Fill.ForeColor.Brightness = 0
            .Fill.Transparency = 0
            .Fill.Solid()
            .Line.Visible = MsoTriState.msoFalse
            ' Tags record the role of each part of the group, so other code can recognise a maths
            ' bubble and its operator by tag rather than by name.
            .Tags.Add("SPECIAL_SHAPE_TYPE", "ST_MATHS_SIGN_BUBBLE")
        End With

        ' The sign is added after the bubble, so it is above the bubble in z-order and the
        ' background-coloured symbol shows on top of the Accent 1 circle.
        Dim sign_shp As Shape = currentSlide.Shapes.AddShape(signShapeType, sign_left, sign_top, sign_width, sign_height)
        With sign_shp
            .Fill.Visible = MsoTriState.msoTrue
            .Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
            .Fill.ForeColor.TintAndShade = 0
            .Fill.ForeColor.Brightness = 0
            .Fill.Transparency = 0
            .Fill.Solid()
            .Line.Visible = MsoTriState.msoFalse
            .Tags.Add("SPECIAL_SHAPE_TYPE", "ST_MATHS_SIGN_OPERATOR")
        End With

        ' ReDim names(1) makes two slots. Shapes.Range uses the two shape names to select both
        ' shapes, and Group merges them into one shape for centering.
        Dim names() As String
        ReDim names(1)
        names(0) = bubble.Name
        names(1) = sign_shp.Name
        Dim merged As Shape = currentSlide.Shapes.Range(names).Group()
        CenterShapeOnSlide(merged)
    End Sub
    ''' <summary>
    ''' Create a "variable tracker" bubble and center it on the slide
    ''' </summary>
    ''' <param name="content">Excel reference of the cell to track</param>
    Public Sub CreateTrackerBubble(ByVal content As String)
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("CreateTrackerBubble", Journal.EntryType.Telemetry)
        Dim currentSlide As Slide = editingDocWindow.View.Slide
        ' In Visual Basic, Nothing compares equal to "", so both an empty and a missing reference
        ' default to "A1".
        If content = "" Then content = "A1"
        Dim bubble_width As Integer = 20
        Dim bubble_height As Integer = 20
        Dim bubble_top As Integer = 0
        Dim bubble_left As Integer = 0
        Dim bubble As Shape = currentSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, bubble_left, bubble_top, bubble_width, bubble_height)
        With bubble
            With .Fill
                .Visible = MsoTriState.msoTrue
                ' The gradient runs diagonally between two shades of Accent 1: the fore colour at
                ' normal brightness and the back colour darkened by half.
                .TwoColorGradient(MsoGradientStyle.msoGradientDiagonalUp, 2)
                .ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                .ForeColor.TintAndShade = 0
                .ForeColor.Brightness = 0
                .BackColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                .BackColor.TintAndShade = 0
                .BackColor.Brightness = -0.5
            End With

            With .Line
                .Visible = MsoTriState.msoFalse

            End With
            With .TextFrame2


                ' Zero margins, a middle vertical anchor and centred paragraphs keep the reference
                ' text in the middle of the 20-point circle. The shape's size is not changed to
                ' fit the text.
                .MarginBottom = 0
                .MarginLeft = 0
                .MarginRight = 0
                .MarginTop = 0
                .VerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle
                .HorizontalAnchor = MsoHorizontalAnchor.msoAnchorNone

                .TextRange.ParagraphFormat.Alignment = MsoParagraphAlignment.msoAlignCenter
                .TextRange.Characters.Text = content
                With .TextRange.Font
                    .Size = 12
                    ' The font name is a theme font reference instead of a fixed font, so the text
                    ' follows the presentation's theme.
                    .Name = "+mn-lt"

                End With
            End With
        End With
        CenterShapeOnSlide(bubble)
    End Sub
    ''' <summary>
    ''' Increment Moon Charts: 
    ''' - Displays the next moon chart encoded in instance visible = false
    ''' - If charts are available, the current chart is hidden
    ''' - If there is no available moon chart, the operator is reset to visible = false
    ''' </summary>
    Public Sub IncrementMoon()
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("IncrementMoon", Journal.EntryType.Telemetry)
        ' increment = (180 - (-180)) / 8 = 45. The second adjustment therefore moves in 45-degree
        ' steps, and -90 marks both the starting and the finishing state of the moon.
        Dim step_size As Integer = 8
        Dim start_value As Integer = -180
        Dim end_value As Integer = 180
        Dim init_moon_value As Integer = -90
        Dim increment As Integer = (end_value - start_value) / step_size
        Dim moonValue As Integer
        ' Only a shape selection is processed. Any other selection type, or an empty shape range,
        ' shows the SelectAtLeastOneShape message and changes nothing.
        If editingDocWindow.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If editingDocWindow.Selection.ShapeRange.Count >= 1 Then
                ' Each selected shape is handled independently. Shapes that IsMoon rejects are
                ' skipped, so a mixed selection only advances its moons.
                For i As Integer = 1 To editingDocWindow.Selection.ShapeRange.Count
                    If IsMoon(editingDocWindow.Selection.ShapeRange(i)) Then ' Enables moon control if and only if current shape is a moon
                        Dim oMoon As PowerPoint.Shape = editingDocWindow.Selection.ShapeRange(i).GroupItems(1) ' By convention, the handle of the moon (first adjustments parameter) is the FIRST item of the group
                        If (oMoon.Adjustments.Count < 1) Then
                            oMoon = editingDocWindow.Selection.ShapeRange(i).GroupItems(2) ' If taking the FIRST item of the group does NOT give a moon, then the 2ND item should
                        End If
                        ' The first adjustment is forced to -90 on every call, so only the second
                        ' adjustment moves. moonValue is an Integer, so a fractional adjustment is
                        ' rounded when it is read.
                        oMoon.Adjustments(1) = init_moon_value
                        moonValue = oMoon.Adjustments(2)
                        If moonValue = init_moon_value And oMoon.Visible = MsoTriState.msoFalse Then ' If the second value of adjustment is init_moon_value and the element is NOT visible, then display the shape
                            oMoon.Visible = MsoTriState.msoTrue
                            ' From the hidden -90 state, one call shows the moon and sets the
                            ' value to -45.
                            oMoon.Adjustments(2) = init_moon_value + increment ' And increment the value
                        ElseIf moonValue Mod increment = 0 Then ' Else, if the second value of adjustment is a multiple of the increment -> Either increment or hide (in case of the last shape case)
                            If moonValue = init_moon_value And oMoon.Visible = MsoTriState.msoTrue Then ' If second value of adjustment is init_moon_value and the element is visible, then hide the element
                                If editingDocWindow.Selection.ShapeRange.Count = 1 Then ' Special case: if a single shape is selected, hide the moon and select its parent group
                                    ' Hiding is the step that follows a visible moon at -90. With
                                    ' a single selected shape, selecting the parent group
                                    ' afterwards leaves the whole moon group selected instead of
                                    ' the hidden part.
                                    oMoon.Visible = MsoTriState.msoFalse
                                    oMoon.ParentGroup.Select(MsoTriState.msoTrue)
                                Else
                                    oMoon.Visible = MsoTriState.msoFalse ' In the case when multiple shapes are selected, only hide the moon
                                End If
                            Else ' Else (default case if the second value of adjustment is a multiple of the increment), increment the value
                                oMoon.Adjustments(2) += increment
                            End If
                        Else ' Else (if the second value of adjustment is NOT a multiple of the increment) -> Correct the value and increment the value
                            ' Worked example for a value off the grid. With 10: 10 + 180 = 190,
                            ' 190 - (190 Mod 45 = 10) = 180, 180 + 45 = 225, 225 - 180 = 45. With
                            ' -100: 80, 80 - 35 = 45, 90, then -90.
                            moonValue -= start_value ' Correct the value: first shift the moonValue by the start_value
                            moonValue -= moonValue Mod increment ' then remove the closest multiple of increment (always > 0 as input is always positive)
                            moonValue += increment ' then add exactly one increment
                            moonValue += start_value ' then (unshift the value) re-shift by start_value
                            oMoon.Adjustments(2) = moonValue
                        End If
                    End If
                Next
            Else
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShape")) ' Just generate an error if selection does not contain shape(s)
                Return
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShape")) ' Just generate an error if selection does not contain shape(s)
            Return
        End If
    End Sub
    ''' <summary>
    ''' Builds two overlapping chevrons, lighter behind and darker in front, then groups them,
    ''' scales the group and centers it.
    ''' </summary>
    Public Sub CreateImplicationChevrons()
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("CreateImplicationChevrons", Journal.EntryType.Telemetry)
        Dim currentSlide As Slide = editingDocWindow.View.Slide

        ' Both chevrons share a vertical centre line at y = 8 (2 + 12/2 and 0 + 16/2). The front
        ' chevron starts at x = 5, overlapping the back chevron, which ends at x = 8. Together
        ' they fill a 16 by 16 box (5 + 11 = 16).
        Dim chev1_width As Integer = 8
        Dim chev1_height As Integer = 12
        Dim chev1_top As Integer = 2
        Dim chev1_left As Integer = 0

        Dim chev2_width As Integer = 11
        Dim chev2_height As Integer = 16
        Dim chev2_top As Integer = 0
        Dim chev2_left As Integer = 5

        ' Add new chev instance first (backward)
        Dim chev1 As Shape = currentSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeChevron, chev1_left, chev1_top, chev1_width, chev1_height)

        With chev1
            .Fill.Visible = MsoTriState.msoTrue
            .Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
            .Fill.ForeColor.TintAndShade = 0
            ' Brightness 0.4 lightens and -0.25 darkens the same Accent 1 colour, which gives the
            ' back and front chevrons their depth.
            .Fill.ForeColor.Brightness = 0.4
            .Fill.Transparency = 0
            .Fill.Solid()

            With .Line
                .Visible = MsoTriState.msoFalse

            End With
            ' The tags identify the two chevron roles, just as the maths bubble parts are tagged.
            .Tags.Add("SPECIAL_SHAPE_TYPE", "ST_IMPLICATION_CHEVRONS_1")

        End With


        ' Add new chev instance second (forward)
        Dim chev2 As Shape = currentSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeChevron, chev2_left, chev2_top, chev2_width, chev2_height)

        With chev2
            .Fill.Visible = MsoTriState.msoTrue
            .Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
            .Fill.ForeColor.TintAndShade = 0
            .Fill.ForeColor.Brightness = -0.25
            .Fill.Transparency = 0
            .Fill.Solid()

            With .Line
                .Visible = MsoTriState.msoFalse

            End With
            .Tags.Add("SPECIAL_SHAPE_TYPE", "ST_IMPLICATION_CHEVRONS_2")

        End With

        ' Group both chevrons
        Dim names() As String
        ReDim names(1)
        names(0) = chev1.Name
        names(1) = chev2.Name
        Dim merged As Shape = currentSlide.Shapes.Range(names).Group()
        ' The scale factors are relative to the current size and anchored at the top-left corner,
        ' so the 16 by 16 group becomes 24 by 24 before it is centered.
        merged.ScaleHeight(1.5, MsoTriState.msoFalse, MsoScaleFrom.msoScaleFromTopLeft)
        merged.ScaleWidth(1.5, MsoTriState.msoFalse, MsoScaleFrom.msoScaleFromTopLeft)
        CenterShapeOnSlide(merged)
    End Sub
    ''' <summary>
    ''' Draws a yellow folded-corner note centered on the slide and leaves it selected so the user
    ''' can type into it.
    ''' </summary>
    Public Sub CreateYellowSticker()
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("CreateYellowSticker", Journal.EntryType.Telemetry)
        Dim currentSlide As Slide = editingDocWindow.View.Slide
        Dim width As Integer = 150
        Dim height As Integer = 35
        ' The centering uses the initial 150 by 35 size, computed the same way as for the
        ' implication triangle.
        Dim left As Integer = (editingDocWindow.Presentation.PageSetup.SlideWidth - width) / 2
        Dim top As Integer = (editingDocWindow.Presentation.PageSetup.SlideHeight - height) / 2
        Dim newShape As Shape = currentSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeFoldedCorner, left, top, width, height)
        With newShape
            With .Fill
                .Visible = MsoTriState.msoTrue
                ' The fill and text colours are fixed RGB values (yellow and black), so unlike the
                ' other shapes here the sticker does not follow the theme colours.
                .ForeColor.RGB = RGB(255, 255, 0)
                .Transparency = 0
                .Solid()
            End With

            With .TextFrame2
                .VerticalAnchor = MsoVerticalAnchor.msoAnchorTop

                .TextRange.Font.Name = "+mn-lt"
                .TextRange.Font.Size = 11
                .TextRange.Font.Fill.ForeColor.RGB = RGB(0, 0, 0)
                .TextRange.Font.Fill.Transparency = 0
                .TextRange.Font.Fill.Solid()

                ' With AutoSize set to fit the text, the shape's height follows its text as the
                ' user types; the sticker is created without any text.
                .AutoSize = MsoAutoSize.msoAutoSizeShapeToFitText
                .MarginBottom = 2.8
                .MarginTop = 2.8
                .MarginLeft = 2.8
                .MarginRight = 2.8
                .TextRange.ParagraphFormat.Alignment = MsoParagraphAlignment.msoAlignLeft
            End With

            With .Line
                .Visible = MsoTriState.msoFalse
            End With
        End With
        newShape.Select()
    End Sub

    ''' <summary>
    ''' Applies up to four placeholder and text pairs, in order, to every text-bearing item of a
    ''' group. A pair whose match is Nothing or empty is skipped. A shape that is Nothing returns
    ''' silently, and a shape that is not a group shows a message box.
    ''' </summary>
    Public Sub ReplaceTextInGroupedShape(selectedShape As Shape, match1 As String, text1 As String, Optional match2 As String = "", Optional text2 As String = "", Optional match3 As String = "", Optional text3 As String = "", Optional match4 As String = "", Optional text4 As String = "")
        If selectedShape Is Nothing Then Return
        If selectedShape.Type = MsoShapeType.msoGroup Then
            ' Loop through shapes inside the group
            For Each groupItem As Shape In selectedShape.GroupItems
                ' Replace text in each shape
                If groupItem.HasTextFrame = MsoTriState.msoTrue Then
                    If groupItem.TextFrame.HasText = MsoTriState.msoTrue Then
                        ' When both values are set, the whole text of the item is replaced by the
                        ' new text as soon as it contains the placeholder; only the placeholder
                        ' itself is not swapped. String.Contains is ordinal and case-sensitive.
                        If Not String.IsNullOrEmpty(match1) AndAlso Not String.IsNullOrEmpty(text1) Then
                            If groupItem.TextFrame.TextRange.Text.Contains(match1) Then groupItem.TextFrame.TextRange.Text = text1
                        ElseIf Not String.IsNullOrEmpty(match1) Then
                            ' When the replacement text is empty, the placeholder is deleted
                            ' together with one neighbouring space, trying " m ", then "m ", then
                            ' " m", then "m". For example, "Text1 value" becomes "value", and "Low
                            ' Text1 High" becomes "LowHigh".
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(" " & match1 & " ", String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(match1 & " ", String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(" " & match1, String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(match1, String.Empty)
                        End If
                        ' Each later pair sees the text left by the earlier pairs. A replacement
                        ' text that itself contains "Text2" can therefore be matched again by the
                        ' second pair.
                        If Not String.IsNullOrEmpty(match2) AndAlso Not String.IsNullOrEmpty(text2) Then
                            If groupItem.TextFrame.TextRange.Text.Contains(match2) Then groupItem.TextFrame.TextRange.Text = text2
                        ElseIf Not String.IsNullOrEmpty(match2) Then
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(" " & match2 & " ", String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(match2 & " ", String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(" " & match2, String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(match2, String.Empty)
                        End If
                        If Not String.IsNullOrEmpty(match3) AndAlso Not String.IsNullOrEmpty(text3) Then
                            If groupItem.TextFrame.TextRange.Text.Contains(match3) Then groupItem.TextFrame.TextRange.Text = text3
                        ElseIf Not String.IsNullOrEmpty(match3) Then
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(" " & match3 & " ", String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(match3 & " ", String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(" " & match3, String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(match3, String.Empty)
                        End If
                        If Not String.IsNullOrEmpty(match4) AndAlso Not String.IsNullOrEmpty(text4) Then
                            If groupItem.TextFrame.TextRange.Text.Contains(match4) Then groupItem.TextFrame.TextRange.Text = text4
                        ElseIf Not String.IsNullOrEmpty(match4) Then
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(" " & match4 & " ", String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(match4 & " ", String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(" " & match4, String.Empty)
                            groupItem.TextFrame.TextRange.Text = groupItem.TextFrame.TextRange.Text.Replace(match4, String.Empty)
                        End If
                    End If
                End If
            Next
        Else
            ' This message is fixed English text, unlike the resource lookup used in
            ' IncrementMoon.
            MsgBox("Please select a grouped shape.")
            Return
        End If
    End Sub

    ''' <summary>
    ''' Shows InsertLegendForm. If the user chooses to proceed, it pastes the factory legend of the
    ''' chosen type and fills its Text1 to Text4 placeholders from the form's four text boxes. The
    ''' pasted legend is not passed to CenterShapeOnSlide.
    ''' </summary>
    Public Sub InsertLegend()
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("InsertLegend", Journal.EntryType.Telemetry)
        Dim legendForm As New InsertLegendForm
        ' ShowDialog blocks until the form closes. Only a proceed result continues; any other
        ' result goes straight to closing and disposing the form.
        legendForm.ShowDialog()
        If legendForm.GetNextAction() = InsertLegendForm.FormResult.proceed Then
            Dim selectedLegendType As InsertLegendForm.LegendType = legendForm.GetLegendType
            Dim currentSlide As Slide = editingDocWindow.View.Slide
            Dim newShape As Shape = Nothing
            Dim pastedRange As ShapeRange
            ' Every branch follows the same pattern: get a factory shape and, only if it exists,
            ' copy and paste it. If the factory returns Nothing or the type is not listed,
            ' pastedRange stays Nothing and no text is replaced.
            If selectedLegendType = InsertLegendForm.LegendType.rectangles Then
                newShape = mVisualFactory.GetRectanglesLegend()
                If Not IsNothing(newShape) Then
                    newShape.Copy()
                    pastedRange = currentSlide.Shapes.Paste()
                End If
            ElseIf selectedLegendType = InsertLegendForm.LegendType.lines Then
                newShape = mVisualFactory.GetLinesLegend()
                If Not IsNothing(newShape) Then
                    newShape.Copy()
                    pastedRange = currentSlide.Shapes.Paste()
                End If
            ElseIf selectedLegendType = InsertLegendForm.LegendType.moons Then
                newShape = mVisualFactory.GetMoonLegend()
                If Not IsNothing(newShape) Then
                    newShape.Copy()
                    pastedRange = currentSlide.Shapes.Paste()
                End If

            ElseIf selectedLegendType = InsertLegendForm.LegendType.arrows Then
                newShape = mVisualFactory.GetArrowsLegend()
                If Not IsNothing(newShape) Then
                    newShape.Copy()
                    pastedRange = currentSlide.Shapes.Paste()
                End If

            ElseIf selectedLegendType = InsertLegendForm.LegendType.plusMinus Then
                newShape = mVisualFactory.GetMathsLegend()
                If Not IsNothing(newShape) Then
                    newShape.Copy()
                    pastedRange = currentSlide.Shapes.Paste()
                End If

            ElseIf selectedLegendType = InsertLegendForm.LegendType.scale Then
                newShape = mVisualFactory.GetScaleLegendShp()
                If Not IsNothing(newShape) Then
                    newShape.Copy()
                    pastedRange = currentSlide.Shapes.Paste()
                End If
            ElseIf selectedLegendType = InsertLegendForm.LegendType.colorGradient Then
                newShape = mVisualFactory.GetColorGradientLegend()
                If Not IsNothing(newShape) Then
                    newShape.Copy()
                    pastedRange = currentSlide.Shapes.Paste()
                End If
            ElseIf selectedLegendType = InsertLegendForm.LegendType.traffic Then
                newShape = mVisualFactory.GetTrafficLegendShp()
                If Not IsNothing(newShape) Then
                    newShape.Copy()
                    pastedRange = currentSlide.Shapes.Paste()
                End If

            Else
                newShape = Nothing
            End If

            If pastedRange IsNot Nothing Then
                If pastedRange.Count > 0 Then
                    ' Only the first pasted shape is processed, and it must be a group for the
                    ' placeholders to be replaced. An empty text box deletes its placeholder, so
                    ' unused legend entries show no text.
                    ReplaceTextInGroupedShape(pastedRange(1), "Text1", legendForm.contentTB1.Text, "Text2", legendForm.contentTB2.Text, "Text3", legendForm.contentTB3.Text, "Text4", legendForm.contentTB4.Text)
                End If
            End If
            If pastedRange IsNot Nothing Then
                ' Releasing the pasted ShapeRange's COM wrapper right away avoids keeping the
                ' Office object referenced until garbage collection runs.
                If System.Runtime.InteropServices.Marshal.IsComObject(pastedRange) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(pastedRange)
            End If
        End If
        ' The form is closed and disposed on both the proceed and the cancel path.
        legendForm.Close()
        legendForm.Dispose()
        legendForm = Nothing
    End Sub

    Public Sub InsertSlideSubtitle()
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("InsertSlideSubtitle", Journal.EntryType.Telemetry)
        Dim currentSlide As Slide = editingDocWindow.View.Slide
        ' The factory subtitle is pasted without centering, and the ShapeRange that Paste returns
        ' is not used.
        Dim newShape As Shape = mVisualFactory.GetPageSubtitle()
        If IsNothing(newShape) Then Return
        newShape.Copy()
        currentSlide.Shapes.Paste()
    End Sub
    Public Sub InsertChartTitle()
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("InsertChartTitle", Journal.EntryType.Telemetry)
        Dim currentSlide As Slide = editingDocWindow.View.Slide
        Dim newShape As Shape = mVisualFactory.GetChartTitle()
        If IsNothing(newShape) Then Return
        ' Centering is applied to the factory shape itself, before it is copied, rather than to
        ' the pasted copy on the current slide.
        CenterShapeOnSlide(newShape)
        newShape.Copy()
        currentSlide.Shapes.Paste()
    End Sub
    Public Sub InsertTitleTracker()
        If Not AccessGranted Then Return
        Dim editingDocWindow As DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(editingDocWindow) Then Return
        Utilities.Log("InsertTitleTracker", Journal.EntryType.Telemetry)
        Dim currentSlide As Slide = editingDocWindow.View.Slide
        ' Like the subtitle, the title tracker is pasted without centering or any text changes.
        Dim newShape As Shape = mVisualFactory.GetTitleTracker()
        If IsNothing(newShape) Then Return
        newShape.Copy()
        currentSlide.Shapes.Paste()
    End Sub

#End Region
End Class
