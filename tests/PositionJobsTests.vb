Imports System.IO
Imports System.Resources
Imports System.Text.RegularExpressions

''' <summary>
''' The position and size jobs and the keyboard shortcuts, played through the host: copy and paste
''' of spaces and positions, swap, same size, extend, straight lines, grid, crop, the shortcut chords
''' and their list.
''' </summary>
Public Class PositionJobsTests

    ''' <summary>
    ''' Expected messages come from the add-in's own resources, so they match its wording in
    ''' whatever language the resources resolve to.
    ''' </summary>
    Private Shared ReadOnly Texts As New ResourceManager("FenroLix.Resources", GetType(ThisAddIn).Assembly)

    ''' <summary>
    ''' The line the host prints for the message box that shows the resource of that name.
    ''' </summary>
    Private Shared Function Message(key As String, ParamArray args As Object()) As String
        ' The resource text is filled in through String.Format, so a key with a placeholder, such
        ' as the count of rotated shapes, compares to the exact line shown.
        Return "message: " & String.Format(Texts.GetString(key), args)
    End Function

    ''' <summary>
    ''' The named shape's box ("L=.. T=.. W=.. H=..") in the host's dump.
    ''' </summary>
    Private Shared Function Box(dump As String, name As String) As String
        ' The name goes into the pattern unescaped, so it must hold no regex characters. The lazy
        ' .*? takes the first box on that shape's line, and a shape that is missing gives an empty
        ' string, not an error.
        Return Regex.Match(dump, "^ +\S+ """ & name & """ .*?(L=\S+ T=\S+ W=\S+ H=\S+)", RegexOptions.Multiline).Groups(1).Value
    End Function

    ''' <summary>
    ''' Whether the ribbon output shows the control enabled.
    ''' </summary>
    Private Shared Function Enabled(ribbon As String, id As String) As Boolean
        ' The first word is the control kind, and enabled= must follow on the same line. Any value
        ' other than "true", a missing control included, counts as disabled.
        Return Regex.Match(ribbon, "^\w+ " & id & " .*enabled=(\w+)", RegexOptions.Multiline).Groups(1).Value = "true"
    End Function

