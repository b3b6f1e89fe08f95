Imports System.IO
Imports System.Resources
Imports System.Text.RegularExpressions

''' <summary>
''' The jobs on text in shapes, through the host: fit to text, the anchor, inner margins, paragraph
''' spacing, swapping texts, the proofing language, "...", bold text in an accent, bullets, splitting
''' a text box by level and merging texts. Each test has its own application-data folder, where the
''' bullet settings are saved.
''' </summary>
Public Class TextJobsTests
    Implements IDisposable

    ''' <summary>
    ''' A folder under the temp path that is new for each test, since xUnit builds a fresh instance
    ''' of the class for every test; the GUID in "N" format adds 32 hex digits without hyphens, so
    ''' parallel or earlier runs never share saved bullet settings.
    ''' </summary>
    Private ReadOnly mAppDataFolder As String = Path.Combine(Path.GetTempPath(), "FenroLix.Tests." & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Read when the field is initialised, which happens before the constructor body changes the
    ''' variable, so this holds the caller's value and Dispose can put it back.
    ''' </summary>
    Private ReadOnly mPreviousAppData As String = Environment.GetEnvironmentVariable("APPDATA")

    ''' <summary>
    ''' Points the application-data variable at the private folder before any host starts. Both
    ''' spellings are set because variable names are case-insensitive on Windows but case-sensitive
    ''' elsewhere, so whichever spelling the add-in reads sees the test folder.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(mAppDataFolder)
        Environment.SetEnvironmentVariable("APPDATA", mAppDataFolder)
        Environment.SetEnvironmentVariable("AppData", mAppDataFolder)
    End Sub

    ''' <summary>
    ''' Restores both spellings before deleting the folder and everything saved in it; if the
    ''' variable was unset before, SetEnvironmentVariable with Nothing removes it again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("APPDATA", mPreviousAppData)
        Environment.SetEnvironmentVariable("AppData", mPreviousAppData)
        Directory.Delete(mAppDataFolder, True)
    End Sub

    ''' <summary>
    ''' The dump's lines for the shape of that name: its own line and the more indented ones below it.
    ''' </summary>
    Private Shared Function Block(dump As String, name As String) As String
        ' The dump is split on LF only. Searching for the name wrapped in a space and quotes
        ' matches the shape's own header line, such as `  1 "A" autoshape ...`, and not a name
        ' that merely contains the letters.
        Dim lines As String() = dump.Split({vbLf}, StringSplitOptions.None)
        Dim first As Integer = Array.FindIndex(lines, Function(l) l.Contains(" """ & name & """ "))
        ' An empty result means no shape of that name is left; the merge tests rely on this to
        ' prove that shapes were deleted.
        If first < 0 Then Return ""
        ' Counts leading whitespace. A header with an indent of 2 takes every following line
        ' indented more, such as its text and paragraph lines at 6 or its cells at 10, and stops
        ' at the next header.
        Dim indent As Integer = lines(first).Length - lines(first).TrimStart().Length
        Dim count As Integer = 1
        ' A blank line has an indent of 0, so it also ends the block.
        While first + count < lines.Length AndAlso lines(first + count).Length - lines(first + count).TrimStart().Length > indent
            count += 1
        End While
        Return String.Join(vbLf, lines, first, count)
    End Function

    ''' <summary>
    ''' Regex.Escape makes "..." and "/" match literally; matches do not overlap.
    ''' </summary>
    Private Shared Function Count(text As String, part As String) As Integer
        Return Regex.Matches(text, Regex.Escape(part)).Count
    End Function

    ''' <summary>
    ''' The line the host prints for the message box that shows the add-in's resource string.
    ''' </summary>
    Private Shared Function Message(key As String) As String
        ' The expected line is built from the add-in's own resource table for the current UI
        ' culture, so the tests follow whatever wording the resources hold.
        Return "message: " & New ResourceManager("FenroLix.Resources", GetType(ThisAddIn).Assembly).GetString(key)
    End Function

    ''' <summary>
    ''' On a blank slide: a shape A, a group G of two shapes and a 2 x 2 table T with texts in cells 1,1 and 2,2.
    ''' </summary>
    Private Shared ReadOnly ShapeGroupAndTable As String() = {"slide blank", "shape A Rectangle 100 100 200 100 ""alpha""", "shape G1 Rectangle 500 100 100 50 ""g1""",
        "shape G2 Rectangle 500 200 100 50 ""g2""", "group G G1 G2", "table T 2 2 100 300 300 80", "celltext T 1 1 ""c11""", "celltext T 2 2 ""c22"""}

    <Fact>
    Public Sub FitToTextFollowsTheSelectionAndToggles()
        Using host As New AddInHost()
            host.Run("slide blank", "shape A Rectangle 100 100 200 100 ""alpha\nbeta""", "textbox B 400 100 200 50 ""gamma""")
            ' With nothing selected the toggle is disabled. Once two text shapes are selected it
            ' becomes enabled but unpressed, and checking it presses it and puts both shapes on
            ' ShapeToFitText.
            Assert.Matches("AdjustToTextButtonLarge .* enabled=false pressed=false", host.Run("ribbon"))
            Assert.Matches("AdjustToTextButtonLarge .* enabled=true pressed=false", host.Run("select A B", "ribbon"))
            Assert.Matches("AdjustToTextButtonLarge .* enabled=true pressed=true", host.Run("check AdjustToTextButtonLarge true", "ribbon"))
            Assert.Equal(2, Count(host.Run("dump"), "text: autosize=ShapeToFitText"))
            ' The host reports the key as blocked, yet the next dump has no autosize on either
            ' shape, so the shortcut toggled fit-to-text back off.
            Assert.Contains("key shift+A: blocked", host.Run("check ActivateKBshortcuts_CB true", "key shift+A"))
            Assert.DoesNotContain("autosize=", host.Run("dump"))
        End Using
    End Sub

    <Fact>
    Public Sub ShiftNCyclesTheAnchorOfShapesAndSelectedCells()
        Using host As New AddInHost()
            host.Run("slide blank", "shape A Rectangle 100 100 200 100 ""alpha""", "shape B Oval 400 100 200 100 ""beta""", "set A anchor bottom",
                     "table T 2 2 100 300 300 80", "celltext T 1 1 ""c11""", "celltext T 2 2 ""c22""", "check ActivateKBshortcuts_CB true")
            ' The first shape's anchor decides for all: bottom, then middle, then top.
            Assert.Equal(2, Count(host.Run("select A B", "key shift+N", "dump"), "text: anchor=Middle"))
            ' A third press moves the anchor from middle to top, which the dump leaves out
            ' entirely.
            Assert.DoesNotContain("anchor=", host.Run("key shift+N", "dump"))
            ' Only cell 2,2 is selected. Its anchor becomes Bottom, and that is the single anchor
            ' in the dump, so A, B and cell 1,1 stay as they were.
            Dim dump As String = host.Run("selectcells T 2,2", "key shift+N", "dump")
            Assert.Contains("cell 2,2 ""c22"" selected" & vbLf & "          text: anchor=Bottom", Block(dump, "T"))
            Assert.Equal(1, Count(dump, "anchor="))
        End Using
    End Sub

    <Fact>
    Public Sub MarginsGrowOnShapesGroupItemsAndSelectedCells()
        Using host As New AddInHost()
            host.Run(ShapeGroupAndTable)
            ' Two increases and one decrease net one step on A, G1 and G2. Cell 1,1 then gets one
            ' step of its own, which gives four matching margin lines.
            host.Run("select A G", "click IncreaseMarginsButton", "click IncreaseMarginsButton", "click DecreaseMarginsButton",
                     "selectcells T 1,1", "click IncreaseMarginsButton")
            Dim dump As String = host.Run("dump")
            Assert.Equal(4, Count(dump, "margins=10.03/6.43/10.03/6.43"))
            Assert.Contains("cell 1,1 ""c11"" selected" & vbLf & "          text: margins=10.03/6.43/10.03/6.43", dump)
        End Using
    End Sub

    <Fact>
    Public Sub MarginsStopAtZeroAndATextSelectionKeepsThem()
        Using host As New AddInHost()
            ' Three decreases end at 0/0/0/0 and go no lower.
            host.Run("slide blank", "shape A Rectangle 100 100 200 100 ""alpha""", "select A", "click DecreaseMarginsButton", "click DecreaseMarginsButton", "click DecreaseMarginsButton")
            Assert.Contains("text: margins=0/0/0/0", host.Run("dump"))
            ' With a text range selected, the increase leaves the zero margins untouched.
            Assert.Contains("text: margins=0/0/0/0", host.Run("selecttext A 1 3", "click IncreaseMarginsButton", "dump"))
        End Using
    End Sub

    <Fact>
    Public Sub ParagraphSpacingGrowsOnEveryParagraphGroupItemAndCell()
        Using host As New AddInHost()
            host.Run(ShapeGroupAndTable)
            ' The count of five spans A, both group items and the table's cells.
            host.Run("select A G T", "click IncreaseParagraphSpacingButton")
            ' Every cell of a selected table changes, not only the selected ones.
            Assert.Equal(5, Count(host.Run("dump"), """ space=0/6"))
        End Using
    End Sub

    <Fact>
    Public Sub SpacingOfATextSelectionChangesItsParagraphsAndStopsAtZero()
        Using host As New AddInHost()
            ' Two increases leave 12 points after each of the three paragraphs.
            host.Run("slide blank", "shape A Rectangle 100 100 200 100 ""alpha\nbeta\ngamma""", "select A",
                     "click IncreaseParagraphSpacingButton", "click IncreaseParagraphSpacingButton")
            ' In "alpha\nbeta\ngamma", characters 7 to 9 lie inside "beta", so only that paragraph
            ' drops from 12 to 6.
            Dim dump As String = host.Run("selecttext A 7 3", "click DecreaseParagraphSpacingButton", "dump")
            Assert.Contains("p1 lvl1 ""alpha"" space=0/12" & vbLf & "      p2 lvl1 ""beta"" space=0/6" & vbLf & "      p3 lvl1 ""gamma"" space=0/12", dump)
            ' Two more decreases take "beta" from 6 to 0 and hold it there. The dump then prints
            ' no spacing for it, so its line ends right after the closing quote.
            dump = host.Run("click DecreaseParagraphSpacingButton", "click DecreaseParagraphSpacingButton", "dump")
            Assert.Contains("p2 lvl1 ""beta""" & vbLf, dump)
        End Using
    End Sub

    <Fact>
    Public Sub SwitchTextSwapsTheTextsOfTwoShapes()
        Using host As New AddInHost()
            ' Block keeps each assertion to one shape's lines, so a text found in the other shape
            ' cannot satisfy it.
            Dim dump As String = host.Run("slide blank", "shape A Rectangle 100 100 200 100 ""alpha""", "textbox B 400 100 200 50 ""beta""",
                                          "select A B", "click SwitchTextButton", "dump")
            Assert.Contains("p1 lvl1 ""beta""", Block(dump, "A"))
            Assert.Contains("p1 lvl1 ""alpha""", Block(dump, "B"))
        End Using
    End Sub

    <Fact>
    Public Sub LanguageGoesToShapesGroupItemsSelectedCellsOrTheSelectedText()
        Using host As New AddInHost()
            host.Run(ShapeGroupAndTable)
            ' German reaches A, G1 and G2, which gives the three hits below. French covers only
            ' "be" of B, so that paragraph reads as Mixed. Spanish goes to cell 2,2 alone, and c11
            ' keeps no language.
            host.Run("textbox B 100 250 200 50 ""beta""", "select A G", "click GermanLanguageButton", "selecttext B 1 2", "click FrenchLanguageButton",
                     "selectcells T 2,2", "click SpanishLanguageButton")
            Dim dump As String = host.Run("dump")
            Assert.Equal(3, Count(dump, "lvl1 lang=German"))
            Assert.Contains("p1 lvl1 lang=Mixed ""beta""", dump)
            Assert.Contains("p1 lvl1 ""c11""", dump)
            Assert.Contains("p1 lvl1 lang=Spanish ""c22""", dump)
        End Using
    End Sub

    <Fact>
    Public Sub DotsReplaceTheTextsOfShapesGroupItemsAndSelectedCells()
        Using host As New AddInHost()
            host.Run(ShapeGroupAndTable)
            ' The four dotted paragraphs are A, G1, G2 and cell 1,1; cell 2,2 keeps its text.
            host.Run("select A G", "click ReplaceByDotsButton", "selectcells T 1,1", "click ReplaceByDotsButton")
            Dim dump As String = host.Run("dump")
            Assert.Equal(4, Count(dump, "p1 lvl1 ""..."""))
            Assert.Contains("cell 2,2 ""c22""", dump)
        End Using
    End Sub

    <Fact>
    Public Sub BoldTextTakesTheAccentChosenInTheDialog()
        Using host As New AddInHost()
            ' In "plain bold", characters 7 to 10 are "bold", and G2's characters 1 to 2 are all
            ' of "g2". G1 has no bold, so it must stay uncoloured.
            host.Run("slide blank", "shape A Rectangle 100 100 200 100 ""plain bold""", "bold A 7 4", "shape G1 Rectangle 500 100 100 50 ""g1""",
                     "shape G2 Rectangle 500 200 100 50 ""g2""", "bold G2 1 2", "group G G1 G2", "select A G")
            ' The second radio button's colour is applied only to the bold runs, at the same
            ' positions: 7-10 in A and 1-2 in G2.
            host.Answer("ColorBoldedTextForm", "RadioButton2=true", "SaveCloseDoBtn")
            Dim dump As String = host.Run("click ParamBoldTextButton", "dump")
            Assert.Contains("p1 lvl1 ""plain **bold**"" color=ED7D31@7-10", dump)
            Assert.Contains("p1 lvl1 ""**g2**"" color=ED7D31@1-2", dump)
            Assert.Contains("p1 lvl1 ""g1""" & vbLf, dump)
        End Using
    End Sub

    <Fact>
    Public Sub TheAccentIsKeptForLaterAndATextSelectionRecoloursItsWholeShape()
        Using host As New AddInHost()
            host.Run("slide blank", "shape A Rectangle 100 100 200 100 ""bold plain""", "bold A 1 4", "select A")
            ' This button only stores the choice, so the first dump has no colour anywhere.
            host.Answer("ColorBoldedTextForm", "RadioButton3=true", "SaveCloseBtn")
            Assert.DoesNotContain("color=", host.Run("click ParamBoldTextButton", "dump"))
            ' The caret sits inside "plain", yet the stored third colour reaches the bold run at
            ' 1-4, which means the whole shape is recoloured.
            Assert.Contains("p1 lvl1 ""**bold** plain"" color=A5A5A5@1-4", host.Run("selecttext A 8 2", "click ColorBoldedTextButtonLarge", "dump"))
        End Using
    End Sub

    <Fact>
    Public Sub BulletsGetTheDefaultCharactersIndentsAndSpacing()
        Using host As New AddInHost()
            host.Run("slide blank", "textbox A 100 100 400 200", "para A 1 bullet ""one""", "para A 2 bullet ""one.a""", "para A 2 bullet ""one.b""",
                     "para A 1 plain ""note""", "para A 2 plain ""note.a""", "select A", "click AdjustBulletsButtonLarge")
            ' A second paragraph in a row at a deeper level loses its space before.
            Assert.Contains("p1 lvl1 bullet ""one"" space=6/0 indent=15/-10 char=" & ChrW(9642) & vbLf &
                            "      p2 lvl2 bullet ""one.a"" space=6/0 indent=45/20 char=" & ChrW(8211) & vbLf &
                            "      p3 lvl2 bullet ""one.b"" indent=45/20 char=" & ChrW(8211) & vbLf &
                            "      p4 lvl1 ""note"" space=6/0" & vbLf &
                            "      p5 lvl2 ""note.a"" space=6/0 indent=69/0" & vbLf, host.Run("dump"))
        End Using
    End Sub

    <Fact>
    Public Sub BulletSettingsAreSavedAndReadBackButNotOnCancel()
        Using host As New AddInHost()
            ' The bullets are already set with paragraph levels but not yet adjusted, so any
            ' change the dialogs make would show in the dump.
            host.Run("slide blank", "textbox A 100 100 400 200", "para A 1 bullet ""one""", "para A 2 bullet ""one.a""", "para A 2 bullet ""one.b""", "select A")
            Dim before As String = host.Run("dump")
            ' OK here saves the settings without touching the slide, and Cancel discards "#", so
            ' the dump still equals the one taken before.
            host.Answer("AdjustBulletsParamForm", "Lev1BulletTextB=*", "Lev2BulletSpacingNum=60", "AdjustBulletParagraphSpaceCB=false", "OkBtn")
            host.Run("click AdjustBulletsParamButton")
            host.Answer("AdjustBulletsParamForm", "Lev1BulletTextB=#", "CancelBtn")
            host.Run("click AdjustBulletsParamButton")
            Assert.Equal(before, host.Run("dump"))
            ' This dialog starts from the saved settings and applies them.
            host.Answer("AdjustBulletsParamForm", "OkActionBtn")
            ' The saved settings are applied: the level-1 character is "*", not the cancelled "#".
            ' Level-2 indents move from 45/20 to 60/35, keeping their 25-point gap. With
            ' paragraph-space adjustment off, the second level-2 paragraph keeps its 6 points
            ' before.
            Assert.Contains("p1 lvl1 bullet ""one"" space=6/0 indent=15/-10 char=*" & vbLf &
                            "      p2 lvl2 bullet ""one.a"" space=6/0 indent=60/35 char=" & ChrW(8211) & vbLf &
                            "      p3 lvl2 bullet ""one.b"" space=6/0 indent=60/35", host.Run("click AdjustBulletsParamButton", "dump"))
        End Using
    End Sub

    ''' <summary>
    ''' The new boxes as the dump shows them: each box's geometry, fill and line, then its paragraphs.
    ''' </summary>
    Private Shared Function Boxes(dump As String) As String()
        ' One alternative captures the rest of a rectangle's line and the other captures an
        ' indented paragraph line. Only one group matches each time, and the other yields "", so
        ' concatenating the two gives a single string.
        Return Regex.Matches(dump, "autoshape Rectangle (.*)$|^ +(p\d.*)$", RegexOptions.Multiline).Cast(Of Match)().Select(Function(m) m.Groups(1).Value & m.Groups(2).Value).ToArray()
    End Function

    <Fact>
    Public Sub SplitGivesOneBoxPerParagraphOfTheLevelWithItsDeeperOnes()
        Using host As New AddInHost()
            host.Run("slide blank", "shape A Rectangle 100 50 400 200", "set A fill FFEEDD", "set A line 112233", "para A 1 plain ""Title one""",
                     "para A 1 bullet ""point a""", "para A 2 bullet ""detail a1""", "para A 2 bullet ""detail a2""",
                     "para A 1 bullet ""point b""", "para A 3 bullet ""deep b""", "bold A 1 5", "select A")
            ' Level 1 makes each level-1 paragraph start a box, with the deeper paragraphs after
            ' it carried along.
            host.Answer("BreakTextBox", "IndentSelectorBox=1", "OkBtn")
            ' The three boxes keep the source's left edge, width, fill and line and stack
            ' downwards. The bold "Title" run survives the split.
            Assert.Equal({"L=100 T=50 W=400 H=28.8 fill=FFEEDD line=112233/1pt", "p1 lvl1 ""**Title** one""",
                          "L=100 T=89 W=400 H=72 fill=FFEEDD line=112233/1pt", "p1 lvl1 bullet ""point a""", "p2 lvl2 bullet ""detail a1""", "p3 lvl2 bullet ""detail a2""",
                          "L=100 T=171 W=400 H=50.4 fill=FFEEDD line=112233/1pt", "p1 lvl1 bullet ""point b""", "p2 lvl3 bullet ""deep b"""},
                         Boxes(host.Run("click DisjoinTextButton", "dump")))
        End Using
    End Sub

    <Fact>
    Public Sub SplitAtLevelZeroKeepsBulletsWithTheirPlainParagraphAndCancelSplitsNothing()
        Using host As New AddInHost()
            host.Run("slide blank", "shape A Rectangle 100 50 400 200", "para A 1 plain ""Intro""", "para A 1 bullet ""point""",
                     "para A 2 bullet ""detail""", "para A 1 plain ""Outro""", "select A")
            Dim before As String = host.Run("dump")
            ' Cancel must leave the slide exactly as dumped before.
            host.Answer("BreakTextBox", "IndentSelectorBox=0", "CancelBtn")
            host.Run("click DisjoinTextButton")
            Assert.Equal(before, host.Run("dump"))
            host.Answer("BreakTextBox", "IndentSelectorBox=0", "OkBtn")
            Dim parts As String() = Boxes(host.Run("click DisjoinTextButton", "dump"))
            ' At level 0 the bullets stay with the plain paragraph before them, so "Intro",
            ' "point" and "detail" form one box and "Outro" forms the second.
            Assert.Equal({"p1 lvl1 ""Intro""", "p2 lvl1 bullet ""point""", "p3 lvl2 bullet ""detail""", "p1 lvl1 ""Outro"""}, parts.Where(Function(b) b.StartsWith("p")))
            Assert.Equal(2, parts.Count(Function(b) b.StartsWith("L=")))
        End Using
    End Sub

    <Fact>
    Public Sub MergeAppendsTheTextsWithTheirFormatsAndDeletesTheirShapes()
        Using host As New AddInHost()
            ' A is first in the selection and receives the texts. The line L has no text.
            host.Run("slide blank", "shape A Rectangle 100 50 300 60 ""first""", "textbox B 500 50 200 60", "para B 1 bullet ""bee one""",
                     "para B 2 bullet ""bee two""", "bold B 1 3", "set B lang French", "line L 100 300 300 300", "shape C Oval 500 300 100 60 ""sea""",
                     "select A B L C", "click RejoinTextButton")
            Dim dump As String = host.Run("dump")
            ' A grows from a height of 60 to 93.6 under ShapeToFitText. B's bullets, levels, bold
            ' run and French language travel with its paragraphs, and C's "sea" comes last.
            Assert.Contains("""A"" autoshape Rectangle L=100 T=50 W=300 H=93.6 fill=4472C4 line=2F528F/1pt" & vbLf &
                            "      text: autosize=ShapeToFitText" & vbLf &
                            "      p1 lvl1 ""first""" & vbLf &
                            "      p2 lvl1 bullet lang=French ""**bee** one""" & vbLf &
                            "      p3 lvl2 bullet lang=French ""bee two""" & vbLf &
                            "      p4 lvl1 ""sea""" & vbLf, dump)
            ' B and C are deleted once merged, while L, having no text, stays on the slide.
            Assert.Equal({"A", "L"}, {"A", "B", "L", "C"}.Where(Function(n) Block(dump, n) <> ""))
        End Using
    End Sub

    <Fact>
    Public Sub MergeOfLongTextsRunsWithItsProgressWindow()
        Using host As New AddInHost()
            ' A 70-character and a 52-character text, which must arrive whole and in selection
            ' order.
            Dim digits As String = String.Concat(Enumerable.Repeat("0123456789", 7))
            Dim letters As String = String.Concat(Enumerable.Repeat("abcdefghijklm", 4))
            Dim dump As String = host.Run("slide blank", "shape A Rectangle 100 50 300 60 ""first""", "textbox B 500 50 200 60 """ & digits & """",
                                          "textbox C 500 250 200 60 """ & letters & """", "select A B C", "click RejoinTextButton", "dump")
            Assert.Contains("p1 lvl1 ""first""" & vbLf & "      p2 lvl1 """ & digits & """" & vbLf & "      p3 lvl1 """ & letters & """" & vbLf, dump)
            Assert.Equal("", Block(dump, "B") & Block(dump, "C"))
        End Using
    End Sub

    <Fact>
    Public Sub AWrongSelectionShowsTheJobsMessageAndChangesNothing()
        Using host As New AddInHost()
            host.Run("slide blank", "shape A Rectangle 100 100 200 100 ""alpha""", "textbox B 400 100 200 50 ""beta""",
                     "line L 100 300 300 300", "shape C Oval 500 300 100 60")
            Dim before As String = host.Run("dump")
            ' Each case holds the selection command, the button, and the resource key of the
            ' expected message.
            For Each mistake As String() In {
                    ({"select A", "click SwitchTextButton", "SelectTwoShapes"}),
                    ({"select A L", "click SwitchTextButton", "SelectTwoShapesWithText"}),
                    ({"deselect", "click FrenchLanguageButton", "SelectAtLeastOneShape"}),
                    ({"selecttext A 1 2", "click ReplaceByDotsButton", "SelectAtLeastOneShape"}),
                    ({"deselect", "click ColorBoldedTextButtonLarge", "SelectAtLeastOneShape"}),
                    ({"select A B", "click DisjoinTextButton", "SelectOneShape"}),
                    ({"select C", "click DisjoinTextButton", "TextMandatoryInTheShape"}),
                    ({"select A", "click RejoinTextButton", "SelectAtLeastTwoShapes"}),
                    ({"select L A", "click RejoinTextButton", "FirstShapeMustBeWritable"})}
                Assert.Contains(Message(mistake(2)), host.Run(mistake(0), mistake(1)))
            Next
            ' The dump shows selection state, so clearing the selection lets it be compared with
            ' the dump taken before any case ran.
            host.Run("deselect")
            Assert.Equal(before, host.Run("dump"))
        End Using
    End Sub

End Class
