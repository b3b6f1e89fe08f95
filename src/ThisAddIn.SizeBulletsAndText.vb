' Provides PowerPoint commands that act on the selection in the active editing window: giving
' shapes the size of the first one, normalizing bullet style, indents and paragraph spacing,
' recoloring bold text with a theme accent, swapping text between two shapes, setting the proofing
' language, and replacing text with "...". Every public command except AdjustBullets first checks
' AccessGranted, and every one then requires a window from GetActiveEditingDocWindow and logs a
' telemetry entry before touching the selection. TriggerBulletParametersDialog saves the dialog's
' ParagraphStyleParameters and can then call AdjustBullets, which runs AdjustBulletPointsStyle and
' then AdjustBulletPointsSpacing on each selected shape. TriggerBoldedTextDialog writes the shared
' boldColorForText field, which ColorBoldText reads to pick the accent color.
Imports System.Math
Imports Microsoft.Office.Tools
Imports PPt = Microsoft.Office.Interop.PowerPoint
Imports Office = Microsoft.Office.Core
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Forms


Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

#Region "Bullets"

    ''' <summary>
    ''' appelé au clic sur le bouton de mise à la même taille de toutes les formes sélectionnées
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MakeSelectedShapesSameSize()
        ' Both guards exit silently, and the telemetry entry is written only once access is
        ' granted and an editing window exists.
        If AccessGranted = False Then Exit Sub
        Dim wdw As PPt.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(wdw) Then Exit Sub
        Utilities.Log("MakeSelectedShapesSameSize", Journal.EntryType.Telemetry)
        ' Only a shape selection with at least two shapes is handled. A text selection or a single
        ' shape shows the same message.
        If wdw.Selection.Type = PPt.PpSelectionType.ppSelectionShapes Then
            If wdw.Selection.ShapeRange.Count > 1 Then

                ' The first selected shape is the reference, and its size is rounded to whole
                ' points by CInt, so a width of 100.6 becomes 101 for every other shape, and the
                ' reference itself is never resized.
                Dim w As Integer = CInt(wdw.Selection.ShapeRange.Item(1).Width)
                Dim h As Integer = CInt(wdw.Selection.ShapeRange.Item(1).Height)
                Dim i As Integer = 2

                Dim pf As ProgressForm = Nothing
                ' The progress form is created only for 30 or more shapes, so pf stays Nothing for
                ' smaller selections and every use below is guarded against that.
                If wdw.Selection.ShapeRange.Count >= 30 Then
                    pf = New ProgressForm("Mise à la même taille", "Au-delà d'une trentaine de formes, le " & vbLf &
                                          "redimensionnement peut prendre un moment", wdw.Selection.ShapeRange.Count)
                    pf.Show()
                End If

                ' Indices run from 2 to Count inclusive because ShapeRange is 1-based and item 1
                ' is the reference.
                While i < wdw.Selection.ShapeRange.Count + 1

                    If Not IsNothing(pf) Then
                        ' The halt status is checked before each shape, so a stop request leaves
                        ' the shapes already resized as they are and closes the form at once.
                        If pf.status = ProgressForm.FormStatus.halt Then
                            pf.Close()
                            Exit While
                        End If
                    End If

                    ' Top and Left are read before resizing and written back afterwards, so each
                    ' shape keeps its top-left corner, rounded to whole points, whatever the
                    ' resize does to it. A locked aspect ratio is released for the resize and
                    ' restored, so that setting the height does not change the width again.
                    Dim t As Integer = CInt(wdw.Selection.ShapeRange.Item(i).Top)
                    Dim l As Integer = CInt(wdw.Selection.ShapeRange.Item(i).Left)
                    Dim lockStatus As Office.MsoTriState = wdw.Selection.ShapeRange.Item(i).LockAspectRatio
                    wdw.Selection.ShapeRange.Item(i).LockAspectRatio = Office.MsoTriState.msoFalse
                    wdw.Selection.ShapeRange.Item(i).Width = w
                    wdw.Selection.ShapeRange.Item(i).Height = h
                    wdw.Selection.ShapeRange.Item(i).LockAspectRatio = lockStatus
                    wdw.Selection.ShapeRange.Item(i).Top = t
                    wdw.Selection.ShapeRange.Item(i).Left = l
                    i += 1
                    ' The value passed is the index of the next shape, so after the first resize
                    ' at index 2 the form receives 3.
                    If Not IsNothing(pf) Then pf.UpdateProgress(i)
                End While
                If Not IsNothing(pf) Then pf.Close()
            Else
                MsgBox(My.Resources.SelectAtLeastTwoShapes)

            End If
        Else
            MsgBox(My.Resources.SelectAtLeastTwoShapes)
        End If
    End Sub

    ''' <summary>
    ''' Appelé au clic sur le bouton "Ajuster les puces"
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TriggerBulletParametersDialog()
        ' Saving happens for both closing statuses that confirm the dialog, and bullets are
        ' reapplied only for ClosedAndUpdateBullets. Any other status discards the edits without
        ' saving.
        If AccessGranted = False Then Exit Sub
        If IsNothing(GetActiveEditingDocWindow()) Then Exit Sub
        Utilities.Log("TriggerBulletParametersDialog", Journal.EntryType.Telemetry)
        ' The same params instance is handed to the form, which is where the dialog's edits end up
        ' before SaveToFile writes them.
        Dim params As New ParagraphStyleParameters()
        Dim frm As New AdjustBulletsParamForm(params)
        frm.ShowDialog()
        ' The parameters are saved before AdjustBullets runs, which creates its own
        ' ParagraphStyleParameters instance rather than using this one.
        If frm.Status = AdjustBulletsParamForm.FormStatus.ClosedAndUpdateBullets Then
            params.SaveToFile()
            AdjustBullets()
        ElseIf frm.Status = AdjustBulletsParamForm.FormStatus.ClosedOk Then
            params.SaveToFile()
        End If
        frm.Dispose()
        frm = Nothing
    End Sub


    ''' <summary>
    ''' Appelé au clic sur le bouton "Ajuster les puces"
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AdjustBullets()
        ' No AccessGranted check is made here. Each helper called below checks it itself and
        ' returns False when access is denied.
        Dim wdw As PPt.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(wdw) Then Exit Sub
        Utilities.Log("AdjustBullets", Journal.EntryType.Telemetry)
        ' A text selection is accepted as well as a shape selection, because in both cases
        ' ShapeRange gives the shapes involved, and the whole shape is then reformatted rather
        ' than just the selected text.
        If (wdw.Selection.Type = PPt.PpSelectionType.ppSelectionShapes Or
            wdw.Selection.Type = PPt.PpSelectionType.ppSelectionText) AndAlso
            wdw.Selection.ShapeRange.Count > 0 Then

            ' The spacing mode comes from AutoAdjustBulletParagraphSpace. Style is applied before
            ' spacing for each shape, so spacing rules are set last.
            Dim params As New ParagraphStyleParameters()
            For Each shp As PPt.Shape In wdw.Selection.ShapeRange
                If wdw.Selection.ShapeRange.HasTextFrame Then
                    AdjustBulletPointsStyle(shp)
                    AdjustBulletPointsSpacing(shp, params.AutoAdjustBulletParagraphSpace)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Ajuste la marge du texte et le style des puces en fonction des parametres
    ''' </summary>
    ''' <param name="shp">Forme à modifier</param>
    ''' <returns>Vrai si la fonction s'est déroulée sans erreur.</returns>
    ''' <remarks></remarks>
    Private Function AdjustBulletPointsStyle(ByVal shp As PPt.Shape) As Boolean
        ' Returns False without changes when access is denied or the shape has no text frame.
        ' Otherwise it always returns True.
        If AccessGranted = False Then Return False
        If shp.HasTextFrame = False Then Return False
        Utilities.Log("AdjustBulletPointsStyle", Journal.EntryType.Telemetry)
        'Permet notamment de normaliser tous les paramètres de puce
        Dim params As New ParagraphStyleParameters()
        Dim frame As PPt.TextFrame
        frame = shp.TextFrame

        ' The loop count comes from the legacy TextFrame paragraphs, while the formats are written
        ' through TextFrame2 items with the same index i.
        For i As Integer = 1 To frame.TextRange.Paragraphs.Count
            Dim paragraphFormat As Office.ParagraphFormat2 = shp.TextFrame2.TextRange.Item(i).ParagraphFormat
            paragraphFormat.LineRuleAfter = Office.MsoTriState.msoFalse     'no line spacing for now
            paragraphFormat.LineRuleBefore = Office.MsoTriState.msoFalse    'same
            paragraphFormat.Alignment = Office.MsoParagraphAlignment.msoAlignLeft
            ' Bullet visibility, color, size and font are normalized only where a bullet type is
            ' already set, so plain paragraphs never gain a bullet here.
            If paragraphFormat.Bullet.Type <> Office.MsoBulletType.msoBulletNone Then
                paragraphFormat.Bullet.Visible = Office.MsoTriState.msoTrue
                paragraphFormat.Bullet.UseTextColor = params.BulletsUseTextColor
                paragraphFormat.Bullet.RelativeSize = params.DefaultBulletRelativeSize
                paragraphFormat.Bullet.UseTextFont = Office.MsoTriState.msoTrue
            End If
            paragraphFormat = Nothing

            ' Only indent levels 1 to 5 get indents and bullet characters. A paragraph at any
            ' other level keeps only the alignment and line-rule changes made above.
            If frame.TextRange.Paragraphs(i).IndentLevel = 1 Then
                Dim fmt As Office.ParagraphFormat2 = shp.TextFrame2.TextRange.Item(i).ParagraphFormat
                ' A bullet type is read again from a fresh ParagraphFormat2, so the choice below
                ' sees the state after the normalization above.
                If fmt.Bullet.Type = Office.MsoBulletType.msoBulletNone Then
                    'if no bullets, then both indents must be null
                    fmt.LeftIndent = 0
                    fmt.FirstLineIndent = 0
                Else
                    ' For bulleted paragraphs, the first-line indent is the level indent plus
                    ' DefaultFirstLineIndent. With LeftIndentLevel1 = 20 and
                    ' DefaultFirstLineIndent = -10, LeftIndent is 20 and FirstLineIndent is 10.
                    fmt.LeftIndent = params.LeftIndentLevel1
                    fmt.FirstLineIndent = params.LeftIndentLevel1 + params.DefaultFirstLineIndent
                    fmt.Bullet.Character = params.BulletCharLevel1
                End If
                fmt = Nothing

            ElseIf frame.TextRange.Paragraphs(i).IndentLevel = 2 Then
                Dim fmt As Office.ParagraphFormat2 = shp.TextFrame2.TextRange.Item(i).ParagraphFormat
                If fmt.Bullet.Type = Office.MsoBulletType.msoBulletNone Then
                    ' A level-2 paragraph without a bullet is indented by the level indent minus
                    ' DefaultFirstLineIndent minus 1, floored at 0. With LeftIndentLevel2 = 20 and
                    ' DefaultFirstLineIndent = -10, that gives Max(0, 29) = 29. Levels 3 to 5
                    ' below apply the same formula with their own parameters.
                    fmt.LeftIndent = Max(0, params.LeftIndentLevel2 - params.DefaultFirstLineIndent - 1)
                    fmt.FirstLineIndent = 0
                Else
                    fmt.LeftIndent = params.LeftIndentLevel2
                    fmt.FirstLineIndent = params.LeftIndentLevel2 + params.DefaultFirstLineIndent
                    fmt.Bullet.Character = params.BulletCharLevel2
                End If
                fmt = Nothing

            ElseIf frame.TextRange.Paragraphs(i).IndentLevel = 3 Then
                Dim fmt As Office.ParagraphFormat2 = shp.TextFrame2.TextRange.Item(i).ParagraphFormat
                If fmt.Bullet.Type = Office.MsoBulletType.msoBulletNone Then
                    fmt.LeftIndent = Max(0, params.LeftIndentLevel3 - params.DefaultFirstLineIndent - 1)
                    fmt.FirstLineIndent = 0
                Else
                    fmt.LeftIndent = params.LeftIndentLevel3
                    fmt.FirstLineIndent = params.LeftIndentLevel3 + params.DefaultFirstLineIndent
                    fmt.Bullet.Character = params.BulletCharLevel3
                End If
                fmt = Nothing

            ElseIf frame.TextRange.Paragraphs(i).IndentLevel = 4 Then
                Dim fmt As Office.ParagraphFormat2 = shp.TextFrame2.TextRange.Item(i).ParagraphFormat
                If fmt.Bullet.Type = Office.MsoBulletType.msoBulletNone Then
                    fmt.LeftIndent = Max(0, params.LeftIndentLevel4 - params.DefaultFirstLineIndent - 1)
                    fmt.FirstLineIndent = 0
                Else
                    fmt.LeftIndent = params.LeftIndentLevel4
                    fmt.FirstLineIndent = params.LeftIndentLevel4 + params.DefaultFirstLineIndent
                    fmt.Bullet.Character = params.BulletCharLevel4
                End If
                fmt = Nothing

            ElseIf frame.TextRange.Paragraphs(i).IndentLevel = 5 Then
                Dim fmt As Office.ParagraphFormat2 = shp.TextFrame2.TextRange.Item(i).ParagraphFormat
                If fmt.Bullet.Type = Office.MsoBulletType.msoBulletNone Then
                    fmt.LeftIndent = Max(0, params.LeftIndentLevel5 - params.DefaultFirstLineIndent - 1)
                    fmt.FirstLineIndent = 0
                Else
                    fmt.LeftIndent = params.LeftIndentLevel5
                    fmt.FirstLineIndent = params.LeftIndentLevel5 + params.DefaultFirstLineIndent
                    fmt.Bullet.Character = params.BulletCharLevel5
                End If
                fmt = Nothing
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Ajuste l'espacement des paragraphes en fonction des parametres
    ''' </summary>
    ''' <param name="shp">Forme à modifier</param>
    ''' <returns>Vrai si la fonction s'est déroulée sans erreur.</returns>
    ''' <remarks></remarks>
    Private Function AdjustBulletPointsSpacing(ByVal shp As PPt.Shape, ByVal intelligentSpacing As Boolean) As Boolean
        ' Same guards and return value as AdjustBulletPointsStyle: False without changes,
        ' otherwise always True.
        If AccessGranted = False Then Return False
        If shp.HasTextFrame = False Then Return False
        'Permet notamment de normaliser tous les paramètres de puce
        Dim params As New ParagraphStyleParameters()
        Dim frame As PPt.TextFrame

        'parce qu'avec une marge basse nulle le texte peut être tronqué par le zoom
        Dim bottomMargin As Single = shp.TextFrame2.MarginBottom

        'à ce stade, procéder à l'espacement "brutal"
        frame = shp.TextFrame
        ' The first pass sets uniform spacing on every paragraph and records the range of indent
        ' levels present, which the optional second pass needs.
        Dim paragraphIndex As Integer = 1
        Dim deepestIndentLevel As Integer = 1
        ' The deepest level starts at 1 and the shallowest at 5, so the first paragraph at levels
        ' 1 to 5 replaces whichever bound it exceeds.
        Dim shallowestIndentLevel As Integer = 5
        ' Paragraphs are 1-based, so the condition runs the index from 1 to Count inclusive. An
        ' empty paragraph collection skips the loop and leaves both bounds at their starting
        ' values.
        While paragraphIndex < frame.TextRange.Paragraphs.Count + 1
            Dim fmt As PPt.ParagraphFormat
            fmt = frame.TextRange.Paragraphs(paragraphIndex).ParagraphFormat
            fmt.SpaceBefore = params.DefaultParagraphSpacing
            fmt.SpaceAfter = 0
            fmt.LineRuleAfter = Office.MsoTriState.msoFalse     'no line spacing for now
            fmt.LineRuleBefore = Office.MsoTriState.msoFalse    'same

            If shp.TextFrame.TextRange.Paragraphs(paragraphIndex).IndentLevel > deepestIndentLevel Then
                deepestIndentLevel = shp.TextFrame.TextRange.Paragraphs(paragraphIndex).IndentLevel
            End If
            If shp.TextFrame.TextRange.Paragraphs(paragraphIndex).IndentLevel < shallowestIndentLevel Then
                shallowestIndentLevel = shp.TextFrame.TextRange.Paragraphs(paragraphIndex).IndentLevel
            End If
            ' SpaceBefore is written a second time through the TextFrame2 item with the same
            ' index, after the legacy ParagraphFormat write above.
            shp.TextFrame2.TextRange.Item(paragraphIndex).ParagraphFormat.SpaceBefore = params.DefaultParagraphSpacing
            paragraphIndex += 1
        End While

        'Si intelligent spacing est vrai, alors on supprime les espacements aux niveaux intermédiaires
        If intelligentSpacing = True Then
            ' The array runs from 0 to 5 so that IndentLevel values 1 to 5 index it directly. Slot
            ' 0 stays False.
            Dim noIntermediateSpace(0 To 5) As Boolean
            For i As Integer = 1 To 5
                ' A level loses repeated spacing when it is above half the span of levels used.
                ' For levels 1 to 3 the threshold is (3 - 1 + 1) / 2 = 1.5, so levels 2 to 5 are
                ' marked. For level 1 alone it is 0.5, so every level is marked.
                noIntermediateSpace(i) = (i > (deepestIndentLevel - shallowestIndentLevel + 1) / 2.0)
            Next
            paragraphIndex = 1
            While paragraphIndex < frame.TextRange.Paragraphs.Count + 1
                Dim aRange As PPt.TextRange = frame.TextRange.Paragraphs(paragraphIndex)
                ' SpaceBefore is cleared only when the previous paragraph has the same indent
                ' level, so the first paragraph of each run at a marked level keeps the default
                ' spacing.
                If noIntermediateSpace(aRange.IndentLevel) = True And paragraphIndex > 1 Then
                    'this means it is the second paragraph at a given level
                    If shp.TextFrame.TextRange.Paragraphs(paragraphIndex - 1).IndentLevel = aRange.IndentLevel Then
                        'this means there was a previous paragraph at the same level
                        aRange.ParagraphFormat.SpaceBefore = 0
                    End If
                End If
                aRange = Nothing
                paragraphIndex += 1
            End While
            'finally, setting last paragraph spacing to 0
            If shp.TextFrame.TextRange.Paragraphs.Count > 0 Then
                shp.TextFrame.TextRange.Paragraphs(shp.TextFrame.TextRange.Paragraphs.Count).ParagraphFormat.SpaceAfter = 0
            End If
            shp.TextFrame2.MarginBottom = bottomMargin
        End If

        Return True
    End Function

    Public Sub ColorBoldText()
        If AccessGranted = False Then Exit Sub
        Dim wdw As PPt.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(wdw) Then Exit Sub
        Utilities.Log("ColorBoldText", Journal.EntryType.Telemetry)
        ' The accent colors come from the theme of the first slide of the active presentation,
        ' whatever slide holds the selection.
        Dim thmCol As Office.ThemeColorScheme = Globals.ThisAddIn.Application.ActivePresentation.Slides(1).ThemeColorScheme
        Dim accntCol As Office.ThemeColor = thmCol.Colors(Office.MsoThemeColorSchemeIndex.msoThemeAccent1)
        ' Values 1 to 6 choose Accent1 to Accent6. Any other value keeps the Accent1 color
        ' assigned above.
        Select Case boldColorForText
            Case 1
                accntCol = thmCol.Colors(Office.MsoThemeColorSchemeIndex.msoThemeAccent1)
            Case 2
                accntCol = thmCol.Colors(Office.MsoThemeColorSchemeIndex.msoThemeAccent2)
            Case 3
                accntCol = thmCol.Colors(Office.MsoThemeColorSchemeIndex.msoThemeAccent3)
            Case 4
                accntCol = thmCol.Colors(Office.MsoThemeColorSchemeIndex.msoThemeAccent4)
            Case 5
                accntCol = thmCol.Colors(Office.MsoThemeColorSchemeIndex.msoThemeAccent5)
            Case 6
                accntCol = thmCol.Colors(Office.MsoThemeColorSchemeIndex.msoThemeAccent6)
        End Select
        ' Both shape and text selections recolor whole shapes, not just the selected text.
        If wdw.Selection.Type = PPt.PpSelectionType.ppSelectionShapes Or wdw.Selection.Type = PPt.PpSelectionType.ppSelectionText Then
            If wdw.Selection.ShapeRange.Count > 0 Then
                For Each shp As PPt.Shape In wdw.Selection.ShapeRange
                    If shp.HasTextFrame Then
                        ' Bold is tested one character at a time, so only bold characters change
                        ' color in runs that mix bold and regular text.
                        For Each chr As PPt.TextRange In shp.TextFrame.TextRange.Characters
                            If chr.Font.Bold = Office.MsoTriState.msoTrue Then chr.Font.Color.RGB = accntCol.RGB
                        Next
                    End If
                    ' The group's member shapes are handled separately from the group's own text
                    ' frame.
                    If shp.Type = Office.MsoShapeType.msoGroup Then
                        Try
                            For Each shpItm As PPt.Shape In shp.GroupItems
                                If shpItm.HasTextFrame Then
                                    For Each chr As PPt.TextRange In shpItm.TextFrame.TextRange.Characters
                                        If chr.Font.Bold = Office.MsoTriState.msoTrue Then chr.Font.Color.RGB = accntCol.RGB
                                    Next
                                End If
                            Next
                        Catch ex As Exception
                            ' An exception in a group skips the rest of that group and the table
                            ' check for the same shape, and moves on to the next selected shape.
                            Continue For
                        End Try
                    End If
                    ' In tables, only cells whose Selected flag is True are recolored. Row and
                    ' column indices start at 1.
                    If shp.HasTable = True Then
                        Dim tbl As PPt.Table = shp.Table
                        'it turns out COM collections in PowerPoint start from 1
                        For tblRow As Integer = 1 To tbl.Rows.Count
                            For tblCol As Integer = 1 To tbl.Columns.Count
                                Dim tblCell As PPt.Cell = tbl.Cell(tblRow, tblCol)
                                If tblCell.Shape.HasTextFrame Then
                                    If tblCell.Selected = True Then
                                        For Each chr As PPt.TextRange In tblCell.Shape.TextFrame.TextRange.Characters
                                            If chr.Font.Bold = Office.MsoTriState.msoTrue Then chr.Font.Color.RGB = accntCol.RGB
                                        Next
                                    End If
                                End If
                            Next
                        Next
                    End If
                Next
            Else
                MsgBox(My.Resources.SelectAtLeastOneShape)
            End If
        Else
            MsgBox(My.Resources.SelectAtLeastOneShape)
        End If
    End Sub
    ''' <summary>
	''' Déclenche le dialogue permettant de re-colorier en couleur d'accent" le texte en gras dans une forme donnée
	''' </summary>
	''' <remarks></remarks>
    Public Sub TriggerBoldedTextDialog()
        If AccessGranted = False Then Exit Sub
        If IsNothing(GetActiveEditingDocWindow()) Then Exit Sub
        Utilities.Log("TriggerBoldedTextDialog", Journal.EntryType.Telemetry)
        ' The form opens on the current accent choice. The option it returns is stored in
        ' boldColorForText whatever way the form was closed, so it carries over to the next run.
        Dim frm As New ColorBoldedTextForm(boldColorForText)
        frm.ShowDialog()
        boldColorForText = frm.GetOptionSelected()
        ' The recoloring runs only when the form was closed with closedProceed.
        If frm.status = ColorBoldedTextForm.FormResults.closedProceed Then ColorBoldText()
        frm.Close()
        frm.Dispose()
        frm = Nothing
    End Sub
    ''' <summary>
	''' Permet de switcher le texte entre 2 formes sélectionnées
	''' </summary>
	''' <remarks></remarks>
    Public Sub SwitchTextButton()
        If AccessGranted = False Then Exit Sub
        Dim wdw As PPt.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(wdw) Then Exit Sub
        Utilities.Log("SwitchTextButton", Journal.EntryType.Telemetry)
        Dim txt As String
        ' Requires exactly two selected shapes, both with text frames. Otherwise a message is
        ' shown and nothing changes.
        If wdw.Selection.Type = PPt.PpSelectionType.ppSelectionShapes Then
            If wdw.Selection.ShapeRange.Count = 2 Then
                If wdw.Selection.ShapeRange.Item(1).HasTextFrame And wdw.Selection.ShapeRange.Item(2).HasTextFrame Then
                    ' The first shape's text is kept in txt before it is overwritten, so the two
                    ' plain-text contents are exchanged through this temporary value.
                    txt = wdw.Selection.ShapeRange.Item(1).TextFrame.TextRange.Text
                    wdw.Selection.ShapeRange.Item(1).TextFrame.TextRange.Text = wdw.Selection.ShapeRange.Item(2).TextFrame.TextRange.Text
                    wdw.Selection.ShapeRange.Item(2).TextFrame.TextRange.Text = txt
                Else
                    MsgBox(My.Resources.SelectTwoShapesWithText)
                End If
            Else
                MsgBox(My.Resources.SelectTwoShapes)
            End If
        Else
            MsgBox(My.Resources.SelectTwoShapes)
        End If
    End Sub

    ''' <summary>
    ''' Permet de définir la langue de vérification d'orthographe dans la forme en cours
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetTextReviewLanguage(targetLanguage As Office.MsoLanguageID)
        If AccessGranted = False Then Exit Sub
        Dim wdw As PPt.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(wdw) Then Exit Sub
        Utilities.Log("SetTextReviewLanguage", Journal.EntryType.Telemetry)

        ' With a shape selection, the language is set on each shape's whole text, on text-bearing
        ' group members, and on selected table cells.
        If wdw.Selection.Type = PPt.PpSelectionType.ppSelectionShapes Then
            If wdw.Selection.ShapeRange.Count > 0 Then
                For Each shp As PPt.Shape In wdw.Selection.ShapeRange
                    If shp.HasTextFrame Then
                        shp.TextFrame2.TextRange.LanguageID = targetLanguage
                    End If
                    ' As in ColorBoldText, an exception while walking group members moves on to
                    ' the next shape and skips that shape's table check.
                    If shp.Type = Office.MsoShapeType.msoGroup Then
                        Try
                            For Each shp_internal As PPt.Shape In shp.GroupItems
                                If shp_internal.HasTextFrame Then
                                    shp_internal.TextFrame2.TextRange.LanguageID = targetLanguage
                                End If
                            Next
                        Catch ex As Exception
                            Continue For
                        End Try
                    End If
                    If shp.HasTable = True Then
                        Dim tbl As PPt.Table = shp.Table
                        'it turns out COM collections in PowerPoint start from 1
                        For tblRow As Integer = 1 To tbl.Rows.Count
                            For tblCol As Integer = 1 To tbl.Columns.Count
                                Dim tblCell As PPt.Cell = tbl.Cell(tblRow, tblCol)
                                If tblCell.Shape.HasTextFrame Then
                                    ' Only cells whose Selected flag is True get the language.
                                    ' Other cells of the same table keep their current language.
                                    If tblCell.Selected = True Then tblCell.Shape.TextFrame.TextRange.LanguageID = targetLanguage
                                End If
                            Next
                        Next
                    End If
                Next
            Else
                MsgBox(My.Resources.SelectAtLeastOneShape)
            End If
        Else
            ' With a text selection, only the selected text range receives the language, not the
            ' rest of its shape.
            If wdw.Selection.Type = PPt.PpSelectionType.ppSelectionText Then
                wdw.Selection.TextRange.LanguageID = targetLanguage
            Else
                MsgBox(My.Resources.SelectAtLeastOneShape)
            End If
        End If
    End Sub

    ''' <summary>
    ''' permet de substituer dans les formes sélectionnées le texte par des '...', ce qui peut être utile pour les formes avec texte arbitraire
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReplaceTextByDots()
        If AccessGranted = False Then Exit Sub
        Dim wdw As PPt.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(wdw) Then Exit Sub
        Utilities.Log("ReplaceTextByDots", Journal.EntryType.Telemetry)
        If wdw.Selection.Type = PPt.PpSelectionType.ppSelectionShapes Then
            If wdw.Selection.ShapeRange.Count > 0 Then
                ' The shapes are reached by their 1-based index from 1 to Count, and each index is
                ' looked up again in ShapeRange for every access.
                For Each indx As Integer In Enumerable.Range(1, wdw.Selection.ShapeRange.Count)
                    If wdw.Selection.ShapeRange.Item(indx).HasTextFrame Then
                        wdw.Selection.ShapeRange.Item(indx).TextFrame.TextRange.Text = "..."
                    End If
                    ' Here an exception inside a group is ignored and processing continues with
                    ' the same shape's table check, unlike the group handling in ColorBoldText and
                    ' SetTextReviewLanguage.
                    If wdw.Selection.ShapeRange.Item(indx).Type = Office.MsoShapeType.msoGroup Then
                        Try
                            For Each shp_internal As PPt.Shape In wdw.Selection.ShapeRange.Item(indx).GroupItems
                                If shp_internal.HasTextFrame Then
                                    shp_internal.TextFrame2.TextRange.Text = "..."
                                End If
                            Next
                        Catch ex As Exception

                        End Try
                    End If
                    ' Only selected table cells are replaced. A text selection is not handled by
                    ' this command and shows the message below instead.
                    If wdw.Selection.ShapeRange.Item(indx).HasTable = True Then
                        Dim tbl As PPt.Table = wdw.Selection.ShapeRange.Item(indx).Table
                        'it turns out COM collections in PowerPoint start from 1
                        For tblRow As Integer = 1 To tbl.Rows.Count
                            For tblCol As Integer = 1 To tbl.Columns.Count
                                Dim tblCell As PPt.Cell = tbl.Cell(tblRow, tblCol)
                                If tblCell.Shape.HasTextFrame Then
                                    If tblCell.Selected = True Then
                                        tblCell.Shape.TextFrame.TextRange.Text = "..."
                                    End If
                                End If
                            Next
                        Next
                    End If
                Next
            Else
                MsgBox(My.Resources.SelectAtLeastOneShape)
            End If
        Else
                MsgBox(My.Resources.SelectAtLeastOneShape)
        End If
    End Sub


#End Region


End Class
