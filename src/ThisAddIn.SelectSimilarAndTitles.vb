' Two slide-editing commands for the add-in class: one adds to the current selection every shape
' on the active slide that resembles a single selected shape, and the other writes a bulleted list
' of all slide titles into a new rectangle. Both do nothing unless AccessGranted is true and
' GetActiveEditingDocWindow returns a window, and both log a telemetry entry before changing
' anything. Each looped shape is compared with the selected shape, and line colour, dash style and
' fill colour are checked only when the matching flag is passed.
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports Office = Microsoft.Office.Core
Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Each flag adds one test. With all three False, shapes match on type alone, after the
    ''' placeholder and text box mapping below, and the title and special shapes are still left out.
    ''' </summary>
    Public Sub SelectSimilarShapes(ByVal checkLineColor As Boolean, ByVal checkLineDashStyle As Boolean, ByVal checkFillColor As Boolean)
        If AccessGranted Then

            ' A missing editing window ends the command silently, before anything is logged.
            Dim mDocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
            If IsNothing(mDocWindow) Then
                Exit Sub
            End If
            Log("SelectSimilarShapes", Journal.EntryType.Telemetry)
            ' mSlide is the same slide the loop walks through mDocWindow.View.Slide, and it is
            ' used only for the title lookup.
            Dim mSlide As PowerPoint.Slide = mDocWindow.View.Slide

            ' Any selection kind other than shapes, such as text, slides or nothing, falls to the
            ' SelectOneShape message.
            If mDocWindow.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then

                ' Two or more selected shapes get the same message that a single grouped shape
                ' gets.
                If mDocWindow.Selection.ShapeRange.Count <> 1 Then
                    MsgBox(My.Resources.Resources.ResourceManager.GetString("SelectOneNonGroupedShape"))
                ElseIf IsMoon(mDocWindow.Selection.ShapeRange(1)) Then

                    ' Shapes is 1-based, so i runs from 1 to Count inclusive.
                    Dim i As Integer = 1
                    While i < mDocWindow.View.Slide.Shapes.Count + 1
                        If IsMoon(mDocWindow.View.Slide.Shapes(i)) Then
                            ' A shape whose Select call throws is passed over, and the loop moves
                            ' on to the next index.
                            Try
                                mDocWindow.View.Slide.Shapes(i).Select(False)
                            Catch ex As Exception

                            End Try

                        End If
                        i += 1
                    End While

                ElseIf Not IsGroupedShape(mDocWindow.Selection.ShapeRange(1)) Then 'One Selected Shape which is not grouped
                    Dim i As Integer = 1
                    While i < mDocWindow.View.Slide.Shapes.Count + 1

                        ' The tests below can only clear this flag and never set it back, so a
                        ' shape is selected only if it passes every enabled test.
                        Dim mIdenticalShapes As Boolean = True
                        Dim mSelShapeAutoType As Office.MsoAutoShapeType = mDocWindow.Selection.ShapeRange(1).AutoShapeType
                        Dim mLoopShapeAutoType As Office.MsoAutoShapeType = mDocWindow.View.Slide.Shapes(i).AutoShapeType
                        Dim mSelShapeMsoShapeType As Office.MsoShapeType = mDocWindow.Selection.ShapeRange(1).Type
                        Dim mLoopShapeMsoShapeType As Office.MsoShapeType = mDocWindow.View.Slide.Shapes(i).Type

                        'Convert placholder shapes and textboxes into rectangles
                        If mSelShapeMsoShapeType = Office.MsoShapeType.msoPlaceholder Then
                            mSelShapeMsoShapeType = Office.MsoShapeType.msoAutoShape
                            mSelShapeAutoType = Office.MsoAutoShapeType.msoShapeRectangle
                        End If

                        If mLoopShapeMsoShapeType = Office.MsoShapeType.msoPlaceholder Then
                            mLoopShapeMsoShapeType = Office.MsoShapeType.msoAutoShape
                            mLoopShapeAutoType = Office.MsoAutoShapeType.msoShapeRectangle
                        End If

                        If mSelShapeMsoShapeType = Office.MsoShapeType.msoTextBox Then
                            mSelShapeMsoShapeType = Office.MsoShapeType.msoAutoShape
                            mSelShapeAutoType = Office.MsoAutoShapeType.msoShapeRectangle
                        End If

                        If mLoopShapeMsoShapeType = Office.MsoShapeType.msoTextBox Then
                            mLoopShapeMsoShapeType = Office.MsoShapeType.msoAutoShape
                            mLoopShapeAutoType = Office.MsoAutoShapeType.msoShapeRectangle
                        End If

                        'see if the shape types are the same
                        If mSelShapeMsoShapeType <> mLoopShapeMsoShapeType Then
                            mIdenticalShapes = False
                        End If

                        'the getTitle.id will cause an error message
                        If mSlide.Shapes.HasTitle Then
                            If mDocWindow.View.Slide.Shapes(i).Id = mSlide.Shapes.Title.Id Then
                                mIdenticalShapes = False
                            End If
                        End If

                        'Skip special shapes
                        If IsSpecialShape(mDocWindow.View.Slide.Shapes(i)) Then
                            mIdenticalShapes = False
                        End If
                        ' AutoShapeType is compared only when the looped shape is an autoshape
                        ' after mapping, so two pictures match without regard to it.
                        If mLoopShapeMsoShapeType = Office.MsoShapeType.msoAutoShape AndAlso mSelShapeAutoType <> mLoopShapeAutoType Then
                            mIdenticalShapes = False
                        End If

                        If checkLineColor Then
                            ' A shape with a visible line never matches one without. Colours are
                            ' compared only when the looped shape's line is visible.
                            If mDocWindow.View.Slide.Shapes(i).Line.Visible <> mDocWindow.Selection.ShapeRange(1).Line.Visible Then
                                mIdenticalShapes = False
                            End If
                            If mDocWindow.View.Slide.Shapes(i).Line.Visible Then
                                If mDocWindow.View.Slide.Shapes(i).Line.ForeColor.RGB <> mDocWindow.Selection.ShapeRange(1).Line.ForeColor.RGB Then
                                    mIdenticalShapes = False
                                End If
                            End If
                        End If
                        If checkLineDashStyle Then
                            If mDocWindow.View.Slide.Shapes(i).Line.Visible <> mDocWindow.Selection.ShapeRange(1).Line.Visible Then
                                mIdenticalShapes = False
                            End If
                            If mDocWindow.View.Slide.Shapes(i).Line.Visible Then
                                If mDocWindow.View.Slide.Shapes(i).Line.DashStyle <> mDocWindow.Selection.ShapeRange(1).Line.DashStyle Then
                                    mIdenticalShapes = False
                                End If
                            End If
                        End If
                        If checkFillColor Then


                            ' Fill is not compared when the selected shape is a line or a picture.
                            ' Otherwise fill visibility must agree, and the colour is compared
                            ' only when the selected shape's fill is visible.
                            If Not (mSelShapeMsoShapeType = Office.MsoShapeType.msoLine) And Not (mSelShapeMsoShapeType = Office.MsoShapeType.msoPicture) Then

                                If mDocWindow.View.Slide.Shapes(i).Fill.Visible <> mDocWindow.Selection.ShapeRange(1).Fill.Visible Then
                                    mIdenticalShapes = False
                                End If
                                If mDocWindow.Selection.ShapeRange(1).Fill.Visible Then
                                    If mDocWindow.View.Slide.Shapes(i).Fill.ForeColor.RGB <> mDocWindow.Selection.ShapeRange(1).Fill.ForeColor.RGB Then
                                        mIdenticalShapes = False
                                    End If
                                End If
                            End If
                        End If

                        If mIdenticalShapes Then
                            ' Select(False) adds to the existing selection instead of replacing
                            ' it, so the originally selected shape stays selected whatever the
                            ' tests decide for it.
                            mDocWindow.View.Slide.Shapes(i).Select(False)
                        End If
                        i += 1
                    End While
                Else
                    ' Reached when the single selected shape is grouped.
                    MsgBox(My.Resources.Resources.ResourceManager.GetString("SelectOneNonGroupedShape"))
                End If
            Else
                MsgBox(My.Resources.Resources.ResourceManager.GetString("SelectOneShape"))
                Exit Sub
            End If

        End If
    End Sub

    Public Sub SummarizeTitles()
        ' Without access, the command returns before looking for a window.
        If Not AccessGranted Then
            Exit Sub
        Else


            Dim mDocWindow As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()

            If IsNothing(mDocWindow) Then
                Exit Sub
            End If
            Log("SummarizeTitles", Journal.EntryType.Telemetry)
            ' Dim mTitles(1) creates two empty slots at indices 0 and 1, and titles are appended
            ' after them.
            Dim mTitles(1) As String
            ' Every slide in the active presentation is scanned, not just the one shown in the
            ' window.
            For Each mSlide As PowerPoint.Slide In Application.ActivePresentation.Slides
                If mSlide.Shapes.HasTitle Then
                    If mSlide.Shapes.Title.TextFrame2.TextRange.Text <> "" Then
                        ' Each non-empty title grows the array by one slot. Three titled slides
                        ' give five slots, with the titles at indices 2 to 4.
                        ReDim Preserve mTitles(UBound(mTitles) + 1)
                        mTitles(UBound(mTitles)) = mSlide.Shapes.Title.TextFrame2.TextRange.Text
                    End If
                End If
            Next
            ' The list shape is added to the slide shown in the editing window as an 800 by 300
            ' rectangle at the top-left corner. It is added before it is known whether any title
            ' exists.
            Dim shapeTitle As PowerPoint.Shape = CType(mDocWindow.View.Slide, PowerPoint.Slide).Shapes.AddShape(Microsoft.Office.Core.MsoAutoShapeType.msoShapeRectangle, 0, 0, 800, 300)
            Dim index As Integer = 1
            ' Only the two empty starting slots: no slide has a title.
            If mTitles.Count = 2 Then
                shapeTitle.TextFrame2.TextRange.Text = My.Resources.Resources.ResourceManager.GetString("NoTitlesInTheDocument")
            Else
                For Each mTitle In mTitles
                    ' mTitles starts with two empty slots (index 0 and 1) from its declaration,
                    ' and whitespace-only titles pass the check above, so this skips both; index
                    ' counts only the titles actually written, and no line break follows the last.
                    If Not IsNothing(mTitle) AndAlso mTitle.Trim() <> String.Empty Then
                        shapeTitle.TextFrame2.TextRange.Text += mTitle
                        ' The count of non-blank entries is recomputed on each pass. With three
                        ' titles, index values 1 and 2 differ from 3 and get a line break, while
                        ' the third does not, so no empty paragraph is left at the end.
                        If index <> mTitles.Count(Function(t) Not IsNothing(t) AndAlso t.Trim() <> String.Empty) Then
                            shapeTitle.TextFrame2.TextRange.Text += vbCrLf
                        End If
                        index += 1
                    End If
                Next
                ' Reached when every collected title is blank after trimming, which leaves the
                ' rectangle empty. The fallback text here is fixed English rather than a resource
                ' string.
                If shapeTitle.TextFrame2.TextRange.Text.Trim() = String.Empty Then
                    shapeTitle.TextFrame2.TextRange.Text = "There are no titles in this presentation." & vbCrLf & "Make sure to use PowerPoint's 'title' placeholders."
                End If
            End If
            ' Every item enumerated from the finished text range gets a visible bullet at indent
            ' level 1, including the lines of either fallback message.
            For Each paragraph In shapeTitle.TextFrame2.TextRange()
                paragraph.ParagraphFormat.Bullet.Visible = Office.MsoTriState.msoTrue
                paragraph.ParagraphFormat.IndentLevel = 1
            Next paragraph
            mVisualStyle.TextBoxStyle.StyleStandardTextBox(shapeTitle, Microsoft.Office.Core.MsoTriState.msoTriStateMixed)
            ' Centering moves the rectangle away from the top-left corner where it was created.
            CenterShapeOnSlide(shapeTitle)
            AdjustBulletPointsStyle(shapeTitle)
            AdjustBulletPointsSpacing(shapeTitle, False)
        End If
    End Sub

End Class