#Region "One test a job"

    <Fact>
    Public Sub PastesTheCopiedVerticalSpaceBelowTheFirstShape()
        Using host As New AddInHost()
            ' A's bottom is at 150 and B's top at 180, so the copied space is 30.
            host.Run("shape A Rectangle 100 100 200 50", "shape B Rectangle 100 180 200 50", "shape C Rectangle 400 300 100 40",
                     "shape D Rectangle 600 400 100 40", "shape E Rectangle 700 450 100 40", "select A B", "click CopyVerticalSpaceButton")
            ' D and E are each placed 30 below C's bottom at 340, not below one another, so both
            ' land at 370 and keep their left.
            Dim dump As String = host.Run("select C D E", "click PasteVerticalSpaceButton", "dump")
            Assert.Equal("L=600 T=370 W=100 H=40", Box(dump, "D"))
            Assert.Equal("L=700 T=370 W=100 H=40", Box(dump, "E"))
        End Using
    End Sub

    <Fact>
    Public Sub PastesTheCopiedHorizontalSpaceRightOfTheFirstShape()
        Using host As New AddInHost()
            ' The copied space is 230.4 minus A's right at 200, that is 30.4.
            host.Run("shape A Rectangle 100 100 100 50", "shape B Rectangle 230.4 100 100 50", "shape C Rectangle 400 300 80 40",
                     "shape D Rectangle 600 400 80 40", "select A B", "click CopyHorizontalSpaceButton")
            Dim dump As String = host.Run("select C D", "click PasteHorizontalSpaceButton", "dump")
            ' D's left would be C's right at 480 plus 30.4, that is 510.4, and the expected 510
            ' shows that the result is rounded.
            Assert.Equal("L=510 T=400 W=80 H=40", Box(dump, "D"))
        End Using
    End Sub

    <Fact>
    Public Sub PastesTheCopiedPositionOnEverySelectedShape()
        Using host As New AddInHost()
            ' A's corner has fractions so that the paste can show rounding: 120.6 becomes 121 and
            ' 80.2 becomes 80.
            host.Run("shape A Rectangle 120.6 80.2 100 50", "shape B Rectangle 300 300 80 40", "shape C Oval 500 400 60 60",
                     "select A", "click CopyPositionButton")
            ' Every selected shape takes the same corner and keeps its own width and height.
            Dim dump As String = host.Run("select B C", "click PastePositionButton", "dump")
            Assert.Equal("L=121 T=80 W=80 H=40", Box(dump, "B"))
            Assert.Equal("L=121 T=80 W=60 H=60", Box(dump, "C"))
        End Using
    End Sub

    <Fact>
    Public Sub SwapsThePositionsOfTwoShapes()
        Using host As New AddInHost()
            ' Only the top-left corners trade places, and each shape keeps its own size.
            Dim dump As String = host.Run("shape A Rectangle 100 100 200 100", "shape B Oval 400 250 100 60", "select A B",
                                          "click SwithPositionButtonLarge", "dump")
            Assert.Equal("L=400 T=250 W=200 H=100", Box(dump, "A"))
            Assert.Equal("L=100 T=100 W=100 H=60", Box(dump, "B"))
        End Using
    End Sub

    ''' <summary>
    ''' From 30 shapes the job runs with its progress window; every shape still takes the first one's
    ''' size, rounded, and keeps its own corner, rounded.
    ''' </summary>
    <Fact>
    Public Sub MakesThirtyShapesTheSizeOfTheFirst()
        Using host As New AddInHost()
            Dim names As IEnumerable(Of String) = Enumerable.Range(0, 30).Select(Function(i) "S" & i)
            host.Run("shape S0 Rectangle 10 10 40.4 29.6")
            ' The index i starts at 0 for S1, so S1 sits at 20.3, 100.6 and S29 (i = 28) at 720.3,
            ' 380.6.
            host.Run(names.Skip(1).Select(Function(n, i) "shape " & n & " Oval " & (20 + i * 25) & ".3 " & (100 + i * 10) & ".6 10 15").ToArray())
            Dim dump As String = host.Run("select " & String.Join(" ", names), "click MakeSameSizeButtonLarge", "dump")
            Assert.Equal("L=10 T=10 W=40.4 H=29.6", Box(dump, "S0"))
            ' Each shape takes 40.4 x 29.6 rounded to 40 x 30 and its own corner rounded, here 20,
            ' 101. S0, the reference, keeps its fractions.
            Assert.Equal("L=20 T=101 W=40 H=30", Box(dump, "S1"))
            Assert.Equal("L=720 T=381 W=40 H=30", Box(dump, "S29"))
            ' A picture's locked aspect ratio does not keep it from taking both sizes.
            Dim flag As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", "Visuals", "square-flags", "croatia.png")
            ' P starts square at 40 x 40 and must still end at S0's rounded 40 x 30.
            dump = host.Run("picture P " & flag & " 300 450 40 40", "select S0 P", "click MakeSameSizeButtonLarge", "dump")
            Assert.Equal("L=300 T=450 W=40 H=30", Box(dump, "P"))
        End Using
    End Sub

    <Fact>
    Public Sub ExtendsShapesToEachEdgeOfTheFirst()
        Using host As New AddInHost()
            ' R spans 300 to 500 across and 200 to 300 down. S starts above and to the left of it,
            ' T below and to the right.
            host.Run("shape R Rectangle 300 200 200 100", "shape S Rectangle 100 50 60 60", "shape T Rectangle 600 350 60 30")
            Dim dump As String = host.Run("select R S T", "click ExtendToBottomEndButton", "click ExtendToRightEndButton", "dump")
            ' S keeps its top and left while its bottom moves to 300 and its right to 500, giving
            ' 250 and 400.
            Assert.Equal("L=100 T=50 W=400 H=250", Box(dump, "S"))
            ' T already reaches past R's bottom and right edges, so these two jobs leave it as it
            ' was.
            Assert.Equal("L=600 T=350 W=60 H=30", Box(dump, "T"))
            dump = host.Run("click ExtendToTopButton", "click ExtendToStartLeftButton", "dump")
            ' The far edges stay while the near ones move: T's top goes to 200 and its left to
            ' 300, and with its bottom at 380 and right at 660 that gives 180 and 360.
            Assert.Equal("L=300 T=200 W=360 H=180", Box(dump, "T"))
            ' A reference turned by 135 degrees reaches from 97 to 203 across and from 72 to 178 down.
            host.Run("shape Q Rectangle 100 100 100 50", "set Q rotation 135", "shape V Rectangle 300 100 40 40", "shape W Rectangle 20 300 40 40")
            ' V's top and bottom and W's left and right take the turned box, not the unturned
            ' frame, which would have given 100 to 200 across and 100 to 150 down.
            dump = host.Run("select Q V", "click ExtendToBottomEndButton", "click ExtendToTopButton",
                            "select Q W", "click ExtendToRightEndButton", "click ExtendToStartLeftButton", "dump")
            Assert.Equal("L=300 T=72 W=40 H=106", Box(dump, "V"))
            Assert.Equal("L=97 T=300 W=106 H=40", Box(dump, "W"))
        End Using
    End Sub

    <Fact>
    Public Sub MakesLinesHorizontalOrVerticalAndLeavesOtherShapes()
        Using host As New AddInHost()
            host.Run("line L1 100 100 300 160", "line L2 400 100 460 300", "shape R Rectangle 500 300 100 50")
            Dim dump As String = host.Run("select L1 R", "click MakeLineHorizontalButton", "select L2 R", "click MakeLineVerticalButton", "dump")
            ' Each line keeps its start point and its extent along the kept axis, so L1 ends at
            ' 300, 100 and L2 at 400, 300.
            Assert.Equal("L=100 T=100 W=200 H=0", Box(dump, "L1"))
            Assert.Equal("L=400 T=100 W=0 H=200", Box(dump, "L2"))
            ' The rectangle sits in both selections and is left as it was.
            Assert.Equal("L=500 T=300 W=100 H=50", Box(dump, "R"))
        End Using
    End Sub

    <Fact>
    Public Sub ArrangesTheSelectionInAGridFromTheDialog()
        Using host As New AddInHost()
            host.Run("shape A Rectangle 100 100 50 30", "shape B Rectangle 300 300 60 50", "shape C Oval 500 200 40 40",
                     "shape D Rectangle 700 400 30 20", "shape E Rectangle 20 450 50 50", "select A B C D E")
            ' Five shapes in two columns take three rows.
            host.Answer("ArrangeAsTableForm", "ColNbrField=2", "close")
            ' The answer is queued before the click that opens the dialog. Closing it only prints
            ' the fields, and the row count it filled in is 5 shapes over 2 columns, rounded up to
            ' 3.
            Assert.Contains("RowNbrField: 3", host.Run("click StackShapesButton"))
            ' The second opening gets its own queued answers, and the row count is left as the
            ' dialog computes it.
            host.Answer("ArrangeAsTableForm", "ColNbrField=2", "RowSpacingField=10", "ColSpacingField=5", "OkBtn")
            Dim output As String = host.Run("click StackShapesButton", "dump")
            ' Shapes are laid out row by row in selection order with A staying at 100, 100, so B's
            ' left is A's right at 150 plus the column spacing of 5.
            Assert.Equal("L=155 T=100 W=60 H=50", Box(output, "B"))
            ' Row two starts at 100 plus 50, the tallest in row one, plus 10, giving 160. D
            ' follows C's right at 140 plus 5, and E opens row three at 160 + 40 + 10.
            Assert.Equal("L=100 T=160 W=40 H=40", Box(output, "C"))
            Assert.Equal("L=145 T=160 W=30 H=20", Box(output, "D"))
            Assert.Equal("L=100 T=210 W=50 H=50", Box(output, "E"))
        End Using
    End Sub

    ''' <summary>
    ''' A picture wider than the reference loses its sides, a narrower one its top and bottom; both
    ''' take the reference's frame and shape, and a shape that is no picture is left as it was.
    ''' </summary>
    <Fact>
    Public Sub CropsPicturesLikeTheFirstShape()
        ' A bitmap written to a uniquely named temp file gives the host a picture file that no
        ' other run shares.
        Dim image As String = Path.Combine(Path.GetTempPath(), "FenroLix.Tests." & Guid.NewGuid().ToString("N") & ".png")
        Using bmp As New System.Drawing.Bitmap(4, 4)
            bmp.Save(image)
        End Using
        Try
            Using host As New AddInHost()
                host.Run("shape R RoundedRectangle 100 100 200 100", "picture P1 " & image & " 400 100 150 50",
                         "picture P2 " & image & " 400 300 100 100", "shape X Oval 50 300 40 40")
                ' R comes first and is the reference, a 200 x 100 frame with a 2:1 ratio.
                Dim dump As String = host.Run("select R P1 P2 X", "click CropSimilarlyButton", "dump")
                Assert.Equal("L=400 T=100 W=200 H=100", Box(dump, "P1"))
                Assert.Equal("L=400 T=300 W=200 H=100", Box(dump, "P2"))
                Assert.Equal("L=50 T=300 W=40 H=40", Box(dump, "X"))
                Dim crops As String() = Regex.Matches(dump, "picture: crop (\S+) ").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
                ' P1 at 3:1 is scaled to the frame's height, 300 x 100, and loses 50 on each side.
                ' P2 at 1:1 is scaled to the frame's width, 200 x 200, and loses 50 at top and
                ' bottom. X prints no crop line.
                Assert.Equal({"300x100", "200x200"}, crops)
                ' the reference's rounded corners, on it and on both pictures
                Assert.Equal(3, Regex.Matches(dump, "^ +adj: 0\.17$", RegexOptions.Multiline).Count)
            End Using
        Finally
            ' Deleted in the Finally so the temp file goes even when an assertion fails.
            File.Delete(image)
        End Try
    End Sub

    ''' <summary>
    ''' Once switched on from the ribbon, the chords align and distribute the selection.
    ''' </summary>
    <Fact>
    Public Sub ShortcutsAlignAndDistributeTheSelection()
        Using host As New AddInHost()
            ' The selection order A C B differs from the slide order. B lies between A and C both
            ' ways, and it is the one moved when spreading.
            host.Run("shape A Rectangle 100 100 100 50", "shape B Rectangle 300 180 60 40", "shape C Rectangle 500 400 80 90", "select A C B")
            ' The chords act only after this checkbox turns them on.
            host.Run("check ActivateKBshortcuts_CB true")
            ' Each row holds a chord, then the corners expected for A, B and C, each built on the
            ' row before. T spaces B evenly: (490 - 100 - 180) / 2 = 105 after A's bottom at 150
            ' gives 255. R does the same across: (580 - 100 - 240) / 2 = 120 after A's right at
            ' 200 gives 320.
            Dim steps As String()() = {
                New String() {"ctrl+alt+T", "L=100 T=100", "L=300 T=255", "L=500 T=400"},
                New String() {"ctrl+alt+R", "L=100 T=100", "L=320 T=255", "L=500 T=400"},
                New String() {"ctrl+alt+Up", "L=100 T=100", "L=320 T=100", "L=500 T=100"},
                New String() {"ctrl+alt+Down", "L=100 T=140", "L=320 T=150", "L=500 T=100"},
                New String() {"ctrl+alt+Left", "L=100 T=140", "L=100 T=150", "L=100 T=100"},
                New String() {"ctrl+alt+Right", "L=100 T=140", "L=140 T=150", "L=120 T=100"},
                New String() {"ctrl+alt+M", "L=100 T=120", "L=140 T=125", "L=120 T=100"},
                New String() {"ctrl+alt+E", "L=100 T=120", "L=120 T=125", "L=110 T=100"}}
            ' Up aligns tops to 100, Down aligns bottoms to the lowest at 190, and Left and Right
            ' align to 100 and 200 across. M and E center all three on the middle of the
            ' selection's box, 145 down and 150 across.
            For Each s As String() In steps
                Dim output As String = host.Run("key " & s(0), "dump")
                ' "blocked" shows that the hook kept the key from PowerPoint after acting on it.
                Assert.Contains("key " & s(0) & ": blocked", output)
                ' Only left and top are compared, cut from each box in the order A, B, C.
                Assert.Equal({s(1), s(2), s(3)}, {"A", "B", "C"}.Select(Function(n) Regex.Match(Box(output, n), "L=\S+ T=\S+").Value).ToArray())
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The chords that size, swap and restack shapes.
    ''' </summary>
    <Fact>
    Public Sub ShortcutsSizeSwapAndRestackShapes()
        Using host As New AddInHost()
            host.Run("shape A Rectangle 100 100 100 50", "shape B Rectangle 300 200 60 40", "check ActivateKBshortcuts_CB true")
            Dim dump As String = host.Run("select A B", "key shift+Z", "key ctrl+alt+I", "dump")
            Assert.Equal("L=300 T=200 W=100 H=50", Box(dump, "A"))
            Assert.Equal("L=100 T=100 W=100 H=50", Box(dump, "B"))
            ' The leading number in the dump is the shape's place in the stacking order.
            ' shift+PageDown sends B to place 1, and shift+PageUp from there brings it to place 3.
            Assert.Matches("(?m)^  1 ""B"" ", host.Run("select B", "key shift+PageDown", "dump"))
            Assert.Matches("(?m)^  3 ""B"" ", host.Run("key shift+PageUp", "dump"))
        End Using
    End Sub

    <Fact>
    Public Sub ShowsTheShortcutList()
        Using host As New AddInHost()
            ' The list opens as a dialog, so its OK answer is queued before the click.
            host.Answer("ShortCutsForm", "OkBtn")
            Dim output As String = host.Run("click KeyboardShortcutsListbutton")
            Assert.Contains("dialog: ShortCutsForm answered with OkBtn", output)
            ' The host prints an "error:" line for anything thrown while the list is shown.
            Assert.DoesNotContain("error:", output)
        End Using
    End Sub

