' Stand-in for PowerPoint's part as host, object-model side: the host's commands that build the
' input (slides, shapes, text, formats, tags, groups, tables), select, and print the presentation.

Imports System.Globalization
Imports System.Text
Imports Microsoft.Office.Core
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

''' <summary>
''' The input-building, selection and dump commands of the host's command language. Shapes are named
''' by their Name on the slide shown in the active window; numbers are points.
''' </summary>
Public Module HostCommands

    ''' <summary>A new Application with one presentation of 960 x 540 pt (one slide with a title placeholder) in one active window.</summary>
    Public Function CreateApplication() As PowerPoint.Application
        Dim app As New PowerPoint.Application()
        ' PowerPoint's Presentations collection has Add, not AddNew, and a new PowerPoint
        ' Application opens with no presentation. In this stub, the single AddNew call creates the
        ' presentation together with its active window.
        app.Presentations.AddNew()
        Return app
    End Function

    ''' <summary>Runs one command (args(0) is the verb); False when the verb is not one of these.</summary>
    Public Function Execute(app As PowerPoint.Application, args As List(Of String)) As Boolean
        ' In PowerPoint, the active window is reached through the Application.ActiveWindow
        ' property. FindActiveWindow belongs to this stub, not to PowerPoint's object model.
        Dim w As PowerPoint.DocumentWindow = app.FindActiveWindow()
        Select Case args(0)
            Case "slide" : AddSlide(w, If(args.Count > 1, args(1), "title"))
            Case "goto" : GotoSlide(w, ToInt(args(1)))
            Case "title"
                ShownSlide(w).Shapes.Title.TextFrame2.TextRange.Text = args(1)
                Console.WriteLine("title set: " & Quote(args(1)))
            Case "shape" : AddShape(w, args)
            Case "textbox"
                Dim shp As PowerPoint.Shape = ShownSlide(w).Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal,
                    ToSingle(args(2)), ToSingle(args(3)), ToSingle(args(4)), ToSingle(args(5)))
                Added(shp, args(1), If(args.Count > 6, args(6), Nothing))
            Case "line"
                Dim shp As PowerPoint.Shape = ShownSlide(w).Shapes.AddLine(ToSingle(args(2)), ToSingle(args(3)), ToSingle(args(4)), ToSingle(args(5)))
                Added(shp, args(1), Nothing)
            Case "picture"
                Dim shp As PowerPoint.Shape = ShownSlide(w).Shapes.AddPicture2(args(2), MsoTriState.msoFalse, MsoTriState.msoTrue,
                    ToSingle(args(3)), ToSingle(args(4)), ToSingle(args(5)), ToSingle(args(6)))
                Added(shp, args(1), Nothing)
            Case "table"
                Dim shp As PowerPoint.Shape = ShownSlide(w).Shapes.AddTable(ToInt(args(2)), ToInt(args(3)),
                    ToSingle(args(4)), ToSingle(args(5)), ToSingle(args(6)), ToSingle(args(7)))
                Added(shp, args(1), Nothing)
            Case "para" : AddParagraph(FindShape(w, args(1)), ToInt(args(2)), args(3), args(4))
            Case "bold"
                FindShape(w, args(1)).TextFrame2.TextRange.Characters(ToInt(args(2)), ToInt(args(3))).Font.Bold = MsoTriState.msoTrue
                Console.WriteLine("bold " & args(1) & " " & args(2) & "+" & args(3))
            Case "set" : SetProperty(FindShape(w, args(1)), args(2).ToLowerInvariant(), args(3))
            Case "tag"
                FindShape(w, args(1)).Tags.Add(args(2), args(3))
                Console.WriteLine("tag " & args(1) & " " & args(2).ToUpperInvariant() & "=" & args(3))
            Case "group"
                Dim names As String() = args.Skip(2).ToArray()
                Dim grp As PowerPoint.Shape = ShownSlide(w).Shapes.Range(names).Group()
                grp.Name = args(1)
                Console.WriteLine("group " & args(1) & " of " & String.Join(", ", names) & ": " & Box(grp))
            Case "celltext"
                FindShape(w, args(1)).Table.Cell(ToInt(args(2)), ToInt(args(3))).Shape.TextFrame2.TextRange.Text = args(4)
                Console.WriteLine("cell " & args(1) & " " & args(2) & "," & args(3) & " set: " & Quote(args(4)))
            Case "select"
                ' PowerPoint's Selection has no SelectShapes. There a shape is selected with
                ' Shape.Select or ShapeRange.Select, and their Replace argument does what the True
                ' passed here does.
                w.Selection.SelectShapes(args.Skip(1).Select(Function(n) FindShape(w, n)).ToList(), True)
                Console.WriteLine("selected " & String.Join(", ", args.Skip(1)))
            Case "selecttext"
                Dim shp As PowerPoint.Shape = FindShape(w, args(1))
                Dim start As Integer = If(args.Count > 2, ToInt(args(2)), 1)
                Dim length As Integer = If(args.Count > 3, ToInt(args(3)), 0)
                w.Selection.SelectText(shp, start, length)
                Console.WriteLine("selected text of " & args(1) & " " & start & "+" & length)
            Case "selectslides"
                Dim slides As List(Of PowerPoint.Slide) = args.Skip(1).Select(Function(n) w.Presentation.Slides(ToInt(n))).ToList()
                w.Selection.SelectSlides(slides)
                Console.WriteLine("selected slides " & String.Join(", ", args.Skip(1)))
            Case "selectcells" : SelectCells(w, args)
            Case "copy"
                w.Selection.ShapeRange.Copy()
                Console.WriteLine("copied " & String.Join(", ", w.Selection.ShapeRange.Cast(Of PowerPoint.Shape)().Select(Function(s) s.Name)))
            Case "deselect"
                w.Selection.Unselect()
                Console.WriteLine("deselected")
            Case "dump" : Dump(app)
            Case Else
                Return False
        End Select
        Return True
    End Function

