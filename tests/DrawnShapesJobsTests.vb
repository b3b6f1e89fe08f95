Imports System.Text.RegularExpressions

''' <summary>
''' The shapes the add-in draws from its usual-shapes gallery, and the jobs that work on drawn
''' shapes: next moon, adjust chevrons and select similar shapes, through the host.
''' </summary>
Public Class DrawnShapesJobsTests

    ''' <summary>
    ''' The host's command that picks an item of the usual-shapes gallery, less the item's index.
    ''' </summary>
    Private Const Gallery As String = "gallery GalleryUsualShapesLarge "

    ''' <summary>
    ''' Picks the gallery items in turn on a new blank slide and returns the dump, without the
    ''' names PowerPoint gives the shapes.
    ''' </summary>
    Private Shared Function Draw(ParamArray items As Integer()) As String
        Using host As New AddInHost()
            Dim output As String = host.Run({"slide blank"}.Concat(items.Select(Function(i) Gallery & i)).Concat({"dump"}).ToArray())
            Assert.DoesNotContain("error:", output)
            Return Regex.Replace(output, """[^""\n]*"" (?=autoshape|freeform|group)", "")
        End Using
    End Function

    ''' <summary>
    ''' Dump lines, as the host prints them.
    ''' </summary>
    Private Shared Function Lines(ParamArray parts As String()) As String
        Return String.Join(vbLf, parts)
    End Function

#Region "Gallery"

    <Fact>
    Public Sub StickyNoteIsAYellowFoldedCornerCentredAndSelected()
        Dim dump As String = Draw(0)
        Assert.Contains("  1 autoshape FoldedCorner L=405 T=252 W=150 H=", dump)
        Assert.Contains("fill=FFFF00 line=none" & vbLf & "      adj: 0.17" & vbLf & "      text: autosize=ShapeToFitText margins=2.8/2.8/2.8/2.8" & vbLf, dump)
        Assert.Matches("selection: shapes ""FoldedCorner \d+""", dump)
    End Sub

    <Fact>
    Public Sub MoonIsAGroupOfATaggedDiscAndAQuarterPie()
        Assert.Contains(Lines("  1 group L=468 T=258 W=25 H=25",
                              "      1.1 autoshape Oval L=468 T=258 W=25 H=25 fill=FFFFFF(Background1)/brightness -0.35 line=none",
                              "          tags: SPECIAL_SHAPE_TYPE=""ST_MOON_BACKGROUND""",
                              "      1.2 autoshape Pie L=468 T=258 W=25 H=25 fill=4472C4(Accent1)/brightness -0.5 line=none",
                              "          adj: -90 0",
                              "          tags: SPECIAL_SHAPE_TYPE=""ST_MOON_FOREGROUND"""), Draw(1))
    End Sub

    <Fact>
    Public Sub ImplicationTriangleIsCentredAndPointsRight()
        Assert.Contains("  1 autoshape IsoscelesTriangle L=430 T=252 W=100 H=35 rot=90 fill=ED7D31(Accent2)/brightness -0.35 line=none", Draw(2))
    End Sub

    <Fact>
    Public Sub ImplicationChevronsAreGroupedScaledAndCentred()
        Assert.Contains(Lines("  1 group L=468 T=258 W=24 H=24",
                              "      1.1 autoshape Chevron L=468 T=261 W=12 H=18 fill=4472C4(Accent1)/brightness 0.4 line=none",
                              "          adj: 0.5",
                              "          tags: SPECIAL_SHAPE_TYPE=""ST_IMPLICATION_CHEVRONS_1""",
                              "      1.2 autoshape Chevron L=475.5 T=258 W=16.5 H=24 fill=4472C4(Accent1)/brightness -0.25 line=none",
                              "          adj: 0.5",
                              "          tags: SPECIAL_SHAPE_TYPE=""ST_IMPLICATION_CHEVRONS_2"""), Draw(3))
    End Sub

    <Fact>
    Public Sub MathsSignBubblesHoldTheSignOfTheirItem()
        Dim dump As String = Draw(4, 5, 6, 7, 11)
        Dim bubble As String = Lines(" group L=470 T=260 W=20 H=20",
                                     "      \d\.1 autoshape Oval L=470 T=260 W=20 H=20 fill=4472C4\(Accent1\) line=none",
                                     "          tags: SPECIAL_SHAPE_TYPE=""ST_MATHS_SIGN_BUBBLE""",
                                     "      \d\.2 autoshape (Math\w+) L=472 T=262 W=16 H=16 fill=FFFFFF\(Background1\) line=none",
                                     "          adj: [\d. ]+",
                                     "          tags: SPECIAL_SHAPE_TYPE=""ST_MATHS_SIGN_OPERATOR""")
        Dim signs As String() = Regex.Matches(dump, bubble).Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
        Assert.Equal({"MathPlus", "MathMinus", "MathMultiply", "MathDivide", "MathEqual"}, signs)
    End Sub

    <Fact>
    Public Sub CheckMarkIsAFreeformCentred()
        Assert.Contains("  1 freeform L=466 T=256.5 W=28 H=27 fill=4472C4 line=2F528F/1pt" & vbLf & "selection: none", Draw(8))
    End Sub

    <Fact>
    Public Sub CrossMarkIsAFreeformCentred()
        Assert.Contains("  1 freeform L=466 T=256.5 W=28 H=27 fill=4472C4 line=2F528F/1pt" & vbLf & "selection: none", Draw(9))
    End Sub

    <Fact>
    Public Sub TrackerBubbleIsAGradientDiscReadingA1()
        Assert.Contains(Lines("  1 autoshape Oval L=470 T=260 W=20 H=20 fill=4472C4(Accent1)/gradient DiagonalUp line=none",
                              "      text: anchor=Middle margins=0/0/0/0",
                              "      p1 lvl1 ""A1""",
                              "selection: none"), Draw(10))
    End Sub

    <Fact>
    Public Sub CurvedArrowsAreFlippedAndTurnedForTheirCorner()
        Dim box As String = " freeform L=452.76 T=251.11 W=54.47 H=37.79"
        Assert.Contains(Lines("  1" & box & " fill=4472C4 line=2F528F/1pt",
                              "  2" & box & " flipV fill=4472C4 line=2F528F/1pt",
                              "  3" & box & " rot=180 flipV fill=4472C4 line=2F528F/1pt",
                              "  4" & box & " rot=180 fill=4472C4 line=2F528F/1pt"), Draw(12, 13, 14, 15))
    End Sub