#End Region

#Region "Rules and error paths"

    ''' <summary>
    ''' Each job tells what selection it needs and changes nothing on a wrong one.
    ''' </summary>
    <Fact>
    Public Sub EachJobTellsWhichSelectionItNeeds()
        Using host As New AddInHost()
            ' A holds text so that "selecttext A" can put the cursor inside it.
            host.Run("shape A Rectangle 100 100 100 50 ""a""", "shape B Rectangle 300 200 60 40", "shape C Rectangle 500 300 60 40")
            Dim before As String = host.Run("dump")
            ' Each row gives the selection step, the button and the resource key that must appear.
            ' A text cursor and an empty selection both count as no shape for the line jobs. Copy
            ' position needs exactly one shape, and the space copies and the swap need exactly
            ' two.
            Dim cases As String()() = {
                New String() {"select A", "CopyVerticalSpaceButton", "SelectTwoShapes"},
                New String() {"select A B C", "CopyHorizontalSpaceButton", "SelectTwoShapes"},
                New String() {"select A B", "CopyPositionButton", "SelectOneShape"},
                New String() {"select A", "SwithPositionButtonLarge", "SelectTwoShapes"},
                New String() {"select A", "MakeSameSizeButtonLarge", "SelectAtLeastTwoShapes"},
                New String() {"select A", "ExtendToBottomEndButton", "SelectAtLeastTwoShapes"},
                New String() {"select A", "ExtendToTopButton", "SelectAtLeastTwoShapes"},
                New String() {"select A", "ExtendToRightEndButton", "SelectAtLeastTwoShapes"},
                New String() {"select A", "ExtendToStartLeftButton", "SelectAtLeastTwoShapes"},
                New String() {"selecttext A", "MakeLineHorizontalButton", "SelectAtLeastOneShape"},
                New String() {"deselect", "MakeLineVerticalButton", "SelectAtLeastOneShape"},
                New String() {"select A", "StackShapesButton", "SelectAtLeastTwoShapes"},
                New String() {"select A", "CropSimilarlyButton", "SelectAtLeastTwoShapes"}}
            For Each c As String() In cases
                Assert.Contains(Message(c(2)), host.Run(c(0), "click " & c(1)))
            Next
            ' The selection line differs from case to case, so it is blanked on both sides, and
            ' everything else must match the dump taken before any click.
            Assert.Equal(Regex.Replace(before, "selection: .*", ""), Regex.Replace(host.Run("dump"), "selection: .*", ""))
        End Using
    End Sub

    ''' <summary>
    ''' The paste buttons are enabled only once a space or position was copied, and only while the
    ''' selection can take it; a selection change refreshes them.
    ''' </summary>
    <Fact>
    Public Sub PasteButtonsFollowTheCopyAndTheSelection()
        Using host As New AddInHost()
            ' Before any copy all three paste buttons are off, even with two shapes selected.
            Dim ribbon As String = host.Run("shape A Rectangle 100 100 100 50", "shape B Rectangle 300 200 60 40", "select A B", "ribbon")
            Assert.False(Enabled(ribbon, "PasteVerticalSpaceButton") OrElse Enabled(ribbon, "PasteHorizontalSpaceButton") OrElse Enabled(ribbon, "PastePositionButton"))
            ribbon = host.Run("click CopyVerticalSpaceButton", "ribbon")
            Assert.True(Enabled(ribbon, "PasteVerticalSpaceButton"))
            Assert.False(Enabled(ribbon, "PasteHorizontalSpaceButton"))
            Assert.True(Enabled(host.Run("click CopyHorizontalSpaceButton", "ribbon"), "PasteHorizontalSpaceButton"))
            ' With one shape selected the space pastes turn off although spaces were copied, so
            ' enabling depends on the selection as well as on the copy.
            ribbon = host.Run("select A", "ribbon")
            Assert.False(Enabled(ribbon, "PasteVerticalSpaceButton") OrElse Enabled(ribbon, "PasteHorizontalSpaceButton"))
            Assert.True(Enabled(host.Run("click CopyPositionButton", "ribbon"), "PastePositionButton"))
            ' Deselecting alone turns Paste position off, which shows that a selection change
            ' refreshes the ribbon.
            Assert.False(Enabled(host.Run("deselect", "ribbon"), "PastePositionButton"))
        End Using
    End Sub

    ''' <summary>
    ''' A second shape that starts before the first gives a negative space and a warning; one that
    ''' only overlaps it gives a negative space silently. Either is pasted as it was copied.
    ''' </summary>
    <Fact>
    Public Sub ShapesInReverseOrderCopyANegativeSpace()
        Using host As New AddInHost()
            ' A spans 100 to 200 across and 100 to 150 down, and B spans 230 to 330 and 180 to
            ' 230. O overlaps A from 120 down.
            host.Run("shape A Rectangle 100 100 100 50", "shape B Rectangle 230 180 100 50", "shape O Rectangle 150 120 100 50")
            ' B is first in this selection, so the vertical space runs from B's bottom at 230 to
            ' A's top at 100, giving -130. A starting before B brings the warning. Across, the
            ' space is 100 - 330 = -230.
            Assert.Contains(Message("NegativeVerticalSpaceCopied"), host.Run("select B A", "click CopyVerticalSpaceButton"))
            Assert.Contains(Message("NegativeHorizontalSpaceCopied"), host.Run("click CopyHorizontalSpaceButton"))
            ' Pasted with A first, B's top is A's bottom 150 - 130 = 20 and its left is A's right
            ' 200 - 230 = -30.
            Assert.Equal("L=-30 T=20 W=100 H=50", Box(host.Run("select A B", "click PasteVerticalSpaceButton", "click PasteHorizontalSpaceButton", "dump"), "B"))
            ' O's top at 120 lies inside A, so the copied -30 comes with no warning. B's top
            ' becomes 150 - 30 = 120 while its left stays at -30.
            Dim output As String = host.Run("select A O", "click CopyVerticalSpaceButton", "select A B", "click PasteVerticalSpaceButton", "dump")
            Assert.DoesNotContain("message:", output)
            Assert.Equal("L=-30 T=120 W=100 H=50", Box(output, "B"))
        End Using
    End Sub

    ''' <summary>
    ''' Rotated shapes are not extended; the user is told of one, or of how many.
    ''' </summary>
    <Fact>
    Public Sub ExtendingSkipsRotatedShapesAndSaysHowMany()
        Using host As New AddInHost()
            host.Run("shape R Rectangle 100 300 200 100", "shape S Rectangle 400 50 60 60", "shape T Rectangle 500 50 60 30",
                     "shape U Rectangle 600 100 60 30", "set T rotation 30", "set U rotation 45")
            ' R's bottom is at 400, so S grows to 350, while T, turned by 30 degrees, stays as it
            ' was.
            Dim output As String = host.Run("select R S T", "click ExtendToBottomEndButton", "dump")
            Assert.Contains(Message("PivotedShapeIgnored"), output)
            Assert.Equal("L=400 T=50 W=60 H=350", Box(output, "S"))
            Assert.Equal("L=500 T=50 W=60 H=30", Box(output, "T"))
            ' Two turned shapes pick the plural resource, filled in with their count.
            Assert.Contains(Message("PivotedShapesIgnored", 2), host.Run("select R T U", "click ExtendToBottomEndButton"))
        End Using
    End Sub

    ''' <summary>
    ''' The grid dialog cancelled moves nothing; from 15 shapes the grid is laid out with a progress window.
    ''' </summary>
    <Fact>
    Public Sub GridIsCancelledOrLaidOutWithProgress()
        Using host As New AddInHost()
            Dim names As String() = Enumerable.Range(1, 15).Select(Function(i) "S" & i).ToArray()
            ' S1 to S15 sit at 20 + 40 i across and 20 i down, each 20 x 10, with i from 0.
            host.Run(names.Select(Function(n, i) "shape " & n & " Rectangle " & (20 + i * 40) & " " & (i * 20) & " 20 10").ToArray())
            host.Run("select " & String.Join(" ", names))
            Dim before As String = host.Run("dump")
            host.Answer("ArrangeAsTableForm", "CancelBtn")
            ' The dump is compared whole, selection included, so a cancelled dialog may change
            ' nothing at all.
            host.Run("click StackShapesButton")
            Assert.Equal(before, host.Run("dump"))
            ' Only the column count is answered, and the spacing fields keep what the dialog
            ' starts with.
            host.Answer("ArrangeAsTableForm", "ColNbrField=5", "OkBtn")
            Dim output As String = host.Run("click StackShapesButton", "dump")
            Assert.DoesNotContain("error:", output)
            Assert.Equal("L=20 T=0 W=20 H=10", Box(output, "S1"))
            ' S10 ends row two in column five: 116 = 20 + 4 x (20 + 4) and 14 = 10 + 4, so the
            ' dialog's starting spacing is 4 both ways. S15 ends row three at 28.
            Assert.Equal("L=116 T=14 W=20 H=10", Box(output, "S10"))
            Assert.Equal("L=116 T=28 W=20 H=10", Box(output, "S15"))
        End Using
    End Sub

    ''' <summary>
    ''' While text is edited the chords that would move shapes pass through; Alt alone rebuilds the
    ''' hook, which still works; switched off, no hook is left.
    ''' </summary>
    <Fact>
    Public Sub ShortcutsPassWhileEditingTextAndStopWhenSwitchedOff()
        Using host As New AddInHost()
            ' The text cursor is in A, which is why the chords below pass through.
            host.Run("shape A Rectangle 100 100 100 50 ""a""", "shape B Rectangle 300 200 60 40", "check ActivateKBshortcuts_CB true", "selecttext A")
            Dim before As String = host.Run("dump")
            ' Each chord, alt alone included, must be handed on to the text rather than acted on.
            For Each chord As String In {"ctrl+alt+Up", "ctrl+alt+Down", "ctrl+alt+Left", "ctrl+alt+Right", "shift+Z", "ctrl+alt+I", "shift+PageDown", "shift+PageUp", "alt"}
                Assert.Contains("key " & chord & ": passed", host.Run("key " & chord))
            Next
            ' Nothing moved while the chords were passed through.
            Assert.Equal(before, host.Run("dump"))
            ' With shapes selected again, the rebuilt hook still takes ctrl+alt+I.
            Assert.Contains("key ctrl+alt+I: blocked", host.Run("select A B", "key ctrl+alt+I"))
            ' Once the option is switched off no hook is installed, so the key reaches no handler.
            Assert.Contains("key ctrl+alt+I: no hook", host.Run("check ActivateKBshortcuts_CB false", "key ctrl+alt+I"))
        End Using
    End Sub

#End Region

End Class
