' Holds the bullet, indent and spacing settings used for paragraph styling, and saves them to a
' text file under the user's AppData folder. Construction applies hard-coded defaults first and
' then overlays whatever the saved file supplies, so any key that is missing or unreadable keeps
' its default. Saving writes "label:value" lines, and loading splits each line on ':' and matches
' the label exactly. Only the five bullet characters, the five indents, the auto-adjust flag and
' the relative bullet size are saved and loaded. First-line indent, paragraph spacing, the
' text-color flag and font size come only from the defaults or from a caller setting them.
Imports System.IO
Imports Office = Microsoft.Office.Core

Public Class ParagraphStyleParameters
    Public Property BulletCharLevel1 As Integer
    Public Property BulletCharLevel2 As Integer
    Public Property BulletCharLevel3 As Integer
    Public Property BulletCharLevel4 As Integer
    Public Property BulletCharLevel5 As Integer
    Public Property LeftIndentLevel1 As Integer
    Public Property LeftIndentLevel2 As Integer
    Public Property LeftIndentLevel3 As Integer
    Public Property LeftIndentLevel4 As Integer
    Public Property LeftIndentLevel5 As Integer
    Public Property DefaultFirstLineIndent As Integer
    Public Property DefaultParagraphSpacing As Integer
    Public Property DefaultBulletRelativeSize As Double
    Public Property BulletsUseTextColor As Office.MsoTriState
    Public Property AutoAdjustBulletParagraphSpace As Boolean
    Public Property DefaultFontSize As Integer

    Public Sub New()
        RestoreDefaultParameters()
        ' Must run after RestoreDefaultParameters, because loading assigns only the keys it finds;
        ' reversing the order would wipe the loaded values.
        LoadLastSavedParameters()
    End Sub

    Public Sub SaveToFile()
        ' The folder is created when missing; any error in writing is ignored.
        Dim settingsFolder As String = Environ("AppData") & "\Microsoft\AddIns\Lanreza"
        Try
            Directory.CreateDirectory(settingsFolder)
            ' False overwrites the whole file, so each save replaces earlier contents rather than
            ' appending.
            Using FileWriter As StreamWriter = New StreamWriter(Path.Combine(settingsFolder, "bullets.txt"), False)
                FileWriter.WriteLine("Character for bullets level 1:" & BulletCharLevel1)
                FileWriter.WriteLine("Character for bullets level 2:" & BulletCharLevel2)
                FileWriter.WriteLine("Character for bullets level 3:" & BulletCharLevel3)
                FileWriter.WriteLine("Character for bullets level 4:" & BulletCharLevel4)
                FileWriter.WriteLine("Character for bullets level 5:" & BulletCharLevel5)
                ' This note has no colon, so on load it parses to a single field that matches no
                ' label and is skipped; the note at 49 behaves the same way.
                FileWriter.WriteLine("The value for the bullets' character is the unicode value")
                FileWriter.WriteLine("Indent level for bullets level 1:" & LeftIndentLevel1)
                FileWriter.WriteLine("Indent level for bullets level 2:" & LeftIndentLevel2)
                FileWriter.WriteLine("Indent level for bullets level 3:" & LeftIndentLevel3)
                FileWriter.WriteLine("Indent level for bullets level 4:" & LeftIndentLevel4)
                FileWriter.WriteLine("Indent level for bullets level 5:" & LeftIndentLevel5)
                FileWriter.WriteLine("The value for the bullets' ident is in PowerPoint 'points'")
                ' CInt(True) is -1 in Visual Basic, so the file holds "-1" or "0"; on load,
                ' CBool("-1") gives True and CBool("0") gives False.
                FileWriter.WriteLine("Auto-adjust bullet paragraph spacing:" & CInt(AutoAdjustBulletParagraphSpace))
                ' The number is formatted with the current culture, and CDbl reads it back with
                ' the current culture.
                FileWriter.WriteLine("Bullet size relative to text:" & DefaultBulletRelativeSize)
                FileWriter.Close()
            End Using
        Catch ex As Exception

        End Try
    End Sub

    Public Sub RestoreDefaultParameters()
        ' Bullet characters are stored as integer character codes, and the file records them in
        ' that same form.
        BulletCharLevel1 = 9642
        BulletCharLevel2 = 8211
        BulletCharLevel3 = 9643
        BulletCharLevel4 = 45
        BulletCharLevel5 = 8226
        ' The default indents step by 30 points per level: 15, 45, 75, 105, 135.
        LeftIndentLevel1 = 15
        LeftIndentLevel2 = 45
        LeftIndentLevel3 = 75
        LeftIndentLevel4 = 105
        LeftIndentLevel5 = 135
        DefaultParagraphSpacing = 6
        DefaultFirstLineIndent = -25 ' Negative value means "hanging indent"
        DefaultBulletRelativeSize = 1
        BulletsUseTextColor = Office.MsoTriState.msoTrue
        AutoAdjustBulletParagraphSpace = True
        DefaultFontSize = 12
    End Sub

    Public Sub LoadLastSavedParameters()
        Dim settingsFolder As String = Environ("AppData") & "\Microsoft\AddIns\Lanreza"
        ' When the file does not exist, every property keeps the value set by
        ' RestoreDefaultParameters.
        If FileExists(settingsFolder & "\bullets.txt") Then
            Try
                Using FileReader As New FileIO.TextFieldParser(settingsFolder & "\bullets.txt")
                    FileReader.TextFieldType = FileIO.FieldType.Delimited
                    ' Splitting on ':' puts the label in field 0 and the value in field 1; any
                    ' further fields are ignored.
                    FileReader.Delimiters = New String() {":"}
                    FileReader.HasFieldsEnclosedInQuotes = False
                    While Not FileReader.EndOfData
                        Dim aLine As String()
                        Try
                            aLine = FileReader.ReadFields
                        Catch ex As FileIO.MalformedLineException
                            ' A malformed line stops the reading of all later lines, but values
                            ' already assigned from earlier lines are kept.
                            Exit While
                        End Try
                        ' A line whose label matches none of these is ignored. A matched line with
                        ' no value, or with a value that CInt, CBool or CDbl cannot convert,
                        ' throws an exception. The outer Catch handles it, which ends the load at
                        ' that point while keeping the earlier assignments.
                        If aLine(0) = "Character for bullets level 1" Then
                            BulletCharLevel1 = CInt(aLine(1))
                        ElseIf aLine(0) = "Character for bullets level 2" Then
                            BulletCharLevel2 = CInt(aLine(1))
                        ElseIf aLine(0) = "Character for bullets level 3" Then
                            BulletCharLevel3 = CInt(aLine(1))
                        ElseIf aLine(0) = "Character for bullets level 4" Then
                            BulletCharLevel4 = CInt(aLine(1))
                        ElseIf aLine(0) = "Character for bullets level 5" Then
                            BulletCharLevel5 = CInt(aLine(1))
                        ElseIf aLine(0) = "Indent level for bullets level 1" Then
                            LeftIndentLevel1 = CInt(aLine(1))
                        ElseIf aLine(0) = "Indent level for bullets level 2" Then
                            LeftIndentLevel2 = CInt(aLine(1))
                        ElseIf aLine(0) = "Indent level for bullets level 3" Then
                            LeftIndentLevel3 = CInt(aLine(1))
                        ElseIf aLine(0) = "Indent level for bullets level 4" Then
                            LeftIndentLevel4 = CInt(aLine(1))
                        ElseIf aLine(0) = "Indent level for bullets level 5" Then
                            LeftIndentLevel5 = CInt(aLine(1))
                        ElseIf aLine(0) = "Auto-adjust bullet paragraph spacing" Then
                            AutoAdjustBulletParagraphSpace = CBool(aLine(1))
                        ElseIf aLine(0) = "Bullet size relative to text" Then
                            DefaultBulletRelativeSize = CDbl(aLine(1))
                        End If
                    End While
                    FileReader.Close()
                End Using
            Catch ex As Exception

            End Try
        End If
    End Sub
End Class
