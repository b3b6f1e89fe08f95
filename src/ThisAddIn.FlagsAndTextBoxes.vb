' Provides ribbon actions that work on the current PowerPoint selection: placing flag pictures
' beside shapes whose text names a country, cycling the vertical text anchor, toggling
' shape-to-fit-text autosize, splitting one text box into several boxes by paragraph level, and
' merging several text boxes into the first. Each action first gets the active editing window from
' GetActiveEditingDocWindow and stops when it is Nothing. Most actions also check AccessGranted
' and write a telemetry entry through Log before reading the selection. Flag lookup uses the class
' fields mVisualFactory and mRoundedFlags, and the fit-to-text action updates mAdjustToTextChecked
' and mRibbon. Messages to the user come from resource strings, and failures are written to the
' journal.
Imports Microsoft.Office

Imports Core = Microsoft.Office.Core
Imports PPT = Microsoft.Office.Interop.PowerPoint
Imports Microsoft.VisualBasic.FileIO

Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Builds two name-to-flag lookups from countries.csv, normalises the text of each selected
    ''' shape, and picks a lookup from the text's language. For each match it inserts the flag
    ''' picture, scaled to 10%, just left of the shape. The message at the end appears when no
    ''' picture was inserted.
    ''' </summary>
    Public Sub ConvertTextIntoFlags()
        If Not AccessGranted Then Exit Sub

        Dim lDocWindow As PPT.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(lDocWindow) Then Exit Sub

        Log("ConvertTextIntoFlags", Journal.EntryType.Telemetry)
        ' A text cursor inside a box does not count here; whole shapes must be selected.
        If lDocWindow.Selection.Type <> PPT.PpSelectionType.ppSelectionShapes OrElse lDocWindow.Selection.ShapeRange.Count = 0 Then
            MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastOneShapeFlags"))
            Exit Sub
        End If

        Dim lSlide As PPT.Slide = CType(lDocWindow.View.Slide, PPT.Slide)
        Dim lCurrentPicture As PPT.Shape
        Dim lPicturePath As String
        Dim lFlagsFolderPath As String
        Dim lCountry As String
        Dim lText As String
        Dim lFlagCount As Integer
        Dim lDictionaryFilename As String = "countries.csv"

        ' The folder path ends without a backslash, so the file path adds one. For example,
        ' "C:\AddIn" becomes "C:\AddIn\Resources\Visuals" and the file is read from
        ' "...\Visuals\countries.csv".
        lFlagsFolderPath = AppDomain.CurrentDomain.BaseDirectory
        If Not lFlagsFolderPath.EndsWith("\") Then lFlagsFolderPath += "\"
        lFlagsFolderPath += "Resources\Visuals"

        Dim lEngToFlagDictionary As New Generic.Dictionary(Of String, String)
        Dim lFrToFlagDictionary As New Generic.Dictionary(Of String, String)

        ' When the file is missing, the method still goes on with empty dictionaries. No shape can
        ' match, so the "NoFlagsInserted" message follows this one.
        If FileExists(lFlagsFolderPath + "\" + lDictionaryFilename) Then
            Dim lMyReader As New TextFieldParser(lFlagsFolderPath + "\" + lDictionaryFilename)
            lMyReader.TextFieldType = FieldType.Delimited
            lMyReader.Delimiters = New String() {";"}
            ' Quote characters get no special treatment, so any quote becomes part of the field
            ' text.
            lMyReader.HasFieldsEnclosedInQuotes = False
            Dim lFields As String()
            While Not lMyReader.EndOfData
                Try
                    ' A malformed line ends reading. Rows already read stay in both dictionaries.
                    lFields = lMyReader.ReadFields()
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    Exit While
                End Try
                ' Each row is read as field 0 = flag identifier, field 1 = English name, field 2 =
                ' French name. A row whose first field is "Files available" is skipped. Empty name
                ' fields add nothing to that language's dictionary.
                If lFields(0) <> "Files available" Then
                    If lFields(1) <> "" Then
                        Try
                            ' Dictionary.Add throws on a duplicate key, so the first row with a
                            ' name wins and later ones are only logged. Keys use the default
                            ' case-sensitive comparer, and shape text is lowercased before lookup,
                            ' so only lowercase keys can ever match.
                            lEngToFlagDictionary.Add(lFields(1), lFields(0))
                        Catch
                            Log("An element with key " + lFields(1) + " already exists in the English to Flag dictionary", Journal.EntryType.Err)
                        End Try
                    End If
                    If lFields(2) <> "" Then
                        Try
                            lFrToFlagDictionary.Add(lFields(2), lFields(0))
                        Catch
                            Log("An element with key " + lFields(2) + " already exists in the French to Flag dictionary", Journal.EntryType.Err)
                        End Try
                    End If
                End If
            End While
            lMyReader.Dispose()
        Else
            MsgBox(My.Resources.ResourceManager.GetString("CouldNotLoadFlagResouces"))
        End If

        lCountry = ""
        lFlagCount = 0

        ' The shape-selection test above already guarantees this condition, so the loop always
        ' runs.
        If lDocWindow.Selection.Type = PPT.PpSelectionType.ppSelectionShapes Then
            Dim lCurrentShape As PPT.Shape
            Dim lCountryKey As String
            Dim lLanguage As Core.MsoLanguageID
            For Each lCurrentShape In lDocWindow.Selection.ShapeRange

                ' Both values are cleared for every shape, so a shape without text or without a
                ' match never reuses the previous shape's flag.
                lCountryKey = ""
                lCountry = ""

                If lCurrentShape.HasTextFrame Then
                    If lCurrentShape.TextFrame2.HasText Then
                        ' The key is built from the whole text, and paragraph breaks are kept in
                        ' it. For example, "Île Maurice" becomes "île maurice" and then
                        ' "ile-maurice". "New Zealand*" loses the asterisk, is trimmed, and
                        ' becomes "new-zealand". Only the accented letters listed below are
                        ' folded.
                        lCountryKey = lCurrentShape.TextFrame2.TextRange.Text
                        lCountryKey = lCountryKey.ToLower
                        lCountryKey = lCountryKey.Replace("/", "")
                        lCountryKey = lCountryKey.Replace("\", "")
                        lCountryKey = lCountryKey.Replace("*", "")
                        lCountryKey = lCountryKey.Replace(":", "")
                        lCountryKey = lCountryKey.Replace("[", "")
                        lCountryKey = lCountryKey.Replace("]", "")
                        lCountryKey = lCountryKey.Replace("|", "")
                        lCountryKey = lCountryKey.Replace(",", "")
                        lCountryKey = lCountryKey.Replace(";", "")
                        lCountryKey = lCountryKey.Replace("*", "")
                        lCountryKey = lCountryKey.Replace("?", "")
                        ' Trimming comes before spaces turn into hyphens, so only inner spaces
                        ' become hyphens. Each space counts, so two spaces give "--".
                        lCountryKey = lCountryKey.Trim
                        lCountryKey = lCountryKey.Replace(" ", "-")
                        lCountryKey = lCountryKey.Replace("é", "e")
                        lCountryKey = lCountryKey.Replace("è", "e")
                        lCountryKey = lCountryKey.Replace("î", "i")
                        lCountryKey = lCountryKey.Replace("ë", "e")
                        lCountryKey = lCountryKey.Replace("ï", "i")

                        ' Text in several languages reports the mixed language value, which
                        ' matches no French ID and so goes to the English dictionary.
                        lLanguage = lCurrentShape.TextFrame2.TextRange.LanguageID

                        If lLanguage = Core.MsoLanguageID.msoLanguageIDBelgianFrench Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrench Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchCameroon Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchCanadian Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchZaire Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchCotedIvoire Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchHaiti Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchLuxembourg Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchMali Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchMonaco Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchMorocco Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchReunion Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchSenegal Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDFrenchWestIndies Or
                            lLanguage = Core.MsoLanguageID.msoLanguageIDSwissFrench Then
                            ' There is no fallback between languages: French-tagged text is looked
                            ' up only in the French dictionary.
                            If lFrToFlagDictionary.ContainsKey(lCountryKey) Then
                                lCountry = lFrToFlagDictionary(lCountryKey)
                            End If
                        Else
                            If lEngToFlagDictionary.ContainsKey(lCountryKey) Then
                                lCountry = lEngToFlagDictionary(lCountryKey)
                            End If
                        End If
                    End If
                End If

                If lCountry <> "" Then
                    ' A Nothing or empty path means no picture, and the shape is skipped without a
                    ' message.
                    lPicturePath = mVisualFactory.GetFlagPath(lCountry, mRoundedFlags)
                    If Not IsNothing(lPicturePath) Then
                        If lPicturePath <> "" Then
                            Try
                                ' The picture is embedded, not linked, and is placed at 0,0. Width
                                ' and height of -1 keep the file's own size until the scaling
                                ' below.
                                lCurrentPicture = lSlide.Shapes.AddPicture2(lPicturePath, Core.MsoTriState.msoFalse, Core.MsoTriState.msoTrue, 0, 0, -1, -1,
                                                                        Core.MsoPictureCompress.msoPictureCompressDocDefault)
                            Catch ex As Exception
                                Log("Could not load flag picture: " + lPicturePath, Journal.EntryType.Err)
                                ' Clearing the variable matters because it would otherwise still
                                ' hold the previous shape's picture, which would then be moved and
                                ' counted again.
                                lCurrentPicture = Nothing
                            End Try

                            If Not IsNothing(lCurrentPicture) Then
                                ' Both scalings are relative to the picture's original size, so
                                ' the result is 10% of the file's size whatever it was at
                                ' insertion.
                                lCurrentPicture.ScaleHeight(0.1, Core.MsoTriState.msoCTrue, Core.MsoScaleFrom.msoScaleFromTopLeft)
                                lCurrentPicture.ScaleWidth(0.1, Core.MsoTriState.msoCTrue, Core.MsoScaleFrom.msoScaleFromTopLeft)

                                ' The flag's top lines up with the shape, and its right edge sits
                                ' 15 points left of the shape. For example, a shape at Left 200
                                ' with a 40-point-wide flag gives Left 145. A shape near the
                                ' slide's left edge pushes the flag off-slide.
                                lCurrentPicture.Top = lCurrentShape.Top
                                lCurrentPicture.Left = lCurrentShape.Left - lCurrentPicture.Width - 15
                                lFlagCount += 1
                            End If
                        End If
                    End If
                End If
            Next
            ' lFlagCount counts pictures actually inserted, so the message appears only when
            ' none was.
            If lFlagCount = 0 Then
                MsgBox(My.Resources.ResourceManager.GetString("NoFlagsInserted"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cycles the vertical anchor bottom → middle → top → bottom, and any other value (such as
    ''' mixed) goes to bottom. The next value is computed once, from the first text shape or
    ''' selected table cell met, and applied to all, so a mixed selection ends up uniform. Unlike
    ''' most actions here, it does not check AccessGranted.
    ''' </summary>
    Public Sub ToggleVerticalTextAnchorage()

        Dim lDocWindow As PPT.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(lDocWindow) Then Exit Sub

        Log("ToggleVerticalTextAnchorage", Journal.EntryType.Telemetry)
        ' A text selection also qualifies; its ShapeRange is the box holding the cursor.
        If (lDocWindow.Selection.Type = PPT.PpSelectionType.ppSelectionShapes Or
            lDocWindow.Selection.Type = PPT.PpSelectionType.ppSelectionText) _
            AndAlso lDocWindow.Selection.ShapeRange.Count >= 1 Then

            Dim lShape As PPT.Shape
            Dim lNewVerticalAnchorage As Core.MsoVerticalAnchor

            ' Stays True until the first anchor is read, then the computed value is reused for
            ' every later shape and cell.
            Dim lSetAnchorage As Boolean = True

            For Each lShape In lDocWindow.Selection.ShapeRange
                If lShape.HasTextFrame Then
                    If lSetAnchorage Then
                        lNewVerticalAnchorage = lShape.TextFrame2.VerticalAnchor
                        If lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorBottom Then
                            lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorMiddle
                        ElseIf lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorMiddle Then
                            lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorTop
                        ElseIf lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorTop Then
                            lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorBottom
                        Else
                            lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorBottom
                        End If
                        lSetAnchorage = False

                    End If
                    lShape.TextFrame2.VerticalAnchor = lNewVerticalAnchorage
                End If

                ' The table branch is checked separately from the text-frame branch, so a shape
                ' reporting both is handled by both. Rows and columns are 1-based.
                If lShape.HasTable Then
                    Dim lTable As Microsoft.Office.Interop.PowerPoint.Table
                    Dim lRow As Integer

                    lTable = lShape.Table
                    For lRow = 1 To lTable.Rows.Count
                        Dim lColumn As Integer
                        For lColumn = 1 To lTable.Columns.Count
                            ' Only selected cells are changed; the rest of the table keeps its
                            ' anchors.
                            If lTable.Cell(lRow, lColumn).Selected Then
                                If lTable.Cell(lRow, lColumn).Shape.HasTextFrame Then
                                    If lSetAnchorage Then
                                        lNewVerticalAnchorage = lTable.Cell(lRow, lColumn).Shape.TextFrame2.VerticalAnchor
                                        If lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorBottom Then
                                            lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorMiddle
                                        ElseIf lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorMiddle Then
                                            lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorTop
                                        ElseIf lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorTop Then
                                            lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorBottom
                                        Else
                                            lNewVerticalAnchorage = Core.MsoVerticalAnchor.msoAnchorBottom
                                        End If
                                        lSetAnchorage = False

                                    End If
                                    lTable.Cell(lRow, lColumn).Shape.TextFrame2.VerticalAnchor = lNewVerticalAnchorage
                                End If
                            End If
                        Next
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the new fit-to-text state, or False when access is denied, there is no window, or
    ''' the selection has no shapes. If any text shape that IsMoon does not exclude uses an autosize
    ''' other than shape-to-fit-text, all of them are switched on. Only when every such shape
    ''' already fits its text are they all switched off.
    ''' </summary>
    Public Function ToggleFitToText() As Boolean

        If Not AccessGranted Then
            Return False
        End If

        Dim lDocWindow As PPT.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(lDocWindow) Then
            Return False
        End If

        Log("ToggleFitToText", Journal.EntryType.Telemetry)

        If (lDocWindow.Selection.Type = PPT.PpSelectionType.ppSelectionShapes Or
            lDocWindow.Selection.Type = PPT.PpSelectionType.ppSelectionText) _
            AndAlso lDocWindow.Selection.ShapeRange.Count > 0 Then

            Dim lShape As PPT.Shape
            Dim lToggleToShapeToFitText As Boolean = True

            For Each lShape In lDocWindow.Selection.ShapeRange
                If lShape.HasTextFrame Then
                    If Not IsMoon(lShape) Then
                        ' These three values cover every autosize state except shape-to-fit-text.
                        If lShape.TextFrame2.AutoSize = Core.MsoAutoSize.msoAutoSizeMixed Or
                            lShape.TextFrame2.AutoSize = Core.MsoAutoSize.msoAutoSizeNone Or
                            lShape.TextFrame2.AutoSize = Core.MsoAutoSize.msoAutoSizeTextToFitShape Then

                            ' Trace: the flag starts True. Finding a non-fitting shape sets it
                            ' False, and the negation below turns it True, meaning switch on.
                            ' Finding none leaves it True, which the negation makes False, meaning
                            ' switch off.
                            lToggleToShapeToFitText = False
                            Exit For
                        End If
                    End If
                End If
            Next

            lToggleToShapeToFitText = Not lToggleToShapeToFitText

            For Each lShape In lDocWindow.Selection.ShapeRange
                If lShape.HasTextFrame Then
                    If Not IsMoon(lShape) Then
                        If lToggleToShapeToFitText Then
                            lShape.TextFrame2.AutoSize = Core.MsoAutoSize.msoAutoSizeShapeToFitText
                            ' Word wrap keeps the width fixed, so the box fits the text by
                            ' changing its height.
                            lShape.TextFrame2.WordWrap = Core.MsoTriState.msoTrue
                        Else
                            lShape.TextFrame2.AutoSize = Core.MsoAutoSize.msoAutoSizeNone
                        End If
                    End If
                End If
            Next

            ' The stored state is what the ribbon button shows once it is refreshed by the next
            ' line.
            mAdjustToTextChecked = lToggleToShapeToFitText

            mRibbon.Invalidate("AdjustToTextButtonLarge")


            Return lToggleToShapeToFitText
        Else
            Return False
        End If
    End Function

    Public Sub ToggleFitToTextInSelection()

        Dim lDocWindow As PPT.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(lDocWindow) Then Return

    End Sub

    ''' <summary>
    ''' Splits one selected text shape into separate rectangles, one per block of paragraphs. The
    ''' block level is chosen in BreakTextBox, which receives the paragraph count per level. The new
    ''' boxes stack downward from the original's top, 10 points apart, and the original is deleted.
    ''' Cancelling the dialog leaves the slide unchanged.
    ''' </summary>
    Public Sub BreakBulletsIntoTextShapes()

        If Not AccessGranted Then Exit Sub

        Dim lDocWindow As PPT.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(lDocWindow) Then Exit Sub

        Log("BreakBulletsIntoTextShapes", Journal.EntryType.Telemetry)
        If lDocWindow.Selection.Type = PPT.PpSelectionType.ppSelectionShapes Then
            If lDocWindow.Selection.ShapeRange.Count <> 1 Then
                MsgBox(My.Resources.ResourceManager.GetString("SelectOneShape"))
                Exit Sub
            End If
            With lDocWindow.Selection.ShapeRange
                If Not .Item(1).HasTextFrame Then
                    MsgBox(My.Resources.ResourceManager.GetString("TextMandatoryInTheShape"))
                    Exit Sub
                End If
                If Not .Item(1).TextFrame2.HasText Then
                    MsgBox(My.Resources.ResourceManager.GetString("TextMandatoryInTheShape"))
                    Exit Sub
                End If

                Dim lNextTop As Single
                Dim lIndentLevelStep As Integer
                Dim lIndentLevel As Integer
                Dim lTextRange As Core.TextRange2
                Dim lDialogBreakTextBox As BreakTextBox

                ' Indices 0 to 9 hold level 0 (plain paragraphs) and levels 1–9. New Integer
                ' arrays start at zero.
                Dim lParagraphCountOfEachIndent(9) As Integer
                For Each lIndentLevelStep In lParagraphCountOfEachIndent
                    lIndentLevelStep = 0
                Next

                For Each lTextRange In .Item(1).TextFrame2.TextRange.Paragraphs
                    ' Level-1 text without a visible bullet counts as level 0, which sets plain
                    ' paragraphs apart from first-level bullets; the split loop below uses the
                    ' same mapping. Counts are per paragraph, as the dialog's box count needs.
                    If lTextRange.ParagraphFormat.IndentLevel = 1 AndAlso
                        lTextRange.ParagraphFormat.Bullet.Visible = Core.MsoTriState.msoFalse Then
                        lIndentLevel = 0
                    Else
                        lIndentLevel = lTextRange.ParagraphFormat.IndentLevel
                    End If
                    lParagraphCountOfEachIndent(lIndentLevel) += 1
                Next

                lDialogBreakTextBox = New BreakTextBox(lParagraphCountOfEachIndent)
                lDialogBreakTextBox.ShowDialog()

                ' The chosen level is read before the status check but is only used when the
                ' dialog returns proceed.
                lIndentLevel = lDialogBreakTextBox.indentLevelSelected

                If lDialogBreakTextBox.status = BreakTextBox.FormResults.proceed Then

                    ' Character indices are 1-based. lStart is the first character of the current
                    ' block.
                    Dim lStart As Integer = 1
                    Dim lNext As Integer
                    Dim lIndentLevelEnd As Integer
                    ' The top is rounded to whole points here and again at each step below.
                    lNextTop = CInt(.Item(1).Top)

                    Dim lSlide As PPT.Slide = CType(lDocWindow.View.Slide, PPT.Slide)

                    ' A block runs from lStart up to, but not including, the start of the next
                    ' paragraph whose level is at or below the level chosen in the dialog. Only
                    ' deeper paragraphs join it, and the next block starts where this one stopped.
                    While lStart <= .Item(1).TextFrame2.TextRange.Characters.Count
                        ' Scanning starts one past lStart, so every block holds at least one
                        ' character.
                        lNext = lStart + 1
                        While lNext <= .Item(1).TextFrame2.TextRange.Characters.Count
                            If .Item(1).TextFrame2.TextRange.Characters(lNext).ParagraphFormat.IndentLevel = 1 AndAlso
                               .Item(1).TextFrame2.TextRange.Characters(lNext).ParagraphFormat.Bullet.Visible = Core.MsoTriState.msoFalse Then
                                lIndentLevelEnd = 0
                            Else
                                lIndentLevelEnd = .Item(1).TextFrame2.TextRange.Characters(lNext).ParagraphFormat.IndentLevel
                            End If
                            ' A character starts a new paragraph when the character before it is a
                            ' carriage return. Example with chosen level 1: "A" (level 1), "a1"
                            ' (level 2), "B" (level 1). The scan stops at "B", so "A" and "a1"
                            ' share a box. Plain paragraphs map to level 0, so they always start a
                            ' block unless the chosen level is 0.
                            If lIndentLevelEnd <= lIndentLevel AndAlso .Item(1).TextFrame2.TextRange.Characters(lNext - 1).Text = vbCr Then Exit While
                            lNext += 1
                        End While

                        ' The height of 10 is only a starting value; autosize below grows the box
                        ' to its text. Left and width come from the source shape.
                        Dim lNewShape As PPT.Shape = lSlide.Shapes.AddShape(Core.MsoAutoShapeType.msoShapeRectangle, .Item(1).Left, CInt(lNextTop), .Item(1).Width, 10)
                        Dim lSourceShape As PPT.Shape = .Item(1)
                        With lNewShape
                            .Fill.Visible = Core.MsoTriState.msoTrue
                            .Fill.ForeColor = lSourceShape.Fill.ForeColor
                            .Fill.Transparency = lSourceShape.Fill.Transparency
                            .Line.Visible = lSourceShape.Line.Visible
                            .Line.ForeColor = lSourceShape.Line.ForeColor
                        End With

                        ' Copy and Paste go through the clipboard, so the text keeps its
                        ' formatting and the clipboard's previous content is replaced. The paragraph
                        ' mark before the next block is left out, so no box ends with an empty line.
                        .Item(1).TextFrame2.TextRange.Characters(lStart, lNext - lStart - If(lNext <= .Item(1).TextFrame2.TextRange.Characters.Count, 1, 0)).Copy()
                        ' The count excludes the carriage return that ends the block. For example,
                        ' lStart 1 and lNext 7 over "A\ra1\r" copy 5 characters, "A\ra1". On the
                        ' last block lNext is past the end, so everything up to the final
                        ' character is copied.
                        lNewShape.TextFrame2.TextRange.Paste()
                        lNewShape.TextFrame2.VerticalAnchor = Core.MsoVerticalAnchor.msoAnchorTop

                        lNewShape.TextFrame2.AutoSize = Core.MsoAutoSize.msoAutoSizeShapeToFitText
                        ' Autosize has already set the height, so the next box starts 10 points
                        ' below this one. For example, top 100 and height 42 give 152.
                        lNextTop = CInt(lNextTop + lNewShape.Height + 10)
                        lStart = lNext
                    End While

                    ' The source is deleted only on proceed, after every block has been copied out
                    ' of it.
                    .Item(1).Delete()

                End If

                ' The dialog is closed and disposed whether it returned proceed or not.
                lDialogBreakTextBox.Close()
                lDialogBreakTextBox.Dispose()
                lDialogBreakTextBox = Nothing

            End With
        Else
            MsgBox(My.Resources.ResourceManager.GetString("SelectOneShape"))
        End If

    End Sub

    ''' <summary>
    ''' Appends the text of every other selected text shape, in selection order, to the first shape.
    ''' A line break goes before each source, and each character carries over its character and
    ''' paragraph formatting. The merged source shapes are then deleted, while selected shapes
    ''' without a text frame stay. Halting the progress form stops midway, leaving the characters
    ''' already appended and keeping all source shapes.
    ''' </summary>
    Public Sub MergeTextIntoOneShape()

        If Not AccessGranted Then Exit Sub

        Dim lDocWindow As PPT.DocumentWindow = GetActiveEditingDocWindow()
        If IsNothing(lDocWindow) Then Exit Sub

        Log("MergeTextIntoOneShape", Journal.EntryType.Telemetry)
        Dim lProgress As ProgressForm = Nothing
        If lDocWindow.Selection.Type = PPT.PpSelectionType.ppSelectionShapes Then
            If lDocWindow.Selection.ShapeRange.Count < 2 Then
                MsgBox(My.Resources.ResourceManager.GetString("SelectAtLeastTwoShapes"))
                Exit Sub
            End If

            With lDocWindow.Selection.ShapeRange
                If Not .Item(1).HasTextFrame Then
                    MsgBox(My.Resources.ResourceManager.GetString("FirstShapeMustBeWritable"))
                    Exit Sub
                End If

                Dim lShapeIndex As Integer
                Dim lSourceCharacter As Core.TextRange2
                Dim lCharacterIndex As Integer
                Dim lLastCount As Integer
                Dim lCharacterCount As Integer
                Dim lInsertChar As Char

                lCharacterCount = 0
                Dim lTotalNumberOfCharacters As Integer = 0
                ' The first shape's own text is not counted, since only appended characters are
                ' copied one by one.
                For lShapeIndex = 2 To .Count
                    If .Item(lShapeIndex).HasTextFrame Then
                        lTotalNumberOfCharacters += .Item(lShapeIndex).TextFrame2.TextRange.Text.Count
                    End If
                Next

                ' Below 100 characters there is no progress form, and the merge cannot be halted.
                If lTotalNumberOfCharacters >= 100 Then
                    lProgress = New ProgressForm(My.Resources.ResourceManager.GetString("MergingText"), My.Resources.ResourceManager.GetString("MergingTextTakesLong"), lTotalNumberOfCharacters)
                    lProgress.Show()
                End If

                ' Top anchoring with shape-to-fit-text makes the first shape grow downward as text
                ' is added.
                .Item(1).TextFrame2.VerticalAnchor = Core.MsoVerticalAnchor.msoAnchorTop
                .Item(1).TextFrame2.AutoSize = Core.MsoAutoSize.msoAutoSizeShapeToFitText

                For lShapeIndex = 2 To .Count
                    If .Item(lShapeIndex).HasTextFrame Then
                        lLastCount = 1
                        lCharacterIndex = 1
                        ' A line break is inserted before each source's text, even when the first
                        ' shape was empty.
                        .Item(1).TextFrame2.TextRange.InsertAfter(vbCrLf)
                        ' The source length is re-read on every pass instead of being stored.
                        While lCharacterIndex <= .Item(lShapeIndex).TextFrame2.TextRange.Text.Count
                            If Not IsNothing(lProgress) Then
                                If lProgress.status = ProgressForm.FormStatus.halt Then
                                    lProgress.Close()
                                    Exit Sub
                                End If
                            End If
                            lSourceCharacter = .Item(lShapeIndex).TextFrame2.TextRange.Characters(lCharacterIndex, 1)
                            ' Converting the one-character text to Char takes its single
                            ' character.
                            lInsertChar = CType(lSourceCharacter.Text, Char)
                            .Item(1).TextFrame2.TextRange.InsertAfter(lInsertChar)
                            ' The result serves as the index of the character just appended, so
                            ' the formatting below lands on that character.
                            Dim lLastCharIndex As Integer = .Item(1).TextFrame2.TextRange.Characters(-1, -1).Count
                            Dim lCharacterCopy As Core.TextRange2 = .Item(1).TextFrame2.TextRange.Characters(lLastCharIndex, 1)
                            ' Paragraph settings applied through one character affect its whole
                            ' paragraph in the target, so the last character copied into a
                            ' paragraph sets that paragraph's format.
                            lCharacterCopy.LanguageID = lSourceCharacter.LanguageID
                            lCharacterCopy.Font.Bold = lSourceCharacter.Font.Bold
                            lCharacterCopy.Font.UnderlineStyle = lSourceCharacter.Font.UnderlineStyle
                            lCharacterCopy.Font.Italic = lSourceCharacter.Font.Italic
                            lCharacterCopy.Font.Fill.ForeColor = lSourceCharacter.Font.Fill.ForeColor

                            With lCharacterCopy.ParagraphFormat
                                .FirstLineIndent = lSourceCharacter.ParagraphFormat.FirstLineIndent
                                .IndentLevel = lSourceCharacter.ParagraphFormat.IndentLevel
                                .LeftIndent = lSourceCharacter.ParagraphFormat.LeftIndent
                                .Alignment = lSourceCharacter.ParagraphFormat.Alignment
                                .SpaceAfter = lSourceCharacter.ParagraphFormat.SpaceAfter
                                .SpaceBefore = lSourceCharacter.ParagraphFormat.SpaceBefore
                                .Bullet.Visible = lSourceCharacter.ParagraphFormat.Bullet.Visible
                                ' Bullet details are copied only when the bullet is visible;
                                ' hidden bullets keep the target's defaults.
                                If .Bullet.Visible = Core.MsoTriState.msoTrue Then
                                    .Bullet.RelativeSize = lSourceCharacter.ParagraphFormat.Bullet.RelativeSize
                                    .Bullet.Style = lSourceCharacter.ParagraphFormat.Bullet.Style
                                    .Bullet.UseTextColor = lSourceCharacter.ParagraphFormat.Bullet.UseTextColor
                                    .Bullet.Character = lSourceCharacter.ParagraphFormat.Bullet.Character
                                End If
                            End With

                            lCharacterIndex += 1
                            lCharacterCount += 1

                            If Not IsNothing(lProgress) Then
                                ' Updates happen after more than 10 new characters. lLastCount
                                ' resets to 1 for each source while lCharacterCount keeps growing,
                                ' so from the second source on, its first character already
                                ' triggers an update.
                                If lCharacterCount - lLastCount > 10 Then
                                    lProgress.UpdateProgress(lCharacterCount)
                                    lLastCount = lCharacterCount
                                    Wait(3)
                                    ' DoEvents lets the progress form process clicks, so a halt
                                    ' request can be seen on the next pass.
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            End If

                        End While
                    End If
                Next

                ' Deleting from the last index down keeps each remaining index pointing at the
                ' same shape as the range shrinks. Index 1, the target, is never deleted.
                For lShapeIndex = .Count To 2 Step -1
                    If .Item(lShapeIndex).HasTextFrame Then
                        .Item(lShapeIndex).Delete()
                    End If

                Next
            End With
        End If
        ' This runs on normal completion, and when the selection was not shapes and lProgress
        ' stayed Nothing it does nothing.
        If Not IsNothing(lProgress) Then
            lProgress.Close()
            lProgress.Dispose()
        End If

    End Sub


End Class
