Imports System.IO
Imports System.IO.Compression
Imports System.Text.RegularExpressions
Imports FenroLix

''' <summary>
''' The jobs that paste a shape from the style bank (the Insert… buttons, the legend dialog, the
''' gallery's bank items) and the choice of another bank file, through the host; then the rules
''' they rest on: how the bank is indexed and how a legend's texts are filled.
''' </summary>
Public Class StyleBankJobsTests

    ''' <summary>
    ''' Each top-level shape of the dump as "name L=… T=…", in slide order.
    ''' </summary>
    Private Shared Function Placed(dump As String) As String()
        Return Regex.Matches(dump, "^  \d+ ""([^""]*)"" .*?(L=\S+ T=\S+)", RegexOptions.Multiline).Cast(Of Match)().
            Select(Function(m) m.Groups(1).Value & " " & m.Groups(2).Value).ToArray()
    End Function

    ''' <summary>
    ''' The first paragraph's text of each shape or group item that has text, in dump order.
    ''' </summary>
    Private Shared Function Texts(dump As String) As String()
        Return Regex.Matches(dump, "^ +p1 lvl1 ""(.*)""$", RegexOptions.Multiline).Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>
    ''' Writes a copy of the bank shipped with the add-in to the path, with edits given as triples:
    ''' the part (a slide's XML), the text to find in it and the text that replaces it.
    ''' </summary>
    Private Shared Sub WriteBank(target As String, ParamArray edits As String())
        Dim shipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", "Visuals", "ppt-banks", "default-fr-standard16x9.pptx")
        File.Copy(shipped, target, True)
        Using zip As New ZipArchive(File.Open(target, FileMode.Open), ZipArchiveMode.Update)
            For i As Integer = 0 To edits.Length - 1 Step 3
                Dim entry As ZipArchiveEntry = zip.GetEntry(edits(i))
                Dim xml As String
                Using reader As New StreamReader(entry.Open())
                    xml = reader.ReadToEnd()
                End Using
                Assert.Contains(edits(i + 1), xml)
                entry.Delete()
                Using writer As New StreamWriter(zip.CreateEntry(edits(i)).Open())
                    writer.Write(xml.Replace(edits(i + 1), edits(i + 2)))
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub InsertButtonsPasteTheBankShapeWhereTheBankHasIt()
        Using host As New AddInHost()
            Dim output As String = host.Run("slide blank", "click InsertTrackerButton", "click InsertAboveTitleTrackerButton", "click InsertBreadcrumbButton",
                                            "click InsertSourceButton", "click InsertFootnoteButton", "click InsertPageNumberButton",
                                            "click InsertStickerButton", "click InsertSubtitlebButton", "dump")
            Assert.DoesNotContain("error:", output)
            Assert.Equal({"Title 1 L=66 T=28.75", "titleTracker L=800 T=24", "aboveTitleTracker L=40 T=4", "breadcrumb L=40 T=6", "source L=40 T=500",
                          "notes L=40 T=480", "pageNumber L=880 T=510", "stamp L=800 T=20", "subTitle L=40 T=72"}, Placed(output))
        End Using
    End Sub

    <Fact>
    Public Sub CalloutChartTitleAndHeadedBoxArePastedInTheMiddleOfTheSlide()
        Using host As New AddInHost()
            Dim output As String = host.Run("slide blank", "click InsertCalloutButton", "click InsertChartTitleButton", "click InsertTitledBoxButton", "dump")
            Assert.Equal({"Title 1 L=66 T=28.75", "callout L=380 T=230", "chartTitle L=180 T=255", "defaultBox L=330 T=170"}, Placed(output))
        End Using
    End Sub

    <Fact>
    Public Sub GalleryBankItemsArePastedInTheMiddleOfTheSlide()
        Using host As New AddInHost()
            Dim output As String = host.Run("slide blank", "gallery GalleryUsualShapesLarge 16", "gallery GalleryUsualShapesLarge 17",
                                            "gallery GalleryUsualShapesLarge 18", "gallery GalleryUsualShapesLarge 19", "dump")
            Assert.Equal({"Title 1 L=66 T=28.75", "scaleBreak L=470 T=255", "growthBubble L=445 T=255", "growthLine L=380 T=240", "squaredGrowthLine L=380 T=240"}, Placed(output))
        End Using
    End Sub

    <Fact>
    Public Sub LegendTakesTheBoxesTextsAndAnEmptyBoxRemovesItsWord()
        Using host As New AddInHost()
            host.Run("slide blank")
            host.Answer("InsertLegendForm", "LinesRadio=true", "contentTB1=Alpha", "contentTB2=Beta", "contentTB4=Delta", "ProceedButton")
            host.Run("click InsertLegendButton")
            host.Answer("InsertLegendForm", "TabControl=TabPageAdvanced", "TrafficRadio=true", "contentTB1=Red", "ProceedButton")
            host.Run("click InsertLegendButton")
            host.Answer("InsertLegendForm", "contentTB1=Cancelled", "CancelBtn")
            Dim output As String = host.Run("click InsertLegendButton", "dump")
            Assert.Equal({"Title 1 L=66 T=28.75", "linesLegend L=40 T=470", "trafficLegend L=40 T=470"}, Placed(output))
            Assert.Equal({"Alpha", "Beta", "Delta", "Red"}, Texts(output))
        End Using
    End Sub

    <Fact>
    Public Sub ChosenStyleFileIsTheOneTheNextInsertUses()
        Using host As New AddInHost()
            host.Run("slide blank", "click InsertCalloutButton")
            Dim other As String = Path.Combine(Environment.GetEnvironmentVariable("XDG_CONFIG_HOME"), "other.pptx")
            WriteBank(other, "ppt/slides/slide4.xml", "<a:t>Callout</a:t>", "<a:t>Other callout</a:t>")
            host.Answer("OpenFileDialog", other)
            Dim output As String = host.Run("click SelectStyleFileButton", "click InsertCalloutButton", "dump")
            Assert.DoesNotContain("error:", output)
            Assert.Equal({"Callout", "Other callout"}, Texts(output))
        End Using
    End Sub

    ''' <summary>
    ''' A slide's title is trimmed and the first slide with a title wins; a shape the bank lacks
    ''' inserts nothing and shows no message.
    ''' </summary>
    <Fact>
    Public Sub BankIsIndexedByTrimmedFirstTitleAndAMissingShapeInsertsNothing()
        Using host As New AddInHost()
            WriteBank(Path.Combine(Utilities.GetAppDataFolderPath(), "ppt-banks", "default-fr-standard16x9.pptx"),
                      "ppt/slides/slide1.xml", "<a:t>chartTitle</a:t>", "<a:t>  callout </a:t>")
            Dim output As String = host.Run("slide blank", "click InsertChartTitleButton", "click InsertCalloutButton", "dump")
            Assert.DoesNotContain("message:", output)
            Assert.Equal({"Title 1 L=66 T=28.75", "chartTitle L=180 T=255"}, Placed(output))
        End Using
    End Sub

    ''' <summary>
    ''' A legend item holding a placeholder takes the box's whole text; an empty box removes the
    ''' word with its space; a legend that is no group is pasted as it is, with a message.
    ''' </summary>
    <Fact>
    Public Sub LegendTextRulesAndALegendThatIsNoGroup()
        Using host As New AddInHost()
            WriteBank(Path.Combine(Utilities.GetAppDataFolderPath(), "ppt-banks", "default-fr-standard16x9.pptx"),
                      "ppt/slides/slide12.xml", "<a:t>rectanglesLegend</a:t>", "<a:t>unused</a:t>",
                      "ppt/slides/slide6.xml", "<a:t>source</a:t>", "<a:t>rectanglesLegend</a:t>",
                      "ppt/slides/slide13.xml", "<a:t>Text1</a:t>", "<a:t>Text1 units</a:t>",
                      "ppt/slides/slide13.xml", "<a:t>Text2</a:t>", "<a:t>Text2 units</a:t>")
            host.Run("slide blank")
            host.Answer("InsertLegendForm", "contentTB1=Alpha", "ProceedButton")
            Dim output As String = host.Run("click InsertLegendButton")
            Assert.Contains("message: Please select a grouped shape.", output)
            host.Answer("InsertLegendForm", "LinesRadio=true", "contentTB1=Alpha", "ProceedButton")
            output = host.Run("click InsertLegendButton", "dump")
            Assert.Equal({"Title 1 L=66 T=28.75", "source L=40 T=500", "linesLegend L=40 T=470"}, Placed(output))
            Assert.Equal({"Source: ...", "Alpha", "units"}, Texts(output))
        End Using
    End Sub

End Class
