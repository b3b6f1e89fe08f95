Imports System.Resources
Imports System.Text.RegularExpressions

''' <summary>
''' The shape-table jobs through the host: creating a table, arranging shapes as one, inserting rows
''' and columns, distributing, copying and pasting texts, clearing separators, fitting rows to text
''' and the sizing dialog; then the rules they rest on (saved options, spacings, edge cases, messages).
''' Every test sets the options it relies on, since the settings outlive a test.
''' </summary>
Public Class ShapeTableJobsTests

    ''' <summary>
    ''' Two rows of three 80 x 40 cells, a horizontal separator between the rows (10 pt under row A)
    ''' and a vertical one between the first two columns; all selected.
    ''' </summary>
    Private Shared ReadOnly Grid As String() = {
        "shape A1 Rectangle 100 100 80 40 a1", "shape A2 Rectangle 200 100 80 40 a2", "shape A3 Rectangle 300 100 80 40 a3",
        "line H1 100 150 380 150",
        "shape B1 Rectangle 100 160 80 40 b1", "shape B2 Rectangle 200 160 80 40 b2", "shape B3 Rectangle 300 160 80 40 b3",
        "line V1 190 100 190 200",
        "select A1 A2 A3 H1 B1 B2 B3 V1"}

    ''' <summary>
    ''' Asserts the dump line of the shape (its first one) shows that geometry, such as "L=100 T=98 W=80 H=40".
    ''' </summary>
    Private Shared Sub AssertBox(dump As String, name As String, box As String)
        Assert.Matches(New Regex("^ *[\d.]+ """ & Regex.Escape(name) & """ .*" & Regex.Escape(box) & "( |\r?$)", RegexOptions.Multiline), dump)
    End Sub

    ''' <summary>
    ''' The first paragraph of the shape's text in the dump ("" when it has none).
    ''' </summary>
    Private Shared Function Text(dump As String, name As String) As String
        Dim m As Match = Regex.Match(dump, """" & Regex.Escape(name) & """ [^\n]*\n(?: +text:[^\n]*\n)? +p1 lvl\d+ ""([^\n]*)""")
        Return If(m.Success, m.Groups(1).Value, "")
    End Function

    ''' <summary>
    ''' A string of the add-in's resources, as its messages and cells show it.
    ''' </summary>
    Private Shared Function Resource(name As String) As String
        Return New ResourceManager("FenroLix.Resources", GetType(ThisAddIn).Assembly).GetString(name)
    End Function

    <Fact>
    Public Sub CreatesAGroupedShapeTableWithHeadersAndSeparators()
        Using host As New AddInHost()
            host.Answer("ShapesTableForm", "RowCountSpin=3", "ColCountSpin=3", "RowHeadersCB=true", "ColumnHeadersCB=true", "HorizontalSeparatorsCB=true",
                        "VerticalSeparatorsCB=true", "DefaultSpacingSpin=0.18", "HorSepsThroughRowHeaderCB=false", "VertSepsThroughColHeaderCB=false", "CreateTableButton")
            Dim dump As String = host.Run("click CreateShapesTabbleButtonLarge", "dump")
            ' A gap of 5 pt: cells of (860 - 4 gaps) / 3 by (340 - 4 gaps) / 3 from (50, 100).
            Assert.Matches("selection: shapes ""Group \d+""", dump)
            Assert.Equal(9, Regex.Matches(dump, "^ +2\.\d+ ""[^""]+"" autoshape Rectangle L=\S+ T=\S+ W=280 ", RegexOptions.Multiline).Count)
            Assert.Equal(3, Regex.Matches(dump, """\*\*" & Resource("ColumnHeader") & "\*\*""").Count)
            Assert.Equal(2, Regex.Matches(dump, """\*\*" & Resource("RowHeader") & "\*\*""").Count)
            Assert.Equal(4, Regex.Matches(dump, "p1 lvl1 ""\.\.\.""").Count)
            ' The line under the header row is solid, the next dashed; both start past the row headers.
            Assert.Contains(" line L=340 T=211.67 W=565 H=0 fill=none line=44546A(Text2)/1pt" & vbLf, dump.Replace(vbCr, ""))
            Assert.Contains(" line L=340 T=328.33 W=565 H=0 fill=none line=000000(Dark1)/brightness 0.4/1pt/dash", dump)
            ' One vertical line, between the two content columns, from below the header row.
            Assert.Single(Regex.Matches(dump, " line L=\S+ T=\S+ W=0 ").Cast(Of Match)())
            Assert.Contains(" line L=620 T=216.67 W=0 H=223.33 ", dump)
        End Using
    End Sub

    <Fact>
    Public Sub ShapeTableDialogSavesItsSettingsWhateverTheButtonAndReadsThemBack()
        Using host As New AddInHost()
            ' Spacing in cm -> gap in whole points; through-row-header on or off -> where the line starts.
            Dim tables As Integer = 0
            For Each setting As Tuple(Of String, Boolean, String) In {Tuple.Create("0.5", False, "L=487 T=270 W=423"), Tuple.Create("1", True, "L=50 T=270 W=860")}
                host.Answer("ShapesTableForm", "DefaultSpacingSpin=" & setting.Item1, "HorSepsThroughRowHeaderCB=" & setting.Item2.ToString(), "CancelButton")
                Assert.Equal(tables, Regex.Matches(host.Run("click CreateShapesTabbleButtonLarge", "dump"), " group L=").Count)
                host.Answer("ShapesTableForm", "RowCountSpin=2", "ColCountSpin=2", "RowHeadersCB=true", "ColumnHeadersCB=false",
                            "HorizontalSeparatorsCB=true", "VerticalSeparatorsCB=false", "CreateTableButton")
                Dim dump As String = host.Run("click CreateShapesTabbleButtonLarge", "dump")
                Assert.Contains(" line " & setting.Item3 & " H=0 ", dump)
                host.Run("slide blank")
                tables += 1
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ArrangesTheSelectedShapesAsATable()
        Using host As New AddInHost()
            host.Run("shape A1 Rectangle 100 100 80 40 a1", "shape A2 Rectangle 203 102 60 40 a2", "shape A3 Rectangle 290 98 70 40 a3",
                     "line L1 95 160 370 161",
                     "shape B1 Rectangle 102 180 80 50 b1", "shape B2 Rectangle 200 181 60 50 b2", "shape B3 Rectangle 292 178 70 50 b3",
                     "select A1 A2 A3 L1 B1 B2 B3", "check AskForSpacingArrangeAsStCB false")
            Dim dump As String = host.Run("click AlignShapesAsTable", "dump")
            ' 5-pt gaps from the leftmost and topmost cell; the separator is stretched and flattened.
            AssertBox(dump, "A1", "L=100 T=98 W=80 H=40")
            AssertBox(dump, "A2", "L=185 T=98 W=60 H=40")
            AssertBox(dump, "A3", "L=250 T=98 W=70 H=40")
            AssertBox(dump, "L1", "L=100 T=143 W=220 H=0")
            AssertBox(dump, "B2", "L=185 T=148 W=60 H=50")
            AssertBox(dump, "B3", "L=250 T=148 W=70 H=50")
        End Using
    End Sub

    <Fact>
    Public Sub SpacingDialogGivesTheSpacingsSavesThemAndCancelMovesNothing()
        Using host As New AddInHost()
            host.Run(Grid)
            host.Run("check AskForSpacingArrangeAsStCB true")
            ' 1 cm = 28.35 pt between columns (the separator's too), 0.5 cm = 14.17 pt between rows.
            host.Answer("ShapeTableSpacingForm", "ColumnSpacingUD=1", "RowSpacingUD=0.5", "ButtonOk")
            host.Run("click AlignShapesAsTable")
            Dim dump As String = host.Run("dump")
            AssertBox(dump, "A2", "L=236.69 T=100")
            AssertBox(dump, "B1", "L=100 T=168.35")
            ' The next dialog opens with the saved values.
            host.Answer("ShapeTableSpacingForm", "ButtonOk")
            host.Run("click AlignShapesAsTable")
            Assert.Equal(dump, host.Run("dump"))
            host.Answer("ShapeTableSpacingForm", "ColumnSpacingUD=2", "RowSpacingUD=2", "ButtonCancel")
            host.Run("click AlignShapesAsTable")
            Assert.Equal(dump, host.Run("dump"))
            ' A saved spacing over 3500 pt (130 cm) is within the dialog's centimetre range.
            host.Answer("ShapeTableSpacingForm", "ColumnSpacingUD=130", "ButtonOk")
            host.Run("click AlignShapesAsTable")
            host.Answer("ShapeTableSpacingForm", "close")
            Assert.Contains("ColumnSpacingUD: 130.00", host.Run("click AlignShapesAsTable"))
        End Using
    End Sub

    <Fact>
    Public Sub InsertsARowWithItsSeparator()
        Using host As New AddInHost()
            host.Run(Grid)
            host.Answer("InsertInShapeTableForm", "NumericUpDown1=2", "CheckBoxKeepSize=false", "CopySeparatorsCB=true", "OkBtn")
            Dim dump As String = host.Run("click InsertRowAfter", "dump")
            ' Row B is copied in its place, with the separator above it, and the rows restacked 5 pt apart.
            AssertBox(dump, "H1", "L=100 T=145 W=280 H=0")
            Assert.Equal(3, Regex.Matches(dump, "autoshape Rectangle L=\S+ T=150 W=80 H=40").Count)
            Assert.Equal({"b1", "b2", "b3"}, Regex.Matches(dump, """(Rectangle \d+)"" autoshape").Cast(Of Match)().Select(Function(m) Text(dump, m.Groups(1).Value)).OrderBy(Function(t) t))
            Assert.Contains(" line L=100 T=195 W=280 H=0 ", dump)
            AssertBox(dump, "B1", "L=100 T=200")
            AssertBox(dump, "V1", "L=190 T=100 W=0 H=140")
        End Using
    End Sub

    <Fact>
    Public Sub InsertsAColumnWithItsSeparator()
        Using host As New AddInHost()
            host.Run(Grid)
            host.Answer("InsertInShapeTableForm", "NumericUpDown1=2", "CheckBoxKeepSize=false", "CopySeparatorsCB=true", "OkBtn")
            Dim dump As String = host.Run("click InsertColumnAfter", "dump")
            ' Column 2 is copied in its place with the separator on its left, columns 5 pt apart.
            Assert.Equal({"a2", "b2"}, Regex.Matches(dump, """(Rectangle \d+)"" autoshape Rectangle L=190 ").Cast(Of Match)().Select(Function(m) Text(dump, m.Groups(1).Value)).OrderBy(Function(t) t))
            Assert.Contains(" line L=275 T=100 W=0 H=100 ", dump)
            AssertBox(dump, "V1", "L=185 T=100 W=0")
            AssertBox(dump, "A2", "L=280 T=100")
            AssertBox(dump, "B3", "L=365 T=160")
            AssertBox(dump, "H1", "L=100 T=150 W=345 H=0")
        End Using
    End Sub

    <Fact>
    Public Sub InsertingFirstMovesTheTableBackAndKeepSizeScalesItBack()
        Using host As New AddInHost()
            host.Run(Grid)
            host.Answer("InsertInShapeTableForm", "NumericUpDown1=0", "CheckBoxKeepSize=false", "CopySeparatorsCB=false", "OkBtn")
            Dim dump As String = host.Run("click InsertRowAfter", "dump")
            ' The new first row goes above: the bottom stays where it was.
            Assert.Equal(3, Regex.Matches(dump, "autoshape Rectangle L=\S+ T=65 W=80 H=40").Count)
            AssertBox(dump, "B1", "L=100 T=160 W=80 H=40")
            host.Run("slide blank", "shape C1 Rectangle 100 100 80 40 c1", "shape C2 Rectangle 200 100 80 40 c2", "select C1 C2")
            host.Answer("InsertInShapeTableForm", "NumericUpDown1=2", "CheckBoxKeepSize=true", "CopySeparatorsCB=true", "OkBtn")
            dump = host.Run("click InsertColumnAfter", "dump")
            ' Three columns 5 pt apart (250 pt) scaled back to the old 180 pt: by 0.72, widths rounded.
            AssertBox(dump, "C1", "L=100 T=100 W=58 H=40")
            AssertBox(dump, "C2", "L=222.4 T=100 W=58 H=40")
        End Using
    End Sub

    <Fact>
    Public Sub DistributesRowsAndColumnsEvenly()
        Using host As New AddInHost()
            host.Run("shape A1 Rectangle 100 100 80 40 a1", "shape A2 Rectangle 190 100 60 40 a2", "shape A3 Rectangle 330 100 70 40 a3",
                     "shape B1 Rectangle 100 150 80 30 b1", "shape B2 Rectangle 190 150 60 30 b2", "shape B3 Rectangle 330 150 70 30 b3",
                     "shape C1 Rectangle 100 250 80 50 c1", "shape C2 Rectangle 190 250 60 50 c2", "shape C3 Rectangle 330 250 70 50 c3",
                     "select A1 A2 A3 B1 B2 B3 C1 C2 C3")
            Dim dump As String = host.Run("click DistributeStRows", "click DistributeStColumns", "dump")
            ' (200 - 120) / 2 = 40 pt between rows, (300 - 210) / 2 = 45 pt between columns.
            AssertBox(dump, "B2", "L=225 T=180 W=60 H=30")
            AssertBox(dump, "C3", "L=330 T=250 W=70 H=50")
            AssertBox(dump, "A1", "L=100 T=100 W=80 H=40")
        End Using
    End Sub

    <Fact>
    Public Sub CopiesTheTextsAsTabSeparatedTextAndPastesThemBack()
        Using host As New AddInHost()
            host.Run(Grid)
            ' Separators give no field; each field ends with a tab, each row with a paragraph mark.
            Assert.Contains("clipboard: a1\ta2\ta3\t\nb1\tb2\tb3\t\n", host.Run("click CopyDataToTable", "clipboard"))
            ' An empty field clears its cell; fields past the table are dropped.
            host.Run("setclipboard ""x1\ty1\tz1\nx2\t\tz2\tover\nx3""")
            Dim dump As String = host.Run("click PasteDataFromTable", "dump")
            Assert.Equal({"x1", "y1", "z1", "x2", "", "z2"}, {"A1", "A2", "A3", "B1", "B2", "B3"}.Select(Function(n) Text(dump, n)))
            Assert.DoesNotContain("over", dump)
            Assert.DoesNotContain("x3", dump)
            ' Separators on the table's top and left edges take no field either.
            host.Run("shape C1 Rectangle 100 300 80 40 c1", "shape C2 Rectangle 200 300 80 40 c2", "line T0 100 290 280 290", "line L0 90 300 90 340",
                     "select C1 C2 T0 L0", "setclipboard ""p\tq""")
            dump = host.Run("click PasteDataFromTable", "dump")
            Assert.Equal({"p", "q"}, {"C1", "C2"}.Select(Function(n) Text(dump, n)))
        End Using
    End Sub

    <Fact>
    Public Sub ClearsTheUselessSeparators()
        Using host As New AddInHost()
            host.Run("line H0 100 90 380 90", "shape A1 Rectangle 100 100 80 40 a1", "shape A2 Rectangle 200 100 80 40 a2",
                     "line H1 100 150 380 150", "line H2 100 155 380 155",
                     "shape B1 Rectangle 100 165 80 40 b1", "shape B2 Rectangle 200 165 80 40 b2",
                     "line V1 190 100 190 205", "line V2 195 100 195 205", "line V3 290 100 290 205",
                     "select H0 A1 A2 H1 H2 B1 B2 V1 V2 V3")
            Dim before As String = host.Run("dump")
            Dim dump As String = host.Run("click ClearUselessSeparatorsBtn", "dump")
            ' Separators on the edges and the second of two in a row go; nothing else moves.
            For Each name As String In {"H0", "H2", "V2", "V3"}
                Assert.DoesNotContain("""" & name & """", dump)
            Next
            For Each line As String In Regex.Matches(before, "^ +\d+ (""(A1|A2|B1|B2|H1|V1)"" .*)$", RegexOptions.Multiline).Cast(Of Match)().Select(Function(m) m.Groups(1).Value)
                Assert.Contains(line, dump)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ClearsTheEdgeSeparatorOfATableWithALineUnderIt()
        Using host As New AddInHost()
            host.Run("shape A1 Rectangle 100 100 80 40 a1", "shape A2 Rectangle 200 100 80 40 a2", "shape A3 Rectangle 300 100 80 40 a3",
                     "line H1 100 155 380 155",
                     "shape B1 Rectangle 100 165 80 40 b1", "shape B2 Rectangle 200 165 80 40 b2", "shape B3 Rectangle 300 165 80 40 b3",
                     "shape C1 Rectangle 100 210 80 40 c1", "shape C2 Rectangle 200 210 80 40 c2", "shape C3 Rectangle 300 210 80 40 c3",
                     "line V0 92 100 92 250", "line H9 100 260 380 260",
                     "select A1 A2 A3 H1 B1 B2 B3 C1 C2 C3 V0 H9")
            Dim dump As String = host.Run("click ClearUselessSeparatorsBtn", "dump")
            ' The line under the table opens no column: the left-edge line is an edge separator too.
            Assert.DoesNotContain("""H9""", dump)
            Assert.DoesNotContain("""V0""", dump)
            Assert.Contains("""H1""", dump)
        End Using
    End Sub

    <Fact>
    Public Sub FitsRowHeightsToTheirText()
        Using host As New AddInHost()
            host.Run("shape A1 Rectangle 100 100 80 60 a1", "shape A2 Rectangle 200 100 80 60 ""a2\nsecond\nthird""",
                     "textbox B1 100 170 80 80 b1", "shape B2 Rectangle 200 170 80 80 b2", "select A1 A2 B1 B2")
            Dim dump As String = host.Run("click AdjustRowHeighBtn", "dump")
            ' Each row takes the height its tallest text needs; rows are restacked 5 pt apart.
            Dim heights As Single() = {"A1", "A2", "B1", "B2"}.Select(Function(n) Single.Parse(Regex.Match(dump, """" & n & """ .* H=(\S+)").Groups(1).Value, Globalization.CultureInfo.InvariantCulture)).ToArray()
            Assert.Equal(heights(0), heights(1))
            Assert.Equal(heights(2), heights(3))
            Assert.True(heights(1) > heights(3) AndAlso heights(1) <> 60 AndAlso heights(3) <> 80, String.Join(" ", heights))
            AssertBox(dump, "B2", "L=200 T=" & (105 + heights(1)).ToString(Globalization.CultureInfo.InvariantCulture))
        End Using
    End Sub

    <Fact>
    Public Sub ResizesRowsAndColumnsAndTheirSpacing()
        Using host As New AddInHost()
            host.Run(Grid)
            host.Answer("ShapeTableResizeForm", "ResizeRowsCB=true", "RowHeightUD=2", "RowSpacingUD=0.5", "ResizeColumnsCB=true", "ColumnWidthUD=3", "ColumnSpacingUD=0.3", "CloseAndApplyBtn")
            Dim dump As String = host.Run("click STsizingDialogBtn", "dump")
            ' 2 x 3 cm cells (57 x 85 pt), 0.5 cm (14.17 pt) between rows, 0.3 cm (8.5 pt) between columns.
            AssertBox(dump, "A1", "L=100 T=100 W=85 H=57")
            AssertBox(dump, "H1", "L=100 T=171.17 W=280.51 H=0")
            AssertBox(dump, "B2", "L=202.01 T=185.35 W=85 H=57")
            AssertBox(dump, "V1", "L=193.5 T=100 W=0 H=142.35")
            ' A label a quarter of its cell's size stretches with the cell's background, which is
            ' resized before it.
            host.Run("shape BG Rectangle 100 300 100 100 bg", "shape L Rectangle 110 310 50 50 A", "shape C2 Rectangle 250 300 100 100 c2", "select BG L C2")
            host.Answer("ShapeTableResizeForm", "ResizeRowsCB=false", "ResizeColumnsCB=true", "ColumnWidthUD=7.06", "CloseAndApplyBtn")
            dump = host.Run("click STsizingDialogBtn", "dump")
            AssertBox(dump, "BG", "L=100 T=300 W=200 H=100")
            AssertBox(dump, "L", "L=120 T=310 W=100 H=50")
        End Using
    End Sub

    <Fact>
    Public Sub SizingDialogKeepsItsOptionsAndIgnoresSpacingsOverThirtyPoints()
        Using host As New AddInHost()
            host.Run(Grid)
            Dim before As String = host.Run("dump")
            host.Answer("ShapeTableResizeForm", "ResizeRowsCB=true", "ResizeColumnsCB=false", "CloseBtn")
            host.Run("click STsizingDialogBtn")
            Assert.Equal(before, host.Run("dump"))
            ' Rows resized, columns not (the saved options); 2 cm between rows is over 30 pt: 5 pt stays.
            host.Answer("ShapeTableResizeForm", "RowHeightUD=2", "ColumnWidthUD=3", "RowSpacingUD=2", "ColumnSpacingUD=0.1", "CloseAndApplyBtn")
            Dim dump As String = host.Run("click STsizingDialogBtn", "dump")
            AssertBox(dump, "H1", "L=100 T=162")
            AssertBox(dump, "B1", "L=100 T=167 W=80 H=57")
            AssertBox(dump, "A2", "L=185.67 T=100 W=80 H=57")
        End Using
    End Sub

    <Fact>
    Public Sub CancelAndTwoColumnsLeaveTheTableAlone()
        Using host As New AddInHost()
            host.Run(Grid)
            Dim before As String = host.Run("dump")
            host.Answer("InsertInShapeTableForm", "NumericUpDown1=1", "CancelBtn")
            host.Run("click InsertRowAfter")
            Assert.Equal(before, host.Run("dump"))
            ' Two columns are too few to distribute.
            host.Run("select A1 A2 B1 B2")
            before = host.Run("dump")
            host.Run("click DistributeStColumns")
            Assert.Equal(before, host.Run("dump"))
        End Using
    End Sub

    <Fact>
    Public Sub MistakesShowTheirMessage()
        Using host As New AddInHost()
            host.Run(Grid)
            host.Run("deselect")
            Dim shown As String = host.Run("click CopyDataToTable", "click PasteDataFromTable")
            Assert.Equal(2, Regex.Matches(shown, "^message: " & Regex.Escape(Resource("SelectAtLeastOneShape")) & "\r?$", RegexOptions.Multiline).Count)
            ' A cell made of two text shapes cannot be fitted to its text.
            host.Run("shape C1 Rectangle 100 300 80 60 c1", "shape C2 Rectangle 200 300 80 60", "shape C3 Rectangle 210 310 40 20 inner", "select C1 C2 C3")
            Assert.Contains("message: " & Resource("AdjustSTrowHeightFailed"), host.Run("click AdjustRowHeighBtn"))
        End Using
    End Sub

End Class
