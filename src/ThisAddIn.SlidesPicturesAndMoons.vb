' Adds PowerPoint editing commands to the add-in: turning a bulleted outline into slides, cropping
' pictures to match a reference shape, moving slides behind a backup divider, drawing a pie-style
' progress "moon" and orienting a curved arrow. Each command runs only when AccessGranted is set
' and GetActiveEditingDocWindow returns a window, and then logs a telemetry entry through
' Utilities.Log. The commands share no state with each other. They work on the current selection
' or the slide shown in that window, rely on shared helpers such as CreateNewSlideLast, and report
' wrong selections with message boxes whose text comes from the resource strings.
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.PowerPoint

Imports System.Runtime.InteropServices.Marshal
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Newtonsoft.Json.Linq
Imports System.Text
Imports System.Security.Cryptography


Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase


    ''' <summary>
    ''' Walks the paragraphs of one selected text shape. Each visible level-1 bullet becomes the
    ''' title of a new slide appended to the deck. The deeper bullets that follow it are gathered
    ''' into a body rectangle on that slide, and the indent of each is reduced by one level.
    ''' </summary>
    Public Sub GenerateSlidesFromBullets()

        If AccessGranted Then
            Dim AppWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(AppWindow) Then

                Utilities.Log("GenerateSlidesFromBullets", Journal.EntryType.Telemetry)
                Dim AppSlide As PowerPoint.Slide = AppWindow.View.Slide

                ' Only text or shape selections containing exactly one shape with a text frame get
                ' this far; every other case ends in the same "SelectOneShapeWithText" message.
                If (AppWindow.Selection.Type = PpSelectionType.ppSelectionShapes Or AppWindow.Selection.Type = PpSelectionType.ppSelectionText) Then
                    If AppWindow.Selection.ShapeRange.Count = 1 Then
                        Dim SelectedShape As PowerPoint.Shape = AppWindow.Selection.ShapeRange(1)

                        If CBool(SelectedShape.HasTextFrame) Then
                            Dim ParaRange As Microsoft.Office.Core.TextRange2
                            Dim CurrentSlide As PowerPoint.Slide = Nothing
                            Dim Body As PowerPoint.Shape = Nothing
                            ' Holds the original indent level of each line in the current Body,
                            ' from index 1 up. Index 0 is a -1 placeholder, so Level(n) lines up
                            ' with the 1-based nth paragraph of Body.
                            Dim Level() As Integer
                            If Not (AppSlide.CustomLayout.Shapes.HasTitle) Then
                                Dim Layout As CustomLayout
                                For Each Layout In AppWindow.Presentation.SlideMaster.CustomLayouts
                                    If Layout.Shapes.HasTitle Then
                                        Exit For
                                    End If
                                Next
                            End If
                            For Each ParaRange In SelectedShape.TextFrame2.TextRange.Paragraphs
                                Dim NewText As String = CStr(ParaRange.Text)
                                ' Paragraph text carries its paragraph mark, so CR/LF are stripped
                                ' and the text is trimmed. This keeps titles and body lines clean
                                ' and lets whitespace-only paragraphs count as empty, so they are
                                ' skipped.
                                NewText = NewText.Replace(vbCrLf, "")
                                NewText = NewText.Replace(vbCr, "")
                                NewText = NewText.Trim

                                ' A level-1 bullet closes the slide being built: the previous Body
                                ' is formatted first, then a new slide is started. Non-bulleted or
                                ' empty paragraphs match neither branch and are ignored.
                                If ParaRange.ParagraphFormat.Bullet.Visible = MsoTriState.msoTrue And ParaRange.ParagraphFormat.IndentLevel = 1 And NewText <> "" Then

                                    ' COPY bullets before deletion
                                    If Not IsNothing(Body) Then
                                        Dim ParaCount As Integer = 1

                                        For Each ParaRangeInner As Microsoft.Office.Core.TextRange2 In Body.TextFrame2.TextRange.Paragraphs
                                            ParaRangeInner.ParagraphFormat.Bullet.Visible = MsoTriState.msoTrue
                                            ' Levels shift up by one because level 1 became the
                                            ' title; for example, sub-bullets at levels 2, 3, 2
                                            ' get indents 1, 2, 1. A level of 1 or less is kept as
                                            ' is.
                                            If Level(ParaCount) > 1 Then
                                                ParaRangeInner.ParagraphFormat.IndentLevel = Level(ParaCount) - 1
                                            Else
                                                ParaRangeInner.ParagraphFormat.IndentLevel = Level(ParaCount)
                                            End If

                                            ParaCount = ParaCount + 1
                                        Next
                                        AdjustBulletPointsStyle(Body)
                                        AdjustBulletPointsSpacing(Body, True)
                                    End If
                                    Body = Nothing
                                    ' Resetting to {-1, -1} means the first sub-bullet of the new
                                    ' slide fills Level(1) without growing the array.
                                    Level = New Integer() {-1, -1}
                                    CurrentSlide = CreateNewSlideLast(NewText)
                                ElseIf ParaRange.ParagraphFormat.Bullet.Visible = MsoTriState.msoTrue And ParaRange.ParagraphFormat.IndentLevel > 1 And NewText <> "" Then
                                    ' Sub-bullets that appear before any level-1 bullet have no
                                    ' slide to go to and are dropped.
                                    If Not IsNothing(CurrentSlide) Then
                                        If IsNothing(Body) Then
                                            Dim MarginLeftPoint As Integer = 10
                                            Dim BodyTop As Integer = 100
                                            ' Fallback geometry when the new slide has no title:
                                            ' 10 pt margins, top at 100 and the slide width minus
                                            ' 20, never narrower than 100. The height of 10 is
                                            ' only a starting size.
                                            Dim BodyWidth As Integer = CInt(AppWindow.Presentation.PageSetup.SlideWidth - (MarginLeftPoint * 2))
                                            BodyWidth = Math.Max(BodyWidth, 100)
                                            Dim BodyHeight As Integer = 10

                                            ' With a title, the body is aligned under it: same
                                            ' left edge and width, top 10 pt below the title's
                                            ' bottom edge.
                                            If CurrentSlide.Shapes.HasTitle Then
                                                With CurrentSlide.Shapes.Title
                                                    MarginLeftPoint = CInt(.Left)
                                                    BodyTop = CInt(.Top + .Height + 10)
                                                    BodyWidth = CInt(.Width)
                                                End With
                                            End If
                                            Body = CurrentSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, MarginLeftPoint, BodyTop, BodyWidth, BodyHeight)
                                            mVisualStyle.TextBoxStyle.StyleStandardTextBox(Body, MsoTriState.msoTriStateMixed)
                                            Body.TextFrame2.VerticalAnchor = Microsoft.Office.Core.MsoVerticalAnchor.msoAnchorTop
                                            Body.TextFrame2.TextRange.Text = NewText
                                        Else
                                            ' Appending CR/LF before each further line makes it a
                                            ' separate paragraph of Body, so paragraph n of Body
                                            ' matches Level(n) in the formatting loops.
                                            Body.TextFrame2.TextRange.Text += vbCrLf
                                            Body.TextFrame2.TextRange.Text += NewText
                                        End If

                                        ' The array grows only when the last slot is already
                                        ' filled. Starting from {-1, -1}, the first sub-bullet
                                        ' writes Level(1), and the second grows the array to {-1,
                                        ' x, -1} and then writes Level(2).
                                        If (Level(UBound(Level)) <> -1) Then
                                            ReDim Preserve Level(UBound(Level) + 1)
                                        End If

                                        Level(UBound(Level)) = ParaRange.ParagraphFormat.IndentLevel

                                    End If
                                End If
                            Next

                            ' The last slide built has no following level-1 bullet to trigger its
                            ' formatting, so the same bullet, indent, style and spacing pass is
                            ' repeated here once the loop ends.
                            If Not IsNothing(Body) Then
                                Dim ParaCount As Integer = 1

                                For Each ParaRangeInner As Microsoft.Office.Core.TextRange2 In Body.TextFrame2.TextRange.Paragraphs
                                    ParaRangeInner.ParagraphFormat.Bullet.Visible = MsoTriState.msoTrue
                                    If Level(ParaCount) > 1 Then
                                        ParaRangeInner.ParagraphFormat.IndentLevel = Level(ParaCount) - 1
                                    Else
                                        ParaRangeInner.ParagraphFormat.IndentLevel = Level(ParaCount)
                                    End If

                                    ParaCount = ParaCount + 1
                                Next
                                AdjustBulletPointsStyle(Body)
                                AdjustBulletPointsSpacing(Body, True)
                            End If
                        Else
                            MsgBox(My.Resources.ResourceManager.GetString("SelectOneShapeWithText"))
                        End If
                        SelectedShape = Nothing
                    Else
                        MsgBox(My.Resources.ResourceManager.GetString("SelectOneShapeWithText"))
                    End If
                Else
                    MsgBox(My.Resources.ResourceManager.GetString("SelectOneShapeWithText"))
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes every selected picture after the first take the first shape's size and aspect ratio by
    ''' scaling and cropping. It also copies the first shape's autoshape outline and, when the first
    ''' shape is a picture, its brightness and contrast.
    ''' </summary>
    Public Sub CropPicturesSimilarly()
        If AccessGranted Then
            Dim AppWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(AppWindow) Then
                Utilities.Log("CropPicturesSimilarly", Journal.EntryType.Telemetry)

                If AppWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then

                    With AppWindow.Selection
                        If .ShapeRange.Count >= 2 Then

                            ' A reference height of zero makes the ratio undefined, so the command
                            ' then does nothing and shows no message.
                            If .ShapeRange(1).Height <> 0 Then

                                ' The first shape in the selection is the reference; its
                                ' width-to-height ratio decides for each picture whether its sides
                                ' or its top and bottom are cropped.
                                Dim Ratio As Double = .ShapeRange(1).Width / .ShapeRange(1).Height

                                For i = 2 To .ShapeRange.Count
                                    If .ShapeRange(i).Type = Microsoft.Office.Core.MsoShapeType.msoPicture Then
                                        ' Aspect locking is switched off so Height and Width can
                                        ' be set independently; the saved state is put back after
                                        ' resizing.
                                        Dim LockStatus_ As MsoTriState = .ShapeRange(i).LockAspectRatio
                                        .ShapeRange(i).LockAspectRatio = Microsoft.Office.Core.MsoTriState.msoFalse

                                        If .ShapeRange(i).Height <> 0 Then
                                            Dim PictureRatio As Double = .ShapeRange(i).Width / .ShapeRange(i).Height
                                            If PictureRatio >= Ratio Then
                                                ' The picture shape is wider than expected, its width possibly needs to be cropped

                                                Dim RatioShape1ToThisShape As Double = .ShapeRange(1).Height / .ShapeRange(i).Height
                                                ' Example: reference 200×100 (ratio 2), picture
                                                ' 300×100 (ratio 3). The factor is 1, so the frame
                                                ' becomes 100 high and 200 wide while the image
                                                ' stays 300 wide, cropping 100 pt across its width.
                                                Dim scaledPictureWidth As Double = .ShapeRange(i).Width * RatioShape1ToThisShape

                                                .ShapeRange(i).Height = .ShapeRange(i).Height * RatioShape1ToThisShape
                                                .ShapeRange(i).Width = .ShapeRange(1).Width
                                                ' Setting the picture width after the frame width
                                                ' keeps the image at its scaled size inside the
                                                ' narrower frame, so the excess is cropped instead
                                                ' of squeezed.
                                                .ShapeRange(i).PictureFormat.Crop.PictureWidth = scaledPictureWidth
                                            Else
                                                If .ShapeRange(i).Width = 0 Then
                                                    Continue For
                                                End If
                                                ' The picture shape is narrower than expected, its height possibly needs to be cropped
                                                Dim RatioShape1ToThisShape As Double = .ShapeRange(1).Width / .ShapeRange(i).Width
                                                ' Example: reference 200×100, picture 100×100 (ratio
                                                ' 1). The factor is 2, so the frame becomes 200×100
                                                ' while the image is 200 high, cropping 100 pt
                                                ' across its height.
                                                Dim scaledPictureHeight As Double = .ShapeRange(i).Height * RatioShape1ToThisShape

                                                .ShapeRange(i).Width = .ShapeRange(i).Width * RatioShape1ToThisShape
                                                .ShapeRange(i).Height = .ShapeRange(1).Height
                                                .ShapeRange(i).PictureFormat.Crop.PictureHeight = scaledPictureHeight

                                            End If
                                            ' Copying the autoshape type gives the picture the
                                            ' reference shape's outline, such as a rounded
                                            ' rectangle.
                                            .ShapeRange(i).AutoShapeType = .ShapeRange(1).AutoShapeType
                                            If .ShapeRange(1).Type = MsoShapeType.msoPicture Then
                                                .ShapeRange(i).PictureFormat.Brightness = .ShapeRange(1).PictureFormat.Brightness
                                                .ShapeRange(i).PictureFormat.Contrast = .ShapeRange(1).PictureFormat.Contrast
                                            End If

                                            .ShapeRange(i).LockAspectRatio = LockStatus_
                                        End If

                                    End If
                                Next i


                            End If
                        Else
                            ' Fewer than two shapes gives no reference-and-target pair; non-shape
                            ' selections end silently.
                            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
                        End If
                    End With

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves the selected slides to the end of the deck. First it makes sure a backup divider slide
    ''' exists, reusing one found by name or by its title text.
    ''' </summary>
    Public Sub SendSlidesToBackUp()
        If AccessGranted Then
            Dim AppWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(AppWindow) Then
                Utilities.Log("SendSlidesToBackUp", Journal.EntryType.Telemetry)
                Dim AppSlide As PowerPoint.Slide = AppWindow.View.Slide
                Dim MarkBackUpSlide As PowerPoint.Slide = Nothing

                Dim SlidesArray As Microsoft.Office.Interop.PowerPoint.Slides = Globals.ThisAddIn.Application.ActivePresentation.Slides

                ' With no slide selection, the slide shown in the window is selected so the cut
                ' below takes that whole slide; if the selection is still not slides, the command
                ' stops.
                If AppWindow.Selection.Type <> PpSelectionType.ppSelectionSlides Then
                    AppSlide.Select()

                    If IsNothing(AppSlide) Then
                        MsgBox(My.Resources.ResourceManager.GetString("SelectSlidesSendToBack"))
                        Exit Sub
                    Else
                        If AppWindow.Selection.Type <> PpSelectionType.ppSelectionSlides Then
                            MsgBox(My.Resources.ResourceManager.GetString("SelectSlidesSendToBack"))
                            Exit Sub
                        End If
                    End If
                End If

                Dim FoundAlready As Boolean = False
                ' A divider counts as present if any slide's name contains "Backup_divider" or its
                ' title reads "backup" in any letter case; the first match ends the search.
                For Each MarkBackUpSlide In Globals.ThisAddIn.Application.ActivePresentation.Slides
                    If MarkBackUpSlide.Shapes.HasTitle OrElse InStr(MarkBackUpSlide.Name, "Backup_divider") > 0 Then
                        If InStr(MarkBackUpSlide.Name, "Backup_divider") > 0 Then
                            FoundAlready = True
                            Exit For
                        ElseIf MarkBackUpSlide.Shapes.HasTitle Then
                            If MarkBackUpSlide.Shapes.Title.HasTextFrame Then
                                If LCase(MarkBackUpSlide.Shapes.Title.TextFrame2.TextRange.Text) = "backup" Then
                                    FoundAlready = True
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next

                If Not FoundAlready Then
                    Try
                        MarkBackUpSlide = CreateNewSlideLast("Backup")
                        ' The name marks the divider for later runs, which find it even if its
                        ' title text has been edited.
                        MarkBackUpSlide.Name = "Backup_divider"

                        If MarkBackUpSlide.Shapes.HasTitle Then
                            If MarkBackUpSlide.Shapes.Title.HasTextFrame Then
                                MarkBackUpSlide.Shapes.Title.TextFrame2.TextRange.Text = "Backup"
                            Else
                                Dim Title As Shape = Nothing
                                Title = MarkBackUpSlide.Shapes.AddTitle
                                If Title IsNot Nothing Then
                                    Title.TextFrame2.TextRange.Text = "Backup"
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' Failures while creating or naming the divider are only logged, and the
                        ' selected slides are still moved.
                        Utilities.Log("A backup divider already existed", Journal.EntryType.Err)
                    End Try

                End If

                AppWindow.Selection.Cut()
                ' The deck's count is read after the cut, so this selects whatever is now the last
                ' slide, which is the reference for where Paste inserts the cut slides.
                AppWindow.Presentation.Slides.Range(AppWindow.Presentation.Slides.Range().Count).Select()
                AppWindow.Presentation.Slides.Paste()

            End If
        End If
    End Sub
    Public Sub StyleTable()

    End Sub
    ''' <summary>
    ''' Draws a circular progress marker in the slide centre: a grey disc with a darker
    ''' accent-coloured pie over it, covering currentQuarter of totalQuarters equal parts clockwise
    ''' from the top, with both shapes grouped.
    ''' </summary>
    Public Sub CreateMoon(totalQuarters As Integer, currentQuarter As Integer)
        ' Lighten quarter moons

        If AccessGranted Then

            ' Rejects negative totals and a current part beyond the total, so the pie never sweeps
            ' more than the full circle.
            If totalQuarters < 0 Or currentQuarter > totalQuarters Then
                Exit Sub
            End If

            Dim AppWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(AppWindow) Then

                Utilities.Log("CreateMoon", Journal.EntryType.Telemetry)
                Dim AppSlide As PowerPoint.Slide = AppWindow.View.Slide

                ' Get Slide width
                Dim SlideWidth As Single = AppWindow.Presentation.PageSetup.SlideWidth

                Dim pushLeft As Single = 0

                Dim width As Integer = 25
                Dim height As Integer = 25

                Dim startingAngleTotal As Integer = -90
                ' The pie's sweep starts at -90 degrees (top), so the full range is 270 - (-90) =
                ' 360 degrees.
                Dim rangeLeft As Integer = 270 - startingAngleTotal

                ' Example: 4 parts give 90 degrees each. CInt rounds, so 7 parts give 51 degrees
                ' each, and 7 of 7 ends at 267 rather than 270, leaving a 3-degree gap.
                Dim rotationQuarter As Integer = CInt(rangeLeft / totalQuarters)

                ' Both shapes use the same 25×25 box centred on the slide, so the pie lies exactly
                ' over the disc.
                Dim posx As Integer = CInt((SlideWidth - width) / 2)
                Dim posy As Integer = CInt((AppWindow.Presentation.PageSetup.SlideHeight - height) / 2)


                ' The back disc uses the theme's Background1 colour darkened by 35% and is tagged
                ' as the moon background for later recognition.
                Dim OvalBack As Shape = AppSlide.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, posx, posy, width, height)
                With OvalBack
                    .Fill.Visible = MsoTriState.msoTrue
                    .Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
                    .Fill.ForeColor.TintAndShade = 0
                    .Fill.ForeColor.Brightness = -0.35
                    .Fill.Transparency = 0
                    .Fill.Solid()
                    .Line.Visible = MsoTriState.msoFalse
                    .Tags.Add("SPECIAL_SHAPE_TYPE", "ST_MOON_BACKGROUND")
                End With

                ' The front pie uses Accent1 darkened by 50% and gets the matching foreground tag.
                Dim OvalFront As Shape = AppSlide.Shapes.AddShape(MsoAutoShapeType.msoShapePie, posx, posy, width, height)
                With OvalFront
                    .Fill.Visible = MsoTriState.msoTrue
                    .Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                    .Fill.ForeColor.TintAndShade = 0
                    .Fill.ForeColor.Brightness = -0.5
                    .Fill.Transparency = 0
                    .Fill.Solid()
                    .Line.Visible = MsoTriState.msoFalse
                    ' The pie spans currentQuarter quarters from -90 degrees: one of 4 spans -90 to
                    ' 0 degrees.
                    .Adjustments.Item(2) = startingAngleTotal + rotationQuarter * currentQuarter
                    ' Adjustment 1 fixes the start of the slice at the top; adjustment 2, set
                    ' above, is its end angle. For 3 of 8 the end is -90 + 45×3 = 45 degrees.
                    .Adjustments.Item(1) = -90

                    .Tags.Add("SPECIAL_SHAPE_TYPE", "ST_MOON_FOREGROUND")

                End With

                Dim Names() As String = {OvalBack.Name, OvalFront.Name}

                ' Grouping by the two shapes' names makes the disc and pie move and resize
                ' together.
                AppSlide.Shapes.Range(Names).Group()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a curved arrow through GenerateCurvedArrow and turns it to point in the requested
    ''' direction.
    ''' </summary>
    Public Sub CreateCurvedArrow(direction As String)
        If AccessGranted Then

            Dim AppWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If Not IsNothing(AppWindow) Then

                Utilities.Log("CreateCurvedArrow", Journal.EntryType.Telemetry)
                Dim AppSlide As PowerPoint.Slide = AppWindow.View.Slide

                Dim GraphArrow As PowerPoint.Shape = GenerateCurvedArrow()


                If Not IsNothing(GraphArrow) Then
                    ' "Left" flips vertically, "Top" flips and turns 180 degrees, "Bottom" only
                    ' turns 180 degrees; any other value, such as "Right", keeps the arrow's
                    ' generated orientation.
                    If direction = "Left" Then
                        GraphArrow.Flip(MsoFlipCmd.msoFlipVertical)
                    ElseIf direction = "Top" Then
                        GraphArrow.Flip(MsoFlipCmd.msoFlipVertical)
                        GraphArrow.IncrementRotation(180)
                    ElseIf direction = "Bottom" Then
                        GraphArrow.IncrementRotation(180)
                    End If
                End If

            End If
        End If
    End Sub

End Class