#End Region

#Region "Next moon"

    ''' <summary>
    ''' Two moons from the gallery, named M1 (pie P1) and M2 (pie P2, moved left), and a chevron C.
    ''' </summary>
    Private Shared ReadOnly TwoMoons As String() = {"slide blank", Gallery & 1, "set ""Group 3"" name M1", "set ""Pie 2"" name P1",
        Gallery & 1, "set ""Group 6"" name M2", "set ""Pie 5"" name P2", "set M2 left 100", "shape C Chevron 600 100 50 50"}

    <Fact>
    Public Sub NextMoonStepsEachSelectedMoonAndLeavesOtherShapes()
        Using host As New AddInHost()
            host.Run(TwoMoons)
            host.Run("set P2 adj2 -60", "select M1 M2 C")
            Dim output As String = host.Run("click NextMoonButton", "dump")
            Assert.Contains("""P1"" autoshape Pie L=468 T=258 W=25 H=25 fill=4472C4(Accent1)/brightness -0.5 line=none" & vbLf & "          adj: -90 45", output)
            ' a value between two steps goes up to the next one
            Assert.Contains("""P2"" autoshape Pie L=100 T=258 W=25 H=25 fill=4472C4(Accent1)/brightness -0.5 line=none" & vbLf & "          adj: -90 -45", output)
            Assert.Contains("""C"" autoshape Chevron L=600 T=100 W=50 H=50 fill=4472C4 line=2F528F/1pt" & vbLf & "      adj: 0.5", output)
            Assert.Contains("selection: shapes ""M1"", ""M2"", ""C""", output)
        End Using
    End Sub

    <Fact>
    Public Sub MoonGoesRoundThenHidesItsPieAndShowsItAgain()
        Using host As New AddInHost()
            host.Run(TwoMoons)
            host.Run("set P2 adj2 135", "select M1 M2")
            Dim steps As New List(Of String)
            For i As Integer = 1 To 7
                ' the last step with one moon selected, which hides its pie and selects the moon
                If i = 7 Then host.Run("select M1")
                Dim dump As String = host.Run("click NextMoonButton", "dump")
                steps.Add(Regex.Match(dump, """P1"" .*?( hidden)? fill.*\n +adj: (\S+) (\S+)").Result("$2 $3$1"))
                steps.Add(Regex.Match(dump, """P2"" .*?( hidden)? fill.*\n +adj: (\S+) (\S+)").Result("$2 $3$1"))
                If i = 7 Then Assert.Contains("selection: shapes ""M1""" & vbLf, dump)
            Next
            Assert.Equal({"-90 45", "-90 180", "-90 90", "-90 -135", "-90 135", "-90 -90", "-90 180", "-90 -90 hidden",
                          "-90 -135", "-90 -45", "-90 -90", "-90 0", "-90 -90 hidden", "-90 0"}, steps)
        End Using
    End Sub

#End Region

#Region "Adjust chevrons"

    ''' <summary>
    ''' Chevrons C1 (left 300) and C3 (left 200), pentagon C2 (left 100) and a rounded rectangle R,
    ''' added in that order.
    ''' </summary>
    Private Shared ReadOnly Chevrons As String() = {"slide blank", "shape C1 Chevron 300 100 80 40", "shape C2 Pentagon 100 100 80 40",
        "shape C3 Chevron 200 100 80 40", "shape R RoundedRectangle 500 100 80 40"}

    ''' <summary>
    ''' Each shape of the shown slide, back to front, as name and first adjustment.
    ''' </summary>
    Private Shared Function Order(dump As String) As String
        Dim shown As String = dump.Substring(dump.LastIndexOf("(shown)"))
        Return String.Join(" ", Regex.Matches(shown, "^  \d+ ""(\w+)"" .*\n +adj: (\S+)", RegexOptions.Multiline).Cast(Of Match)().Select(Function(m) m.Groups(1).Value & "=" & m.Groups(2).Value))
    End Function

    <Fact>
    Public Sub AdjustChevronsGivesOnePointAngleAndPutsTheLeftmostInFront()
        Using host As New AddInHost()
            host.Run(Chevrons)
            host.Run("select C1 C2 C3 R")
            Assert.Equal("R=0.17 C1=0.6 C3=0.6 C2=0.6", Order(host.Run("click AdjustChevronsButtonBtn", "dump")))
        End Using
    End Sub

    <Fact>
    Public Sub AdjustChevronsDoesOnlyWhatItsCheckboxesAsk()
        Using host As New AddInHost()
            host.Run(Chevrons)
            host.Run("check AdjustChevronAnglesCB false", "select C1 C2 C3")
            Assert.Equal("R=0.17 C1=0.5 C3=0.5 C2=0.5", Order(host.Run("click AdjustChevronsButtonBtn", "dump")))
            host.Run("check AdjustChevronAnglesCB true", "check AdjustChevronAltitudeCB false", "set C2 left 400")
            Assert.Equal("R=0.17 C1=0.6 C3=0.6 C2=0.6", Order(host.Run("click AdjustChevronsButtonBtn", "dump")))
        End Using
    End Sub

