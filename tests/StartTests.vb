Imports System.Text.RegularExpressions

''' <summary>
''' The add-in's start through the host: with the licence cache its ribbon loads with every control
''' labelled and the commands enabled; without it every command is disabled and the keyboard shortcuts
''' change nothing.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Controls whose state also waits on the user's input: the paste buttons on a copy, the
    ''' adjust-to-text toggle on a selected text shape, the multi-slide delete on an earmark; the
    ''' log-in button is always disabled.
    ''' </summary>
    Private Shared ReadOnly WaitingForInput As String() = {"PasteVerticalSpaceButton", "PasteHorizontalSpaceButton", "PastePositionButton", "AdjustToTextButtonLarge", "DeleteOnSlidesButtonLarge", "LogInOffButton"}

    ''' <summary>
    ''' The settings and account menu, which stays enabled without a licence so the user can enter a key.
    ''' </summary>
    Private Shared ReadOnly SettingsMenu As String() = {"MyCustomOfficeMenu", "AccountDialogButton", "SelectStyleFileButton", "KeyboardShortcutsListbutton", "ActivateKBshortcuts_CB", "TelemetryCB"}

    ''' <summary>
    ''' A control line of the host's <c>ribbon</c> output.
    ''' </summary>
    Private Class RibbonLine
        Public Kind As String
        Public Id As String
        Public Label As String
        Public Enabled As Boolean
        Public Visible As Boolean
    End Class

    Private Shared Function ReadRibbon(output As String) As List(Of RibbonLine)
        Dim controls As New List(Of RibbonLine)
        For Each m As Match In Regex.Matches(output, "^(\w+) (\S+) label=""(.*?)"" enabled=(true|false)(.*)$", RegexOptions.Multiline)
            controls.Add(New RibbonLine With {.Kind = m.Groups(1).Value, .Id = m.Groups(2).Value, .Label = m.Groups(3).Value,
                                              .Enabled = m.Groups(4).Value = "true", .Visible = Not m.Groups(5).Value.Contains("visible=false")})
        Next
        Return controls
    End Function

    <Fact>
    Public Sub StartsWithItsRibbonLoaded()
        Using host As New AddInHost()
            Dim output As String = host.Run("ribbon")
            Dim shown As List(Of RibbonLine) = ReadRibbon(output).Where(Function(c) c.Visible).ToList()
            Assert.True(shown.Count > 50, "the ribbon shows only " & shown.Count & " controls:" & vbLf & output)
            ' A split button and its menu part show the label of their button part.
            Assert.Empty(shown.Where(Function(c) c.Label = "" AndAlso c.Kind <> "splitButton" AndAlso Not c.Id.EndsWith("__mnu")).Select(Function(c) c.Id))
            Assert.Empty(shown.Where(Function(c) Not c.Enabled AndAlso Not WaitingForInput.Contains(c.Id)).Select(Function(c) c.Id))
            Assert.Empty(Regex.Matches(output, "^  item \d+ label="""".*$", RegexOptions.Multiline).Cast(Of Match)().Select(Function(m) m.Value))
            Assert.Empty(Regex.Matches(output, "^  error: .*$", RegexOptions.Multiline).Cast(Of Match)().Select(Function(m) m.Value))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutLicenceEveryCommandIsDisabledAndChangesNothing()
        Using host As New AddInHost(licensed:=False)
            Dim controls As List(Of RibbonLine) = ReadRibbon(host.Run("ribbon"))
            Dim commands As List(Of RibbonLine) = controls.Where(Function(c) c.Visible AndAlso c.Kind <> "tab" AndAlso c.Kind <> "group" AndAlso Not SettingsMenu.Contains(c.Id)).ToList()
            Assert.True(commands.Count > 50, "the ribbon shows only " & commands.Count & " commands")
            Assert.Empty(commands.Where(Function(c) c.Enabled).Select(Function(c) c.Id))

            host.Run("shape A Rectangle 100 100 200 100", "shape B Oval 400 250 100 60", "select A B")
            Dim before As String = host.Run("dump")
            ' The shortcuts can be switched on without a licence, but they do nothing then.
            Dim keys As String = host.Run("check ActivateKBshortcuts_CB true", "key ctrl+alt+Up", "key shift+Z", "key ctrl+alt+R")
            Assert.Equal(3, Regex.Matches(keys, "^key .*: passed", RegexOptions.Multiline).Count)
            Assert.Equal(before, host.Run("dump"))
        End Using
    End Sub

End Class
