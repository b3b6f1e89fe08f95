' Runs the add-in's commands on the current PowerPoint selection: grid commands that treat the
' selected shapes as a ShapeTable, pasting onto several slides, deleting a marked shape from many
' slides, and tidying chevrons. Each public command first checks AccessGranted, then gets the
' editing window from GetActiveEditingDocWindow and quits silently if there is none. It then logs
' a telemetry entry and checks the selection type before doing anything. The delete-on-slides
' commands share the leftShapeForDeletion, topShapeForDeletion, shapeTypeForDeletion and
' autoshapeTypeForDeletion fields. EarmarkForDeletion must fill these fields before DeleteOnSlides
' can match anything, and ReadyToDeleteOnSlides reports whether they are set.
Imports System.Text

Imports Microsoft.Office
Imports Microsoft.Office.Interop

Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase


#Region "Shape Tables"

    ''' <summary>
    ''' Builds a ShapeTable from the selected shapes and passes its count of non-separator rows to
    ''' the insert dialog. It inserts only when that count is above zero and the dialog returns Ok.
    ''' </summary>
    Public Sub InsertStRowAfter()
        If AccessGranted = False Then Exit Sub
        Dim tDocWnd As PowerPoint.DocumentWindow

        tDocWnd = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("InsertStColumnAfter", Journal.EntryType.Telemetry)
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If tDocWnd.Selection.ShapeRange.Count > 0 Then
                Dim tShapeTable As New ShapeTable(tDocWnd.Selection.ShapeRange)
                If tShapeTable.IsEmpty = False Then
                    Dim tRowCount As Integer = tShapeTable.NonSeparatorsRowCount
                    If tRowCount > 0 Then
                        Dim tInputForm As New InsertInShapeTableForm(InsertInShapeTableForm.FormType.Rows, tRowCount)
                        tInputForm.ShowDialog()
                        ' Status Ok means the dialog was confirmed. Any other status leaves the
                        ' table untouched. The chosen position is lowered by one before the call,
                        ' and KeepSize is passed negated.
                        If tInputForm.Status = InsertInShapeTableForm.FormStatus.Ok Then tShapeTable.InsertRow(tInputForm.Value - 1, Not tInputForm.KeepSize, tInputForm.CopySeparatorsCB.Checked)
                        ' Forms shown with ShowDialog are not disposed when they close, so the
                        ' dialog is disposed here whether or not it was confirmed.
                        tInputForm.Dispose()
                        tInputForm = Nothing
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like InsertStRowAfter, but for columns: it counts the non-separator columns and opens
    ''' the dialog in Columns mode.
    ''' </summary>
    Public Sub InsertStColumnAfter()
        If AccessGranted = False Then Exit Sub
        Dim tDocWnd As PowerPoint.DocumentWindow

        tDocWnd = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("InsertStColumnAfter", Journal.EntryType.Telemetry)
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If tDocWnd.Selection.ShapeRange.Count > 0 Then
                Dim tShapeTable As New ShapeTable(tDocWnd.Selection.ShapeRange)
                If tShapeTable.IsEmpty = False Then
                    Dim tColCount As Integer = tShapeTable.NonSeparatorsColCount
                    If tColCount > 0 Then
                        Dim tInputForm As New InsertInShapeTableForm(InsertInShapeTableForm.FormType.Columns, tColCount)
                        tInputForm.ShowDialog()
                        ' As with rows, the dialog value is made zero-based, so choosing 1 passes
                        ' 0 to InsertColumn.
                        If tInputForm.Status = InsertInShapeTableForm.FormStatus.Ok Then tShapeTable.InsertColumn(tInputForm.Value - 1, Not tInputForm.KeepSize, tInputForm.CopySeparatorsCB.Checked)
                        tInputForm.Dispose()
                        tInputForm = Nothing
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Lines up the selected shapes as a grid with FixLayout, using either the stored default
    ''' spacing or spacing entered in the dialog.
    ''' </summary>
    Public Sub AlignShapesAsTable()
        If AccessGranted = False Then Exit Sub

        Dim tDocWnd As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        Log("AlignShapesAsTable", Journal.EntryType.Telemetry)
        If IsNothing(tDocWnd) Then Exit Sub
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If tDocWnd.Selection.ShapeRange.Count > 0 Then
                Dim tOk As Boolean = True
                ' These stored defaults are used unless the spacing dialog is shown; once shown,
                ' nothing moves unless it is confirmed.
                Dim tColSp As Single = mDefaultStColumnSpacing
                Dim tRowSp As Single = mDefaultStRowSpacing
                ' When AskForShapeTableSpacing is set, tOk starts False, so cancelling the dialog
                ' skips FixLayout.
                If AskForShapeTableSpacing Then
                    tOk = False
                    Dim tShapeTableSpacingForm As New ShapeTableSpacingForm()
                    tShapeTableSpacingForm.LoadValuesFromSettings()
                    tShapeTableSpacingForm.ShowDialog()
                    If tShapeTableSpacingForm.Proceed Then
                        ' The confirmed values are saved first, so LoadValuesFromSettings offers
                        ' them again the next time the dialog opens.
                        tShapeTableSpacingForm.SaveValuesToSettings()
                        tOk = True
                        ' The up-down controls hold centimetres, and CentimetersToPoints converts
                        ' them before they reach FixLayout, which is given the row spacing first
                        ' and the column spacing second.
                        tColSp = CentimetersToPoints(CType(tShapeTableSpacingForm.ColumnSpacingUD.Value, Single))
                        tRowSp = CentimetersToPoints(CType(tShapeTableSpacingForm.RowSpacingUD.Value, Single))
                    End If
                    tShapeTableSpacingForm.Dispose()
                    tShapeTableSpacingForm = Nothing
                End If

                If tOk = True Then
                    ' Unlike most commands here, this one does not check IsEmpty before calling
                    ' FixLayout.
                    Dim tShapeTable As New ShapeTable(tDocWnd.Selection.ShapeRange)
                    tShapeTable.FixLayout(tRowSp, tColSp)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the ShapeTable's data out with CopyDataAsTable. Unlike the grid commands above, it
    ''' shows a message when the selection is not shapes or is empty instead of quitting silently.
    ''' </summary>
    Public Sub CopyDataToTable()
        If AccessGranted = False Then Exit Sub

        Dim tDocWnd As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("CopyDataToTable", Journal.EntryType.Telemetry)
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If tDocWnd.Selection.ShapeRange.Count > 0 Then
                Dim tShapeTable As New ShapeTable(tDocWnd.Selection.ShapeRange)
                tShapeTable.CopyDataAsTable()
            Else
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShape"))
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShape"))
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CopyDataToTable in the other direction, calling PasteDataToShapes on the selected
    ''' shapes, with the same messages for a bad selection.
    ''' </summary>
    Public Sub PasteDataToTable()
        If AccessGranted = False Then Exit Sub

        Dim tDocWnd As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("PasteDataToTable", Journal.EntryType.Telemetry)
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If tDocWnd.Selection.ShapeRange.Count > 0 Then
                Dim tShapeTable As New ShapeTable(tDocWnd.Selection.ShapeRange)
                tShapeTable.PasteDataToShapes()
            Else
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShape"))
            End If
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShape"))
        End If
    End Sub

    Public Sub ClearSTUselessSeparators()
        If AccessGranted = False Then Exit Sub
        Dim tDocWnd As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("ClearSTUselessSeparators", Journal.EntryType.Telemetry)
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If tDocWnd.Selection.ShapeRange.Count > 0 Then
                Dim tShapeTable As New ShapeTable(tDocWnd.Selection.ShapeRange)
                If tShapeTable.IsEmpty = False Then
                    ' Both Boolean flags are passed as True.
                    tShapeTable.ClearUselessSeparators(True, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' AdjustRowHeight reports success as a Boolean, and a False result is shown to the user as a
    ''' message.
    ''' </summary>
    Public Sub AdjustSTrowsHeightToText()
        If AccessGranted = False Then Exit Sub
        Dim tDocWnd As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("AdjustSTrowsHeightToText", Journal.EntryType.Telemetry)
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If tDocWnd.Selection.ShapeRange.Count > 0 Then
                Dim tShapeTable As New ShapeTable(tDocWnd.Selection.ShapeRange)
                If tShapeTable.IsEmpty = False Then
                    If tShapeTable.AdjustRowHeight() = False Then
                        MsgBox(My.Resources.AdjustSTrowHeightFailed)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives the ShapeTable to the resize form before showing it, so the form works on this
    ''' selection.
    ''' </summary>
    Public Sub LaunchStSizingDialog()
        If AccessGranted = False Then Exit Sub
        Dim tDocWnd As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("LaunchStSizingDialog", Journal.EntryType.Telemetry)
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If tDocWnd.Selection.ShapeRange.Count > 0 Then
                Dim tShapeTable As New ShapeTable(tDocWnd.Selection.ShapeRange)
                If tShapeTable.IsEmpty = False Then
                    Dim tInputForm As New ShapeTableResizeForm
                    tInputForm.SetShapeTable(tShapeTable)
                    ' An exception raised while the dialog is open is logged as an error and not
                    ' rethrown. The Finally block disposes the form on both paths.
                    Try
                        tInputForm.ShowDialog()
                    Catch ex As Exception
                        Utilities.journal.Log("An error occured while (trying to) use the ShapeTable sizing form", Journal.EntryType.Err)
                    Finally
                        tInputForm.Dispose()
                        tInputForm = Nothing
                    End Try
                End If
            End If
        End If
    End Sub

#End Region

#Region "Paste and delete on slides"
    ''' <summary>
    ''' Pastes the clipboard once onto each slide in a slide selection, so three selected slides
    ''' receive three separate copies.
    ''' </summary>
    Public Sub PasteOnSlides()
        If AccessGranted = False Then Exit Sub

        Dim tDocWnd As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("PasteOnSlides", Journal.EntryType.Telemetry)
        Dim tSlide As PowerPoint.Slide = CType(tDocWnd.View.Slide, PowerPoint.Slide)
        ' Only a slide selection, as made in the thumbnail pane, is accepted; any other selection
        ' type shows a message.
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionSlides Then
            For Each slide As PowerPoint.Slide In tDocWnd.Selection.SlideRange
                slide.Shapes.Paste()
            Next
        Else
            MsgBox(My.Resources.SelectSlidesToPaste)
        End If
    End Sub

    ''' <summary>
    ''' Records the position, type, AutoShape type and fill back colour of exactly one selected
    ''' shape. DeleteOnSlides later uses the position and types to find matching shapes.
    ''' </summary>
    Public Sub EarmarkForDeletion()
        If AccessGranted = False Then Exit Sub

        Dim tDocWnd As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("EarmarkForDeletion", Journal.EntryType.Telemetry)
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If tDocWnd.Selection.ShapeRange.Count = 1 Then
                leftShapeForDeletion = tDocWnd.Selection.ShapeRange.Item(1).Left
                topShapeForDeletion = tDocWnd.Selection.ShapeRange.Item(1).Top
                shapeTypeForDeletion = tDocWnd.Selection.ShapeRange.Item(1).Type
                autoshapeTypeForDeletion = tDocWnd.Selection.ShapeRange.Item(1).AutoShapeType
                backgroundFillShapeForDeletion = tDocWnd.Selection.ShapeRange.Item(1).Fill.BackColor
                ' Invalidating the control makes the ribbon ask for that button's state again now
                ' that the marked values have changed.
                mRibbon.Invalidate("DeleteOnSlidesButtonLarge")
            Else
                MsgBox(My.Resources.SelectOneShape)
            End If
        Else
            MsgBox(My.Resources.SelectOneShape)
        End If
    End Sub

    ''' <summary>
    ''' ResetEarmarkedVariables sets leftShapeForDeletion to -2000, below the -1000 threshold, so
    ''' this returns False after a reset. A marked shape whose Left is -1000 or less also reads as
    ''' not ready.
    ''' </summary>
    Public ReadOnly Property ReadyToDeleteOnSlides As Boolean
        Get
            Return (leftShapeForDeletion > -1000)
        End Get
    End Property
    ''' <summary>
    ''' Puts the marked shape fields back to their sentinel and zero values, which clears the ready
    ''' state.
    ''' </summary>
    Private Sub ResetEarmarkedVariables()
        leftShapeForDeletion = -2000
        topShapeForDeletion = -2000
        shapeTypeForDeletion = 0
        autoshapeTypeForDeletion = 0
        backgroundFillShapeForDeletion = Nothing
    End Sub

    Public Sub DeleteOnSlides()
        If AccessGranted = False Then Exit Sub

        Dim tDocWnd As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("DeleteOnSlides", Journal.EntryType.Telemetry)
        ' Uses the SlideRange of the selection whatever the selection type is, and stops with a
        ' message only when it is Nothing.
        Dim tSlideRange As PowerPoint.SlideRange = tDocWnd.Selection.SlideRange
        If tSlideRange Is Nothing Then
            MsgBox(My.Resources.SelectSlidesToSearchForDeletion)
            Exit Sub
        End If
        Dim totalDeleted As Integer = 0

        For Each slide As PowerPoint.Slide In tSlideRange
            ' The loop runs backwards so that deleting a shape does not shift the indexes of
            ' shapes not yet checked.
            For index As Integer = slide.Shapes.Count To 1 Step -1
                Dim slideShape As PowerPoint.Shape = slide.Shapes(index)
                ' A shape matches when its Type and AutoShapeType equal the marked values and its
                ' top-left corner lies within 15 points of the marked one. For a shape marked at
                ' Left 100, Top 200, a shape at 109, 212 is 15 away and matches, while one at 110,
                ' 212 is about 15.6 away and does not.
                If slideShape.Type = shapeTypeForDeletion AndAlso slideShape.AutoShapeType = autoshapeTypeForDeletion AndAlso Math.Sqrt((slideShape.Top - topShapeForDeletion) ^ 2 + (slideShape.Left - leftShapeForDeletion) ^ 2) <= 15 Then
                    slideShape.Delete()
                    totalDeleted += 1
                    ' Exit For stops after the first match, so at most one shape, the
                    ' highest-indexed match, is deleted per slide.
                    Exit For
                End If
            Next
        Next
        ' The marked values are cleared only when something was deleted. If nothing was deleted,
        ' they stay set so the command can be run again on other slides.
        If totalDeleted > 0 Then
            MsgBox(String.Format(My.Resources.xShapesDeleted, totalDeleted))
            ResetEarmarkedVariables()
            mRibbon.Invalidate("DeleteOnSlidesButtonLarge")
        Else
            MsgBox(My.Resources.NoShapesDeleted)
        End If
    End Sub
#End Region

#Region "Chevrons"
    ''' <summary>
    ''' Works only on selected pentagon and chevron AutoShapes and ignores all other shapes. It can
    ''' set their first adjustment to one value, and it can restack them so that shapes further left
    ''' sit above shapes to their right.
    ''' </summary>
    Public Sub AdjustChevrons(adjustAngles As Boolean, adjustZorder As Boolean)
        If AccessGranted = False Then Exit Sub

        Dim tDocWnd As PowerPoint.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(tDocWnd) Then Exit Sub
        Log("AdjustChevrons", Journal.EntryType.Telemetry)
        If tDocWnd.Selection.Type = PowerPoint.PpSelectionType.ppSelectionShapes Then
            If tDocWnd.Selection.ShapeRange.Count > 0 Then
                ' The array is sized to the whole selection, then filled only with matching shapes
                ' from slot 0 upwards.
                Dim selectedChevrons(tDocWnd.Selection.ShapeRange.Count - 1) As PowerPoint.Shape
                If IsNothing(selectedChevrons) Then Exit Sub
                Dim index As Integer = 0
                Dim cTotalToAdjust As Integer = 0
                'copy all chevrons from the selection to a new list
                For Each currentChevron As PowerPoint.Shape In tDocWnd.Selection.ShapeRange
                    If currentChevron.AutoShapeType = Core.MsoAutoShapeType.msoShapePentagon Or currentChevron.AutoShapeType = Core.MsoAutoShapeType.msoShapeChevron Then
                        selectedChevrons(cTotalToAdjust) = currentChevron
                        cTotalToAdjust += 1
                    End If
                Next
                ' This trims the array to the number of matches. With no matches the upper bound
                ' becomes -1, giving an empty array, so the loops that follow do nothing.
                ReDim Preserve selectedChevrons((cTotalToAdjust - 1))
                If adjustAngles = True Then
                    For Each currentChevron As PowerPoint.Shape In selectedChevrons
                        ' Every matched shape gets the same adjustment value of 0.6, so all of
                        ' them end up with the same adjustment whatever each had before.
                        If IsNothing(currentChevron) = False Then currentChevron.Adjustments(1) = 0.6
                    Next
                End If

                If adjustZorder = True Then
                    Dim totalSelectedChevrons As Object = ArrayLength(selectedChevrons)
                    Dim orderedChevrons(CInt(totalSelectedChevrons - 1)) As PowerPoint.Shape

                    For Each currentChevron As PowerPoint.Shape In selectedChevrons
                        If IsNothing(currentChevron) = False Then
                            index = 0 'resets the counter of the new list
                            ' This is an insertion sort by Left. The scan stops at the first empty
                            ' slot or at the first shape further right, and it never goes past the
                            ' last slot. Because the test uses a strict greater-than, a shape with
                            ' the same Left as one already placed goes after it.
                            Do While index < UBound(orderedChevrons)
                                ' OrElse short-circuits, so Left is never read from an empty slot.
                                If IsNothing(orderedChevrons(index)) = True OrElse orderedChevrons(index).Left > currentChevron.Left Then
                                    Exit Do 'if an empty spot or a shape further right is found, exit the loop
                                Else
                                    index += 1 'keep making the counter increase until a per conditions is found
                                End If
                            Loop
                            'if code reaches here, then the bubble-sorting marker (index) has been either set to an empty spot or the right before a too right shape

                            'pushes everything else one more index to the right
                            For subIndex As Integer = UBound(orderedChevrons) To index + 1 Step -1
                                ' This moves each filled slot one place to the right to open the
                                ' gap, and copies nothing from empty slots. For example, with A at
                                ' Left 10, B at Left 50 and one empty slot, inserting C at Left 30
                                ' stops at slot 1, moves B to slot 2 and gives A, C, B.
                                If IsNothing(orderedChevrons(subIndex - 1)) = False Then orderedChevrons(subIndex) = orderedChevrons(subIndex - 1)
                            Next
                            'now insert the current shape on its new home in the list
                            orderedChevrons(index) = currentChevron
                        End If
                    Next

                    'now to bring the chevrons to front - for this I am going right to left (slight advantage, avoids a bit the temporary hiding effect)
                    For index = UBound(orderedChevrons) To 0 Step -1
                        If IsNothing(orderedChevrons(index)) = False Then
                            ' Each call brings one shape to the front, working from the rightmost
                            ' chevron to the leftmost. The leftmost therefore ends on top, and
                            ' each chevron overlaps the one to its right.
                            orderedChevrons(index).ZOrder(Microsoft.Office.Core.MsoZOrderCmd.msoBringToFront)
                        End If
                    Next
                End If
            Else
                ' The same message is shown when nothing is selected and when the selection is not
                ' shapes.
                MsgBox(My.Resources.SelectAtLeastOneShape & ". (" & My.Resources.NonChevronsWillBeIgnored & ")")
            End If
        Else
            MsgBox(My.Resources.SelectAtLeastOneShape & ". (" & My.Resources.NonChevronsWillBeIgnored & ")")
        End If
    End Sub

#End Region

End Class