#Region "Commands"
    Private Sub AddSlide(w As PowerPoint.DocumentWindow, kind As String)
        Dim layouts As PowerPoint.CustomLayouts = w.Presentation.SlideMaster.CustomLayouts
        Dim layout As PowerPoint.CustomLayout
        Select Case kind
            Case "title" : layout = layouts(1)
            Case "blank" : layout = layouts(2)
            Case Else : Throw New ArgumentException("slide kind must be title or blank, not " & kind)
        End Select
        Dim slides As PowerPoint.Slides = w.Presentation.Slides
        Dim sld As PowerPoint.Slide = slides.AddSlide(slides.Count + 1, layout)
        ShowSlide(w, sld)
        Console.WriteLine("slide " & sld.SlideIndex & " added (" & kind & ") and shown")
    End Sub

    Private Sub GotoSlide(w As PowerPoint.DocumentWindow, index As Integer)
        ShowSlide(w, w.Presentation.Slides(index))
        Console.WriteLine("slide " & index & " shown")
    End Sub

    ''' <summary>Shows a slide; a selection of shapes or text on another slide goes, as in PowerPoint.</summary>
    Private Sub ShowSlide(w As PowerPoint.DocumentWindow, sld As PowerPoint.Slide)
        If w.View.Slide IsNot sld AndAlso w.Selection.Type <> PowerPoint.PpSelectionType.ppSelectionNone Then w.Selection.Unselect()
        ' PowerPoint's View moves to a slide with GotoSlide, which takes a slide index. A
        ' ShowSlide that takes the Slide object itself belongs to this stub.
        w.View.ShowSlide(sld)
    End Sub

    Private Sub AddShape(w As PowerPoint.DocumentWindow, args As List(Of String))
        Dim kind As MsoAutoShapeType
        If Not [Enum].TryParse("msoShape" & args(2), True, kind) Then Throw New ArgumentException("unknown shape kind " & args(2))
        Dim shp As PowerPoint.Shape = ShownSlide(w).Shapes.AddShape(kind, ToSingle(args(3)), ToSingle(args(4)), ToSingle(args(5)), ToSingle(args(6)))
        Added(shp, args(1), If(args.Count > 7, args(7), Nothing))
    End Sub

    ''' <summary>Names a new shape, gives it its text, and says so.</summary>
    Private Sub Added(shp As PowerPoint.Shape, name As String, text As String)
        shp.Name = name
        If text IsNot Nothing Then shp.TextFrame2.TextRange.Text = text
        Console.WriteLine(Kind(shp) & " " & name & " added: " & Box(shp) & If(text Is Nothing, "", " " & Quote(text)))
    End Sub

    ''' <summary>Appends a paragraph at an indent level, with or without a bullet.</summary>
    Private Sub AddParagraph(shp As PowerPoint.Shape, level As Integer, bullet As String, text As String)
        If bullet <> "bullet" AndAlso bullet <> "plain" Then Throw New ArgumentException("para takes bullet or plain, not " & bullet)
        Dim range As TextRange2 = shp.TextFrame2.TextRange
        If range.Text.Length = 0 Then
            range.Text = text
        Else
            range.InsertAfter(vbCr & text)
        End If
        Dim para As TextRange2 = range.Paragraphs(range.Paragraphs.Count)
        para.ParagraphFormat.IndentLevel = level
        para.ParagraphFormat.Bullet.Visible = If(bullet = "bullet", MsoTriState.msoTrue, MsoTriState.msoFalse)
        Console.WriteLine("paragraph " & range.Paragraphs.Count & " of " & shp.Name & " added: level " & level & " " & bullet & " " & Quote(text))
    End Sub

    Private Sub SetProperty(shp As PowerPoint.Shape, prop As String, value As String)
        Select Case prop
            Case "left" : shp.Left = ToSingle(value)
            Case "top" : shp.Top = ToSingle(value)
            Case "width" : shp.Width = ToSingle(value)
            Case "height" : shp.Height = ToSingle(value)
            Case "rotation" : shp.Rotation = ToSingle(value)
            Case "fill"
                If value = "none" Then
                    shp.Fill.Visible = MsoTriState.msoFalse
                Else
                    shp.Fill.Visible = MsoTriState.msoTrue
                    shp.Fill.ForeColor.RGB = FromHex(value)
                    shp.Fill.Solid()
                End If
            Case "line"
                If value = "none" Then
                    shp.Line.Visible = MsoTriState.msoFalse
                Else
                    shp.Line.Visible = MsoTriState.msoTrue
                    shp.Line.ForeColor.RGB = FromHex(value)
                End If
            Case "dash"
                Select Case value
                    Case "solid" : shp.Line.DashStyle = MsoLineDashStyle.msoLineSolid
                    Case "dash" : shp.Line.DashStyle = MsoLineDashStyle.msoLineDash
                    Case Else : Throw New ArgumentException("dash must be solid or dash, not " & value)
                End Select
            Case "autosize"
                Select Case value
                    Case "none" : shp.TextFrame2.AutoSize = MsoAutoSize.msoAutoSizeNone
                    Case "fit" : shp.TextFrame2.AutoSize = MsoAutoSize.msoAutoSizeShapeToFitText
                    Case Else : Throw New ArgumentException("autosize must be none or fit, not " & value)
                End Select
            Case "anchor"
                Select Case value
                    Case "top" : shp.TextFrame2.VerticalAnchor = MsoVerticalAnchor.msoAnchorTop
                    Case "middle" : shp.TextFrame2.VerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle
                    Case "bottom" : shp.TextFrame2.VerticalAnchor = MsoVerticalAnchor.msoAnchorBottom
                    Case Else : Throw New ArgumentException("anchor must be top, middle or bottom, not " & value)
                End Select
            Case "lang"
                Dim lang As MsoLanguageID
                If Not [Enum].TryParse("msoLanguageID" & value, True, lang) Then Throw New ArgumentException("unknown language " & value)
                shp.TextFrame2.TextRange.LanguageID = lang
            Case "adj1", "adj2", "adj3", "adj4"
                shp.Adjustments(ToInt(prop.Substring(3))) = ToSingle(value)
            Case "name" : shp.Name = value
            Case Else
                Throw New ArgumentException("unknown property " & prop)
        End Select
        Console.WriteLine("set " & shp.Name & " " & prop & " " & value & ": " & Box(shp))
    End Sub

    ''' <summary>Selects the table shape and, in it, the cells given as R,C.</summary>
    Private Sub SelectCells(w As PowerPoint.DocumentWindow, args As List(Of String))
        Dim shp As PowerPoint.Shape = FindShape(w, args(1))
        Dim table As PowerPoint.Table = shp.Table
        Dim cells As New List(Of PowerPoint.Cell)
        For Each rc As String In args.Skip(2)
            Dim parts As String() = rc.Split(","c)
            cells.Add(table.Cell(ToInt(parts(0)), ToInt(parts(1))))
        Next
        ' In PowerPoint, each table cell is selected by calling Cell.Select, and Cell.Selected is
        ' read-only. This stub instead marks cells by setting Selected inside a callback that it
        ' passes to SelectShapes.
        w.Selection.SelectShapes({shp}, True, Sub() cells.ForEach(Sub(c) c.Selected = True))
        Console.WriteLine("selected cells " & String.Join(" ", args.Skip(2)) & " of " & args(1))
    End Sub