#End Region

#Region "Select similar"

    ''' <summary>
    ''' On the first slide (its title placeholder kept out): rectangles A and B (red, black line,
    ''' B's dashed) and C (green, blue line), an oval D, a text box T, a rectangle S tagged as a
    ''' source, a group G of two rectangles, lines L1 and L2 (L2 filled), and moons M1 and M2.
    ''' </summary>
    Private Shared ReadOnly Similar As String() = {
        "shape A Rectangle 100 200 50 50", "set A fill FF0000", "set A line 000000",
        "shape B Rectangle 200 200 50 50", "set B fill FF0000", "set B line 000000", "set B dash dash",
        "shape C Rectangle 300 200 50 50", "set C fill 00FF00", "set C line 0000FF",
        "shape D Oval 400 200 50 50", "textbox T 100 400 100 30 ""text""",
        "shape S Rectangle 500 200 50 50", "tag S SPECIAL_SHAPE_TYPE ST_SOURCE",
        "shape G1 Rectangle 600 200 20 20", "shape G2 Rectangle 630 200 20 20", "group G G1 G2",
        "line L1 100 100 300 100", "line L2 100 150 300 150", "set L2 fill FF0000",
        Gallery & 1, "set ""Group 15"" name M1", Gallery & 1, "set ""Group 18"" name M2", "set M2 left 700"}

    ''' <summary>
    ''' Selects the shape, clicks Select Similar and returns the selection line of the dump.
    ''' </summary>
    Private Shared Function SelectSimilar(host As AddInHost, shape As String) As String
        Return Regex.Match(host.Run("select " & shape, "click SelectSimilarButton", "dump"), "selection: .*").Value
    End Function

    <Fact>
    Public Sub SelectSimilarAddsTheShapesOfTheSameKind()
        Using host As New AddInHost()
            host.Run(Similar)
            ' a text box counts as a rectangle; the title, the source, the oval and the groups stay out
            Assert.Equal("selection: shapes ""A"", ""B"", ""C"", ""T""", SelectSimilar(host, "A"))
        End Using
    End Sub

    <Fact>
    Public Sub SelectSimilarNarrowsByEachTickedOptionButNotForMoons()
        Using host As New AddInHost()
            host.Run(Similar)
            host.Run("check LineColorSMCheckBox true")
            Assert.Equal("selection: shapes ""A"", ""B""", SelectSimilar(host, "A"))
            host.Run("check LineColorSMCheckBox false", "check DashStyleSMCheckBox true")
            Assert.Equal("selection: shapes ""A"", ""C""", SelectSimilar(host, "A"))
            host.Run("check DashStyleSMCheckBox false", "check FillColorSMCheckBox true")
            Assert.Equal("selection: shapes ""A"", ""B""", SelectSimilar(host, "A"))
            ' the fill of lines is not compared
            Assert.Equal("selection: shapes ""L1"", ""L2""", SelectSimilar(host, "L1"))
            Assert.Equal("selection: shapes ""M1"", ""M2""", SelectSimilar(host, "M1"))
        End Using
    End Sub

#End Region

    <Fact>
    Public Sub WrongSelectionsShowTheirMessageAndChangeNothing()
        Using host As New AddInHost()
            host.Run(Similar)
            Dim before As String = Regex.Replace(host.Run("dump"), "selection: .*", "")
            Dim tries As String()() = {
                New String() {"deselect", "click NextMoonButton", "Select at least one shape"},
                New String() {"deselect", "click AdjustChevronsButtonBtn", "Select at least one shape. (Shapes other than chevrons are ignored)"},
                New String() {"deselect", "click SelectSimilarButton", "Select one shape."},
                New String() {"select A B", "click SelectSimilarButton", "Select a single shape that is not a group."},
                New String() {"select G", "click SelectSimilarButton", "Select a single shape that is not a group."}}
            For Each t As String() In tries
                Assert.Contains("message: " & t(2) & vbLf, host.Run(t(0), t(1)))
            Next
            ' shapes that are not chevrons are left alone without a word
            Assert.DoesNotContain("message:", host.Run("select A D", "click AdjustChevronsButtonBtn"))
            Assert.Equal(before, Regex.Replace(host.Run("dump"), "selection: .*", ""))
        End Using
    End Sub

End Class
