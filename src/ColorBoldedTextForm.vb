' Shows the six accent colors of the theme on the active presentation's first slide beside six
' numbered options, with the option passed to the constructor already selected. The caller reads
' status after the form hides, then calls GetOptionSelected to get the chosen number from 1 to 6.
' The close buttons hide the form instead of closing it, so both values stay readable afterwards.
Imports Microsoft.Office.Core

Public Class ColorBoldedTextForm
    Public Enum FormResults
        closedNoAction
        closedProceed
        canceled
    End Enum
    ''' <summary>
    ''' The constructor sets this to closedNoAction, and only SaveCloseDoBtn changes it to
    ''' closedProceed.
    ''' </summary>
    Public status As FormResults
    Public Sub New(ByVal currentOption As Integer)
        Me.InitializeComponent()
        UpdateSampleColors()
        status = FormResults.closedNoAction

        ' Any other value, such as 0 or 7, falls back to option 1.
        Select Case currentOption
            Case 1
                RadioButton1.Checked = True
            Case 2
                RadioButton2.Checked = True
            Case 3
                RadioButton3.Checked = True
            Case 4
                RadioButton4.Checked = True
            Case 5
                RadioButton5.Checked = True
            Case 6
                RadioButton6.Checked = True
            Case Else
                RadioButton1.Checked = True
        End Select
    End Sub
    Private Sub UpdateSampleColors()
        ' This needs an open presentation with at least one slide, and it takes every swatch from
        ' slide 1's theme only.
        Dim themeColorScheme As ThemeColorScheme = Globals.ThisAddIn.Application.ActivePresentation.Slides(1).ThemeColorScheme
        Dim tColor As ThemeColor

        tColor = themeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent1)
        ColorBoxLabel1.BackColor = ThemeColorToDrawingColor(tColor)
        tColor = themeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent2)
        ColorBoxLabel2.BackColor = ThemeColorToDrawingColor(tColor)
        tColor = themeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent3)
        ColorBoxLabel3.BackColor = ThemeColorToDrawingColor(tColor)
        tColor = themeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent4)
        ColorBoxLabel4.BackColor = ThemeColorToDrawingColor(tColor)
        tColor = themeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent5)
        ColorBoxLabel5.BackColor = ThemeColorToDrawingColor(tColor)
        tColor = themeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent6)
        ColorBoxLabel6.BackColor = ThemeColorToDrawingColor(tColor)
    End Sub
    Private Function ThemeColorToDrawingColor(ByVal sourceColor As ThemeColor) As Drawing.Color
        Dim RGB As Integer = sourceColor.RGB

        ' Office packs red in the low byte and blue in the high byte, so &HFF8040 gives R=&H40,
        ' G=&H80 and B=&HFF.
        Dim R As Integer = RGB Mod 256
        Dim G As Integer = (RGB \ 256) Mod 256
        Dim B As Integer = (RGB \ 65536) Mod 256

        Return System.Drawing.Color.FromArgb(CType(R, Byte), CType(G, Byte), CType(B, Byte))
    End Function

    Private Sub SaveCloseBtn_Click(sender As Object, e As EventArgs) Handles SaveCloseBtn.Click
        status = FormResults.closedNoAction

        ' Hiding rather than closing keeps status and the radio buttons readable after the form is
        ' dismissed.
        Me.Hide()
    End Sub

    Private Sub SaveCloseDoBtn_Click(sender As Object, e As EventArgs) Handles SaveCloseDoBtn.Click
        status = FormResults.closedProceed
        Me.Hide()
    End Sub
    ''' <summary>
    ''' This uses the same numbering as the constructor, and returns 6 whenever none of the first
    ''' five is checked.
    ''' </summary>
    Public Function GetOptionSelected() As Integer
        If RadioButton1.Checked = True Then
            Return 1
        ElseIf RadioButton2.Checked = True Then
            Return 2
        ElseIf RadioButton3.Checked = True Then
            Return 3
        ElseIf RadioButton4.Checked = True Then
            Return 4
        ElseIf RadioButton5.Checked = True Then
            Return 5
        Else
            Return 6
        End If
    End Function
End Class