#End Region

#Region "Dump"
    ''' <summary>Prints every slide and shape of the active window's presentation, then the selection.</summary>
    Private Sub Dump(app As PowerPoint.Application)
        Dim w As PowerPoint.DocumentWindow = app.FindActiveWindow()
        Dim pres As PowerPoint.Presentation = w.Presentation
        For Each sld As PowerPoint.Slide In pres.Slides
            Console.WriteLine("slide " & sld.SlideIndex & " " & Quote(sld.Name) & " layout " & Quote(sld.CustomLayout.Name) &
                              If(w.View.Slide Is sld, " (shown)", ""))
            Dim i As Integer = 1
            For Each shp As PowerPoint.Shape In sld.Shapes
                DumpShape(shp, i.ToString(), "  ")
                i += 1
            Next
        Next
        Console.WriteLine("selection: " & DescribeSelection(w.Selection))
    End Sub

    Private Sub DumpShape(shp As PowerPoint.Shape, index As String, indent As String)
        Dim line As New StringBuilder()
        line.Append(indent & index & " " & Quote(shp.Name) & " " & Kind(shp) & " " & Box(shp))
        If shp.Rotation <> 0 Then line.Append(" rot=" & Num(shp.Rotation))
        If shp.HorizontalFlip = MsoTriState.msoTrue Then line.Append(" flipH")
        If shp.VerticalFlip = MsoTriState.msoTrue Then line.Append(" flipV")
        If shp.Visible = MsoTriState.msoFalse Then line.Append(" hidden")
        If shp.Type <> MsoShapeType.msoGroup Then
            line.Append(" fill=" & DescribeFill(shp.Fill))
            line.Append(" line=" & DescribeLine(shp.Line))
        End If
        Console.WriteLine(line.ToString())
        Dim inner As String = indent & "    "
        If shp.Adjustments.Count > 0 Then
            Console.WriteLine(inner & "adj: " & String.Join(" ", Enumerable.Range(1, shp.Adjustments.Count).Select(Function(k) Num(shp.Adjustments(k)))))
        End If
        If shp.Type = MsoShapeType.msoPicture Then
            Dim pf As PowerPoint.PictureFormat = shp.PictureFormat
            Console.WriteLine(inner & "picture: crop " & Num(pf.Crop.PictureWidth) & "x" & Num(pf.Crop.PictureHeight) &
                              " brightness=" & Num(pf.Brightness) & " contrast=" & Num(pf.Contrast))
        End If
        If shp.HasTextFrame = MsoTriState.msoTrue Then DumpText(shp, inner)
        If shp.Tags.Count > 0 Then
            Console.WriteLine(inner & "tags: " & String.Join(" ", Enumerable.Range(1, shp.Tags.Count).Select(Function(k) shp.Tags.Name(k) & "=" & Quote(shp.Tags.Value(k)))))
        End If
        If shp.HasTable = MsoTriState.msoTrue Then
            Dim t As PowerPoint.Table = shp.Table
            For r As Integer = 1 To t.Rows.Count
                For c As Integer = 1 To t.Columns.Count
                    Dim cell As PowerPoint.Cell = t.Cell(r, c)
                    Console.WriteLine(inner & "cell " & r & "," & c & " " & Quote(cell.Shape.TextFrame2.TextRange.Text) & If(cell.Selected, " selected", ""))
                    DumpText(cell.Shape, inner & "    ")
                Next
            Next
        End If
        If shp.Type = MsoShapeType.msoGroup Then
            Dim k As Integer = 1
            For Each item As PowerPoint.Shape In shp.GroupItems
                DumpShape(item, index & "." & k, inner)
                k += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' The text frame's settings (when not the defaults) and each paragraph: level, bullet, language,
    ''' text with **bold** marked, then, when set, its spacing before/after, indents left/first line,
    ''' a bullet character other than the default one, and its runs of coloured characters.
    ''' </summary>
    Private Sub DumpText(shp As PowerPoint.Shape, indent As String)
        Dim frame As TextFrame2 = shp.TextFrame2
        Dim range As TextRange2 = frame.TextRange
        Dim settings As String = ""
        If frame.AutoSize <> MsoAutoSize.msoAutoSizeNone Then settings &= " autosize=" & frame.AutoSize.ToString().Replace("msoAutoSize", "")
        If frame.VerticalAnchor <> MsoVerticalAnchor.msoAnchorTop Then settings &= " anchor=" & frame.VerticalAnchor.ToString().Replace("msoAnchor", "")
        If frame.MarginLeft <> 7.2F OrElse frame.MarginTop <> 3.6F OrElse frame.MarginRight <> 7.2F OrElse frame.MarginBottom <> 3.6F Then
            settings &= " margins=" & Num(frame.MarginLeft) & "/" & Num(frame.MarginTop) & "/" & Num(frame.MarginRight) & "/" & Num(frame.MarginBottom)
        End If
        If range.Text.Length = 0 AndAlso settings = "" Then Return
        If settings <> "" Then Console.WriteLine(indent & "text:" & settings)
        If range.Text.Length = 0 Then Return
        For p As Integer = 1 To range.Paragraphs.Count
            Dim para As TextRange2 = range.Paragraphs(p)
            Dim marked As New StringBuilder()
            Dim bold As Boolean = False
            ' the runs of coloured characters, as RRGGBB@first-last (positions in the paragraph)
            Dim colors As New List(Of String)
            Dim runStart As Integer = 1
            Dim chars As TextRange2 = para.Characters
            For c As Integer = 1 To chars.Count
                Dim ch As TextRange2 = para.Characters(c, 1)
                Dim rgb As Integer = ch.Font.Fill.ForeColor.RGB
                If c = chars.Count OrElse para.Characters(c + 1, 1).Font.Fill.ForeColor.RGB <> rgb Then
                    If rgb <> 0 Then colors.Add(ToHex(rgb) & "@" & runStart & "-" & c)
                    runStart = c + 1
                End If
                If ch.Text = vbCr Then Continue For
                Dim b As Boolean = (ch.Font.Bold = MsoTriState.msoTrue)
                If b <> bold Then marked.Append("**")
                bold = b
                marked.Append(If(ch.Text = ChrW(11), "\v", ch.Text))
            Next
            If bold Then marked.Append("**")
            Dim lang As MsoLanguageID = para.LanguageID
            Dim fmt As ParagraphFormat2 = para.ParagraphFormat
            Console.WriteLine(indent & "p" & p & " lvl" & para.ParagraphFormat.IndentLevel &
                              If(para.ParagraphFormat.Bullet.Visible = MsoTriState.msoTrue, " bullet", "") &
                              If(lang <> MsoLanguageID.msoLanguageIDEnglishUS, " lang=" & lang.ToString().Replace("msoLanguageID", ""), "") &
                              " """ & marked.ToString() & """" &
                              If(fmt.SpaceBefore <> 0 OrElse fmt.SpaceAfter <> 0, " space=" & Num(fmt.SpaceBefore) & "/" & Num(fmt.SpaceAfter), "") &
                              If(fmt.LeftIndent <> 0 OrElse fmt.FirstLineIndent <> 0, " indent=" & Num(fmt.LeftIndent) & "/" & Num(fmt.FirstLineIndent), "") &
                              If(fmt.Bullet.Visible = MsoTriState.msoTrue AndAlso fmt.Bullet.Character <> 8226, " char=" & ChrW(fmt.Bullet.Character), "") &
                              If(colors.Count > 0, " color=" & String.Join(",", colors), ""))
        Next
    End Sub

    Private Function DescribeSelection(sel As PowerPoint.Selection) As String
        Select Case sel.Type
            Case PowerPoint.PpSelectionType.ppSelectionShapes
                ' PowerPoint's Selection reports its content through ShapeRange, TextRange and
                ' SlideRange. The Shapes, TextShape, SelectedSpan and Slides members read here
                ' belong to this stub.
                Return "shapes " & String.Join(", ", sel.Shapes.Select(Function(s) Quote(s.Name)))
            Case PowerPoint.PpSelectionType.ppSelectionText
                Return "text in " & Quote(sel.TextShape.Name) & " " & sel.SelectedSpan.Item1 & "+" & sel.SelectedSpan.Item2
            Case PowerPoint.PpSelectionType.ppSelectionSlides
                Return "slides " & String.Join(", ", sel.Slides.Select(Function(s) s.SlideIndex))
            Case Else
                Return "none"
        End Select
    End Function

    Private Function DescribeFill(fill As PowerPoint.FillFormat) As String
        If fill.Visible = MsoTriState.msoFalse Then Return "none"
        Dim s As String = DescribeColor(fill.ForeColor)
        If fill.Transparency <> 0 Then s &= "/transparency " & Num(fill.Transparency)
        If fill.GradientStyle <> 0 Then s &= "/gradient " & fill.GradientStyle.ToString().Replace("msoGradient", "")
        Return s
    End Function

    Private Function DescribeLine(line As PowerPoint.LineFormat) As String
        If line.Visible = MsoTriState.msoFalse Then Return "none"
        Return DescribeColor(line.ForeColor) & "/" & Num(line.Weight) & "pt" &
            If(line.DashStyle = MsoLineDashStyle.msoLineSolid, "", "/" & line.DashStyle.ToString().Replace("msoLine", "").ToLowerInvariant())
    End Function

    ''' <summary>RRGGBB, with the theme colour, brightness and tint when set.</summary>
    Private Function DescribeColor(color As PowerPoint.ColorFormat) As String
        Dim s As String = ToHex(color.RGB)
        If color.ObjectThemeColor <> MsoThemeColorIndex.msoNotThemeColor Then s &= "(" & color.ObjectThemeColor.ToString().Replace("msoThemeColor", "") & ")"
        If color.Brightness <> 0 Then s &= "/brightness " & Num(color.Brightness)
        If color.TintAndShade <> 0 Then s &= "/tint " & Num(color.TintAndShade)
        Return s
    End Function
#End Region

#Region "Helpers"
    Private Function ShownSlide(w As PowerPoint.DocumentWindow) As PowerPoint.Slide
        Dim sld As PowerPoint.Slide = CType(w.View.Slide, PowerPoint.Slide)
        If sld Is Nothing Then Throw New InvalidOperationException("no slide is shown")
        Return sld
    End Function

    ''' <summary>The shape of that name on the shown slide, also inside groups.</summary>
    Private Function FindShape(w As PowerPoint.DocumentWindow, name As String) As PowerPoint.Shape
        Dim sld As PowerPoint.Slide = ShownSlide(w)
        Dim found As PowerPoint.Shape = FindIn(sld.Shapes.Cast(Of PowerPoint.Shape)(), name)
        If found Is Nothing Then Throw New ArgumentException("no shape " & name & " on slide " & sld.SlideIndex)
        Return found
    End Function

    Private Function FindIn(shapes As IEnumerable(Of PowerPoint.Shape), name As String) As PowerPoint.Shape
        For Each shp As PowerPoint.Shape In shapes
            If shp.Name = name Then Return shp
        Next
        For Each shp As PowerPoint.Shape In shapes
            If shp.Type = MsoShapeType.msoGroup Then
                Dim inner As PowerPoint.Shape = FindIn(shp.GroupItems.Cast(Of PowerPoint.Shape)(), name)
                If inner IsNot Nothing Then Return inner
            End If
        Next
        Return Nothing
    End Function

    Private Function Kind(shp As PowerPoint.Shape) As String
        Select Case shp.Type
            Case MsoShapeType.msoAutoShape : Return "autoshape " & shp.AutoShapeType.ToString().Replace("msoShape", "")
            Case MsoShapeType.msoPlaceholder : Return If(shp.IsTitle, "placeholder title", "placeholder")
            Case Else : Return shp.Type.ToString().Replace("mso", "").ToLowerInvariant()
        End Select
    End Function

    Private Function Box(shp As PowerPoint.Shape) As String
        Return "L=" & Num(shp.Left) & " T=" & Num(shp.Top) & " W=" & Num(shp.Width) & " H=" & Num(shp.Height)
    End Function

    Private Function Num(value As Single) As String
        Return Math.Round(value, 2).ToString("0.##", CultureInfo.InvariantCulture)
    End Function

    Private Function Quote(text As String) As String
        Return """" & If(text, "").Replace(vbCr, "\n").Replace(ChrW(11), "\v").Replace(vbTab, "\t") & """"
    End Function

    Private Function ToSingle(text As String) As Single
        Return Single.Parse(text, CultureInfo.InvariantCulture)
    End Function

    Private Function ToInt(text As String) As Integer
        Return Integer.Parse(text, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>RRGGBB text to Office's RGB (red in the low byte).</summary>
    Private Function FromHex(text As String) As Integer
        Return OfficeTheme.FromRrggbb(Convert.ToInt32(text.TrimStart("#"c), 16))
    End Function

    Private Function ToHex(rgb As Integer) As String
        Return (rgb And &HFF).ToString("X2") & ((rgb >> 8) And &HFF).ToString("X2") & ((rgb >> 16) And &HFF).ToString("X2")
    End Function
#End Region

End Module
