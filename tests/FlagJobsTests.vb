Imports System.IO
Imports System.Resources
Imports System.Text.RegularExpressions

''' <summary>
''' The flags beside country names (TextToFlagButton) and its rounded-flags option (RoundedFlagsCB),
''' through the host: the country list and flag pictures under Resources\Visuals beside the add-in.
''' </summary>
Public Class FlagJobsTests

    ''' <summary>
    ''' The add-in's own resource strings are read from its assembly, so expected warnings match
    ''' exactly what the add-in shows.
    ''' </summary>
    Private Shared ReadOnly Texts As New ResourceManager("FenroLix.Resources", GetType(ThisAddIn).Assembly)

    ''' <summary>
    ''' The geometry of each picture in the host's dump, in slide order.
    ''' </summary>
    Private Shared Function Pictures(dump As String) As String()
        ' Only lines for shapes the host names "Picture n" of kind picture are matched, so text
        ' boxes and lines in the dump never count. With no picture on the slide the result is an
        ' empty array, which the warning test relies on.
        Return Regex.Matches(dump, "^  \d+ ""Picture \d+"" picture (L=\S+ T=\S+ W=\S+ H=\S+)", RegexOptions.Multiline).Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>
    ''' The saved user settings read again from disk, as a new start of PowerPoint reads them.
    ''' </summary>
    Private Shared Sub ReloadSettings()
        ' The settings object is found by its type name and its shared Default property, hence the
        ' Nothing target. Reload then drops the values held in memory, so the next host sees only
        ' what was saved to disk.
        Dim settings As Object = GetType(ThisAddIn).Assembly.GetType("FenroLix.My.MySettings").GetProperty("Default").GetValue(Nothing)
        CType(settings, System.Configuration.ApplicationSettingsBase).Reload()
    End Sub

    <Fact>
    Public Sub InsertsAFlagLeftOfEachCountryName()
        Using host As New AddInHost()
            ' The comma after "New Zealand" and the French name "Allemagne" on a text set to
            ' French must not stop either shape from getting its flag.
            host.Run("slide blank", "check RoundedFlagsCB true",
                     "textbox A 300 100 200 30 ""New Zealand,""",
                     "textbox B 300 200 200 30 ""Allemagne""", "set B lang French",
                     "select A B")
            Dim output As String = host.Run("click TextToFlagButton")
            ' A warning box would print a "message:" line, so its absence shows that both names
            ' were found.
            Assert.DoesNotContain("message:", output)
            ' 400 x 400 px at 96 dpi is 300 pt, scaled to 10 %, 15 pt left of the shape, at its top
            Assert.Equal({"L=255 T=100 W=30 H=30", "L=255 T=200 W=30 H=30"}, Pictures(host.Run("dump")))
        End Using
    End Sub

    <Fact>
    Public Sub RoundedFlagsOptionIsSavedAndReadBackAtStart()
        Using host As New AddInHost()
            host.Run("check RoundedFlagsCB false")
        End Using
        ' Without this reload the next host could see the value still held in memory instead of
        ' the saved one.
        ReloadSettings()
        Using host As New AddInHost()
            ' 400 x 300 px at 96 dpi is 300 x 225 pt, and at 10 % that gives the 30 x 22.5 below,
            ' where a rounded flag came out square.
            host.Run("slide blank", "textbox A 300 100 200 30 ""France""", "select A", "click TextToFlagButton")
            ' the square flag is 400 x 300 px
            Assert.Equal({"L=255 T=100 W=30 H=22.5"}, Pictures(host.Run("dump")))
            ' Turned back on so that the third start can show a true value is read back as well.
            host.Run("check RoundedFlagsCB true")
        End Using
        ReloadSettings()
        Using host As New AddInHost()
            Assert.Contains("checkBox RoundedFlagsCB label=""Rounded flags"" enabled=true pressed=true", host.Run("ribbon"))
        End Using
    End Sub

    <Fact>
    Public Sub MatchesTheWholeNormalisedNameInTheTextsLanguage()
        Using host As New AddInHost()
            host.Run("slide blank", "check RoundedFlagsCB true",
                     "textbox A 300 50 200 30 "" Nouvelle Zélande; """, "set A lang FrenchCanadian",
                     "textbox B 300 150 200 30 ""Germany""", "set B lang French",
                     "textbox C 300 250 200 30 ""Allemagne""",
                     "textbox D 300 350 200 30 ""Japan and Korea""",
                     "line E 300 450 500 450",
                     "select A B C D E", "click TextToFlagButton")
            ' Only A gets a flag, in spite of its spaces and semicolon, because its name is read
            ' in French Canadian. B's English name does not fit its French language, C has no
            ' language set, D holds two countries in one text, and the line E has no text.
            Assert.Equal({"L=255 T=50 W=30 H=30"}, Pictures(host.Run("dump")))
        End Using
    End Sub

    <Fact>
    Public Sub WarnsWhenNoShapeIsSelectedNoNameFitsOrTheListIsMissing()
        ' The list sits beside the test binaries, and renaming it below makes loading fail on the
        ' next click.
        Dim list As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", "Visuals", "countries.csv")
        Using host As New AddInHost()
            host.Run("slide blank", "textbox A 300 100 200 30 ""Atlantis""", "textbox B 300 200 200 30 ""Italy""")
            ' Two shapes exist but none is selected, which brings the flag job's own selection
            ' warning.
            Assert.Contains("message: " & Texts.GetString("SelectAtLeastOneShapeFlags"), host.Run("deselect", "click TextToFlagButton"))
            ' "Atlantis" fits no entry of the list, so nothing is inserted.
            Assert.Contains("message: " & Texts.GetString("NoFlagsInserted"), host.Run("select A", "click TextToFlagButton"))
            ' The Finally puts the list back even when an assertion fails, since the other flag
            ' tests need it.
            File.Move(list, list & ".away")
            Try
                Dim output As String = host.Run("select B", "click TextToFlagButton")
                Assert.Contains("message: " & Texts.GetString("CouldNotLoadFlagResouces"), output)
                ' One click gives both lines: the load failure, then the usual report that nothing
                ' was inserted.
                Assert.Contains("message: " & Texts.GetString("NoFlagsInserted"), output)
            Finally
                File.Move(list & ".away", list)
            End Try
            ' None of the three clicks may leave a picture behind.
            Assert.Empty(Pictures(host.Run("dump")))
        End Using
    End Sub

End Class
