Imports System.Text.RegularExpressions

''' <summary>
''' The slide jobs through the host: the titles summary box, slides from bullets, sending slides to
''' the backup section, pasting on several slides, and deleting an earmarked shape's look-alikes.
''' </summary>
Public Class SlideJobsTests

    ''' <summary>
    ''' The dump's lines for one slide: its own line and its shapes'.
    ''' </summary>
    Private Shared Function SlideDump(dump As String, index As Integer) As String
        ' The lazy match starts at the line "slide N " and stops before the next line that begins
        ' with "slide" and a digit, or with "selection:". The space after the index keeps slide 1
        ' from also matching slide 10. If neither kind of line follows the slide, the match fails
        ' and the result is "".
        Return Regex.Match(dump, "^slide " & index & " .*?(?=^slide \d|^selection:)", RegexOptions.Multiline Or RegexOptions.Singleline).Value
    End Function

    ''' <summary>
    ''' The first paragraph of each slide's title placeholder, in slide order.
    ''' </summary>
    Private Shared Function Titles(dump As String) As String()
        ' Without Singleline, ".*" stays on the placeholder's own line, and "\s+" reaches only a
        ' following line that opens with the first paragraph. A title placeholder without one
        ' yields no entry, so the array lists titled slides only.
        Return Regex.Matches(dump, "placeholder title .*\n\s+p1 lvl1 ""(.*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>
    ''' Whether the ribbon output shows the multi-slide delete button enabled.
    ''' </summary>
    Private Shared Function DeleteEnabled(ribbon As String) As Boolean
        ' Only the exact text "true" after "enabled=" counts; a missing button or value leaves the
        ' group empty, which gives False.
        Return Regex.Match(ribbon, "DeleteOnSlidesButtonLarge .* enabled=(\w+)").Groups(1).Value = "true"
    End Function

    <Fact>
    Public Sub TitlesToBulletsListsEveryTitleInACentredBulletedBox()
        Using host As New AddInHost()
            ' Slide 1 and slide 3 get titles, and slides 2 and 4 stay blank. The summary box is
            ' looked for on slide 4, the last slide added before the click.
            host.Run("title ""First topic""", "slide blank", "slide title", "title ""Second topic""", "slide blank", "click TitlesToBulletsButtonLarge")
            Dim box As String = SlideDump(host.Run("dump"), 4)
            ' Left 80 and width 800 fix the box's horizontal place and size; its top is left free.
            Assert.Matches("autoshape Rectangle L=80 T=[\d.]+ W=800 ", box)
            ' no line break follows the last title, so no empty paragraph ends the box
            Assert.Matches("p1 lvl1 bullet ""First topic""[^\n]*\n\s+p2 lvl1 bullet ""Second topic""", box)
            ' The untitled slide 2 adds no paragraph, so the two titles are the whole box.
            Assert.DoesNotContain("p3 ", box)
        End Using
    End Sub

    <Fact>
    Public Sub TitlesToBulletsWithoutTitlesShowsHowToAddThem()
        Using host As New AddInHost()
            ' The only title set holds three spaces and counts as no title; the help text lands on
            ' slide 3, the last one added.
            host.Run("slide blank", "slide title", "title ""   """, "click TitlesToBulletsButtonLarge")
            Dim box As String = SlideDump(host.Run("dump"), 3)
            Assert.Matches("p1 lvl1 bullet ""There are no titles in this presentation.""[^\n]*\n\s+p2 lvl1 bullet ""Make sure to use PowerPoint's 'title' placeholders.""", box)
        End Using
    End Sub

    <Fact>
    Public Sub BulletsToTitlesMakesASlidePerTopBulletWithItsSubBullets()
        Using host As New AddInHost()
            ' Levels 1, 2, 3, 1: Alpha owns the two sub-bullets below it, and Beta owns none.
            host.Run("textbox Src 100 150 400 200",
                     "para Src 1 bullet ""Alpha""", "para Src 2 bullet ""alpha one""", "para Src 3 bullet ""alpha deep""",
                     "para Src 1 bullet ""Beta""", "select Src", "click BulletsToTitlesButtonLarge")
            Dim dump As String = host.Run("dump")
            ' Slide 1 adds no title to the list, so only the two new slides appear, in bullet
            ' order.
            Assert.Equal({"Alpha", "Beta"}, Titles(dump))
            ' the body sits under the title, as wide, one level up
            Assert.Matches("autoshape Rectangle L=66 T=143 W=828 .*\n.*\n\s+p1 lvl1 bullet ""alpha one""[^\n]*\n\s+p2 lvl2 bullet ""alpha deep""", SlideDump(dump, 2))
            ' Beta has no sub-bullets, so its slide gets no body box at all.
            Assert.DoesNotContain("Rectangle", SlideDump(dump, 3))
            ' The source box on slide 1 keeps its levels; only the copies on the new slide move up
            ' one.
            Assert.Matches("p3 lvl3 bullet ""alpha deep""", SlideDump(dump, 1))
        End Using
    End Sub

    <Fact>
    Public Sub BulletsToTitlesSkipsPlainAndEarlySubBulletsAndTakesATitleLayout()
        Using host As New AddInHost()
            ' The source sits on slide 2. Before "Delta" it holds a level-2 bullet with no top
            ' bullet above it, a blank bullet and a plain paragraph. Delta's sub-bullet comes
            ' after another plain paragraph, and a text range selected inside Src still picks the
            ' shape.
            host.Run("slide blank", "textbox Src 100 150 400 200",
                     "para Src 2 bullet ""orphan""", "para Src 1 bullet ""  """, "para Src 1 plain ""plain""", "para Src 1 bullet ""Delta""",
                     "para Src 1 plain ""plain too""", "para Src 2 bullet ""delta one""", "selecttext Src 3 2", "click BulletsToTitlesButtonLarge")
            Dim dump As String = host.Run("dump")
            ' Only one slide is added, so the presentation ends at slide 3.
            Assert.DoesNotContain(vbLf & "slide 4 ", dump)
            Dim added As String = SlideDump(dump, 3)
            ' The new slide takes the layout named "Title Only".
            Assert.Contains("layout ""Title Only""", added)
            Assert.Equal({"Delta"}, Titles(added))
            ' The plain paragraph between Delta and "delta one" does not end Delta's group, and
            ' the sub-bullet is copied once.
            Assert.Equal(1, Regex.Matches(added, "bullet ""delta one""").Count)
            ' Neither plain paragraph is carried over.
            Assert.DoesNotContain("plain", added)
        End Using
    End Sub

    <Fact>
    Public Sub SendToBackupMovesTheSelectedSlidesBehindOneDivider()
        Using host As New AddInHost()
            ' The first send moves Two and Three behind a new divider. The second send finds that
            ' divider and appends One after them.
            host.Run("title One", "slide title", "title Two", "slide title", "title Three", "slide title", "title Four",
                     "selectslides 2 3", "click SendToBackUpButton", "selectslides 1", "click SendToBackUpButton")
            Dim dump As String = host.Run("dump")
            ' Four stays in front, one divider titled "Backup" follows, and then the sent slides
            ' come in the order they were sent.
            Assert.Equal({"Four", "Backup", "Two", "Three", "One"}, Titles(dump))
            ' The divider created by the first send is named "Backup_divider" and sits at slide 2.
            Assert.Contains("slide 2 ""Backup_divider""", dump)
        End Using
    End Sub

    <Fact>
    Public Sub SendToBackupFindsADividerByItsTitleAndSendsTheShownSlide()
        Using host As New AddInHost()
            ' A slide titled "BackUp" already exists. With a shape selected instead of slides,
            ' slide 1, the slide shown, is the one sent.
            host.Run("title One", "slide title", "title BackUp", "slide title", "title Three",
                     "goto 1", "shape S Rectangle 10 10 20 20", "select S", "click SendToBackUpButton")
            Dim dump As String = host.Run("dump")
            Assert.Equal({"BackUp", "Three", "One"}, Titles(dump))
            ' The existing slide serves as the divider, so none named "Backup_divider" is added.
            Assert.DoesNotContain("Backup_divider", dump)
        End Using
    End Sub

    <Fact>
    Public Sub PasteOnSlidesPastesTheCopyOnEachSelectedSlide()
        Using host As New AddInHost()
            ' Stamp is copied from slide 1, and "selectslides 2 4" picks slides 2 and 4 only,
            ' leaving slide 3 out.
            host.Run("shape Stamp Oval 700 400 80 50 Draft", "slide blank", "slide blank", "slide blank",
                     "goto 1", "select Stamp", "copy", "selectslides 2 4", "click PasteOnSlidesButtonLarge")
            Dim dump As String = host.Run("dump")
            ' Each copy keeps the original's name, kind, position and size.
            Const pasted As String = """Stamp"" autoshape Oval L=700 T=400 W=80 H=50"
            Assert.Contains(pasted, SlideDump(dump, 2))
            Assert.DoesNotContain(pasted, SlideDump(dump, 3))
            Assert.Contains(pasted, SlideDump(dump, 4))
        End Using
    End Sub

    <Fact>
    Public Sub EarmarkThenDeleteRemovesTheLookAlikesAndCountsThem()
        Using host As New AddInHost()
            ' Nothing is earmarked yet, so the delete button starts disabled.
            Assert.False(DeleteEnabled(host.Run("ribbon")))
            ' Logo2 matches Logo exactly, while Logo3 sits 5 pt right and 8 pt down and still
            ' counts as a look-alike.
            host.Run("shape Logo Oval 800 20 60 40", "slide blank", "shape Logo2 Oval 800 20 60 40",
                     "slide blank", "shape Logo3 Oval 805 28 60 40", "goto 1", "select Logo", "click EarmarkForDeletionButtonLarge")
            Assert.True(DeleteEnabled(host.Run("ribbon")))
            ' Slide 1, which holds the earmarked Logo, is not selected, so Logo stays.
            Assert.Contains("message: 2 shape(s) deleted.", host.Run("selectslides 2 3", "click DeleteOnSlidesButtonLarge"))
            ' After shapes were deleted, the earmark is cleared and the button is disabled again.
            Assert.False(DeleteEnabled(host.Run("ribbon")))
            Dim dump As String = host.Run("dump")
            Assert.Contains("""Logo""", dump)
            Assert.DoesNotContain("Logo2", dump)
            Assert.DoesNotContain("Logo3", dump)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteOnSlidesTakesTheTopmostSameShapeWithin15Points()
        Using host As New AddInHost()
            ' Slide 2 holds a rectangle at Logo's place and an oval 9 pt right and 12 pt down.
            ' Slide 3 holds an oval 16 pt right. Slide 4 holds two ovals exactly on Logo, with
            ' Upper added last and so on top.
            host.Run("shape Logo Oval 800 20 60 40",
                     "slide blank", "shape Square Rectangle 800 20 60 40", "shape Near Oval 809 32 60 40",
                     "slide blank", "shape Far Oval 816 20 60 40",
                     "slide blank", "shape Lower Oval 800 20 60 40", "shape Upper Oval 800 20 60 40",
                     "goto 1", "select Logo", "click EarmarkForDeletionButtonLarge")
            ' Near goes: its offset (9, 12) is 15 pt as a straight line and under 15 on each axis.
            ' Upper goes too; Far's 16 pt along x is over the limit.
            Assert.Contains("message: 2 shape(s) deleted.", host.Run("selectslides 2 3 4", "click DeleteOnSlidesButtonLarge"))
            Dim dump As String = host.Run("dump")
            Assert.Contains("""Square""", dump)
            Assert.DoesNotContain("""Near""", dump)
            Assert.Contains("""Far""", dump)
            ' Square differs in kind, and Lower stays because only the topmost look-alike on slide
            ' 4 goes.
            Assert.Contains("""Lower""", dump)
            Assert.DoesNotContain("""Upper""", dump)
        End Using
    End Sub

    <Fact>
    Public Sub EachJobShowsItsMessageOnTheWrongSelectionAndChangesNothing()
        Using host As New AddInHost()
            host.Run("shape A Rectangle 100 100 200 100 one", "shape B Oval 400 250 100 60 two", "slide blank", "goto 1")
            ' The selection line is blanked out because the calls below change the selection but
            ' should change nothing else.
            Dim before As String = Regex.Replace(host.Run("dump"), "^selection:.*$", "", RegexOptions.Multiline)
            ' Bullets to titles gets two shapes, then a slide. Paste gets a shape instead of
            ' slides. Earmark gets two shapes, then a slide.
            Dim output As String = host.Run("select A B", "click BulletsToTitlesButtonLarge", "selectslides 1", "click BulletsToTitlesButtonLarge",
                                            "select A", "click PasteOnSlidesButtonLarge",
                                            "select A B", "click EarmarkForDeletionButtonLarge", "selectslides 2", "click EarmarkForDeletionButtonLarge")
            Assert.Equal(2, Regex.Matches(output, "^message: Select one shape with text\.$", RegexOptions.Multiline).Count)
            Assert.Contains("message: Select the slides to paste on.", output)
            Assert.Equal(2, Regex.Matches(output, "^message: Select one shape\.$", RegexOptions.Multiline).Count)
            ' Neither failed earmark enables the delete button.
            Assert.False(DeleteEnabled(host.Run("ribbon")))

            ' with nothing matching, the earmark stays for other slides
            output = host.Run("goto 1", "select A", "click EarmarkForDeletionButtonLarge", "selectslides 2", "click DeleteOnSlidesButtonLarge", "deselect", "click DeleteOnSlidesButtonLarge")
            ' After A is earmarked, the blank slide 2 has no match, so the earmark stays. The
            ' later call with nothing selected then asks for slides.
            Assert.Contains("message: No shape was deleted.", output)
            Assert.Contains("message: Select the slides to delete the earmarked shape from.", output)
            ' The earmark survives both calls.
            Assert.True(DeleteEnabled(host.Run("ribbon")))
            host.Run("goto 1")
            ' Apart from the selection, the presentation is as it was before, A on slide 1
            ' included.
            Assert.Equal(before, Regex.Replace(host.Run("dump"), "^selection:.*$", "", RegexOptions.Multiline))
        End Using
    End Sub

End Class
