' Stand-in for PowerPoint's reading of .pptx files (Presentations.Open): the slides in order, their
' shapes and groups with name, geometry, kind, text and title placeholder, read with
' System.IO.Compression and System.Xml.Linq.

Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>Fills a Presentation from a .pptx file (Office Open XML).</summary>
    Friend Module PptxReader
        Private ReadOnly P As XNamespace = "http://schemas.openxmlformats.org/presentationml/2006/main"
        Private ReadOnly A As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/main"
        Private ReadOnly R As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        Private ReadOnly Rel As XNamespace = "http://schemas.openxmlformats.org/package/2006/relationships"
        Private Const EmuPerPoint As Single = 12700

        ''' <summary>Maps child coordinates (EMU) of a group to slide points.</summary>
        Private Class Transform
            Friend OffX As Double, OffY As Double, ScaleX As Double = 1 / EmuPerPoint, ScaleY As Double = 1 / EmuPerPoint
            Friend ChX As Double, ChY As Double

            Friend Function X(v As Double) As Single
                Return CSng(OffX + (v - ChX) * ScaleX)
            End Function

            Friend Function Y(v As Double) As Single
                Return CSng(OffY + (v - ChY) * ScaleY)
            End Function
        End Class

        Friend Sub Load(pres As Presentation, path As String)
            Using stream As FileStream = File.OpenRead(path)
                Using zip As New ZipArchive(stream, ZipArchiveMode.Read)
                    Dim presXml As XDocument = ReadPart(zip, "ppt/presentation.xml")
                    Dim size As XElement = presXml.Root.Element(P + "sldSz")
                    If size IsNot Nothing Then
                        pres.PageSetup.SlideWidth = CSng(size.@cx) / EmuPerPoint
                        pres.PageSetup.SlideHeight = CSng(size.@cy) / EmuPerPoint
                    End If
                    Dim rels As Dictionary(Of String, String) = ReadRels(zip, "ppt/presentation.xml")
                    Dim list As XElement = presXml.Root.Element(P + "sldIdLst")
                    If list Is Nothing Then Return
                    For Each sldId As XElement In list.Elements(P + "sldId")
                        Dim target As String = rels(sldId.Attribute(R + "id").Value)
                        LoadSlide(pres, zip, Combine("ppt/presentation.xml", target))
                    Next
                End Using
            End Using
        End Sub

        Private Function ReadPart(zip As ZipArchive, name As String) As XDocument
            Dim entry As ZipArchiveEntry = zip.GetEntry(name)
            If entry Is Nothing Then Return Nothing
            Using s As Stream = entry.Open()
                Return XDocument.Load(s)
            End Using
        End Function

        ''' <summary>The relationships of a part: id → part name in the package.</summary>
        Private Function ReadRels(zip As ZipArchive, partName As String) As Dictionary(Of String, String)
            Dim dir As String = partName.Substring(0, partName.LastIndexOf("/"c) + 1)
            Dim relsName As String = dir & "_rels/" & partName.Substring(dir.Length) & ".rels"
            Dim result As New Dictionary(Of String, String)
            Dim doc As XDocument = ReadPart(zip, relsName)
            If doc Is Nothing Then Return result
            For Each r As XElement In doc.Root.Elements(Rel + "Relationship")
                result(r.@Id) = r.@Target
            Next
            Return result
        End Function

        ''' <summary>Resolves a relationship target against the part that names it.</summary>
        Private Function Combine(partName As String, target As String) As String
            If target.StartsWith("/") Then Return target.Substring(1)
            Dim parts As New List(Of String)(partName.Split("/"c))
            parts.RemoveAt(parts.Count - 1)
            For Each piece As String In target.Split("/"c)
                If piece = ".." Then
                    parts.RemoveAt(parts.Count - 1)
                ElseIf piece <> "." Then
                    parts.Add(piece)
                End If
            Next
            Return String.Join("/", parts)
        End Function

        Private Sub LoadSlide(pres As Presentation, zip As ZipArchive, slideName As String)
            Dim doc As XDocument = ReadPart(zip, slideName)
            Dim tree As XElement = doc.Root.Element(P + "cSld").Element(P + "spTree")
            ' Placeholders without their own geometry take the layout's.
            Dim layoutTree As XElement = Nothing
            For Each target As String In ReadRels(zip, slideName).Values
                If target.Contains("slideLayout") Then
                    Dim layout As XDocument = ReadPart(zip, Combine(slideName, target))
                    If layout IsNot Nothing Then layoutTree = layout.Root.Element(P + "cSld").Element(P + "spTree")
                End If
            Next
            Dim hasTitle As Boolean = tree.Descendants(P + "ph").Any(Function(ph) IsTitleType(ph.@type))
            ' The slide takes custom layout 1 when any placeholder is a title and layout 2
            ' otherwise; the slide's own layout part is read only for placeholder geometry,
            ' whereas PowerPoint gives the slide the layout its relationship names.
            Dim sld As New Slide(pres, pres.SlideMaster.CustomLayouts(If(hasTitle, 1, 2)))
            pres.Slides.Insert(sld, pres.Slides.Count + 1)
            Dim top As New Transform()
            For Each el As XElement In tree.Elements()
                Dim shp As Shape = ReadShape(pres.Application, el, top, layoutTree)
                If shp IsNot Nothing Then
                    Dim name As String = shp.Name
                    sld.Shapes.Place(shp, False)
                    shp.Name = name
                End If
            Next
        End Sub

        Private Function IsTitleType(type As String) As Boolean
            Return type = "title" OrElse type = "ctrTitle"
        End Function

        ''' <summary>Reads one p:sp, p:pic, p:cxnSp or p:grpSp (recursively); Nothing for other elements.</summary>
        Private Function ReadShape(app As Application, el As XElement, tf As Transform, layoutTree As XElement) As Shape
            Dim nv As XElement = el.Elements().FirstOrDefault(Function(e) e.Name.LocalName.StartsWith("nv"))
            If nv Is Nothing Then Return Nothing
            Dim cNvPr As XElement = nv.Element(P + "cNvPr")
            Dim name As String = If(cNvPr?.@name, "")
            Select Case el.Name.LocalName
                Case "grpSp"
                    Dim grp As New Shape(app, MsoShapeType.msoGroup, MsoAutoShapeType.msoShapeMixed)
                    Dim xfrm As XElement = el.Element(P + "grpSpPr")?.Element(A + "xfrm")
                    Dim inner As Transform = tf
                    If xfrm IsNot Nothing Then
                        Dim off As XElement = xfrm.Element(A + "off"), ext As XElement = xfrm.Element(A + "ext")
                        Dim chOff As XElement = xfrm.Element(A + "chOff"), chExt As XElement = xfrm.Element(A + "chExt")
                        inner = New Transform()
                        inner.OffX = tf.X(CDbl(off.@x))
                        inner.OffY = tf.Y(CDbl(off.@y))
                        Dim cx As Double = CDbl(ext.@cx), cy As Double = CDbl(ext.@cy)
                        Dim chCx As Double = If(chExt Is Nothing, cx, CDbl(chExt.@cx))
                        Dim chCy As Double = If(chExt Is Nothing, cy, CDbl(chExt.@cy))
                        inner.ScaleX = tf.ScaleX * If(chCx = 0, 1, cx / chCx)
                        inner.ScaleY = tf.ScaleY * If(chCy = 0, 1, cy / chCy)
                        inner.ChX = If(chOff Is Nothing, CDbl(off.@x), CDbl(chOff.@x))
                        inner.ChY = If(chOff Is Nothing, CDbl(off.@y), CDbl(chOff.@y))
                    End If
                    For Each child As XElement In el.Elements()
                        Dim item As Shape = ReadShape(app, child, inner, layoutTree)
                        If item IsNot Nothing Then
                            item.ParentGroupShape = grp
                            grp.Items.Add(item)
                        End If
                    Next
                    If grp.Items.Count = 0 Then Return Nothing
                    grp.Name = name
                    Return grp
                Case "sp", "pic", "cxnSp"
                    Dim spPr As XElement = el.Element(P + "spPr")
                    Dim ph As XElement = nv.Element(P + "nvPr")?.Element(P + "ph")
                    Dim kind As MsoShapeType
                    Dim autoType As MsoAutoShapeType = MsoAutoShapeType.msoShapeRectangle
                    If el.Name.LocalName = "pic" Then
                        kind = MsoShapeType.msoPicture
                    ElseIf el.Name.LocalName = "cxnSp" Then
                        kind = MsoShapeType.msoLine
                        autoType = MsoAutoShapeType.msoShapeMixed
                    ElseIf ph IsNot Nothing Then
                        kind = MsoShapeType.msoPlaceholder
                    ElseIf nv.Element(P + "cNvSpPr")?.@txBox = "1" Then
                        kind = MsoShapeType.msoTextBox
                    ElseIf spPr?.Element(A + "custGeom") IsNot Nothing Then
                        kind = MsoShapeType.msoFreeform
                        autoType = MsoAutoShapeType.msoShapeNotPrimitive
                    Else
                        kind = MsoShapeType.msoAutoShape
                        autoType = PresetType(spPr?.Element(A + "prstGeom")?.@prst)
                    End If
                    Dim shp As New Shape(app, kind, autoType)
                    shp.Name = name
                    shp.IsTitle = ph IsNot Nothing AndAlso IsTitleType(ph.@type)
                    Dim xfrm As XElement = spPr?.Element(A + "xfrm")
                    ' A placeholder without its own a:xfrm takes only the matching layout
                    ' placeholder's geometry; PowerPoint also falls back to the slide master's
                    ' placeholder when the layout has none.
                    If xfrm Is Nothing AndAlso ph IsNot Nothing Then xfrm = LayoutGeometry(layoutTree, ph)
                    If xfrm IsNot Nothing Then
                        Dim off As XElement = xfrm.Element(A + "off"), ext As XElement = xfrm.Element(A + "ext")
                        Dim l As Single = tf.X(CDbl(off.@x)), t As Single = tf.Y(CDbl(off.@y))
                        shp.SetBox(l, t, tf.X(CDbl(off.@x) + CDbl(ext.@cx)) - l, tf.Y(CDbl(off.@y) + CDbl(ext.@cy)) - t)
                        If xfrm.@rot IsNot Nothing Then shp.Rotation = CSng(CDbl(xfrm.@rot) / 60000)
                        If xfrm.@flipH = "1" Then shp.mHorizontalFlip = MsoTriState.msoTrue
                        If xfrm.@flipV = "1" Then shp.mVerticalFlip = MsoTriState.msoTrue
                    ElseIf shp.IsTitle Then
                        ' A title with geometry in neither the slide nor the layout gets this
                        ' fixed box, where PowerPoint would take the master's title geometry.
                        shp.SetBox(66, 28.75F, 828, 104.4F)
                    End If
                    If kind = MsoShapeType.msoPicture Then shp.SetPictureSize(shp.Width, shp.Height)
                    ReadAdjustments(shp, spPr)
                    ReadFormats(shp, spPr)
                    If shp.Body IsNot Nothing Then ReadText(shp, el.Element(P + "txBody"))
                    Return shp
                ' Other elements, such as p:graphicFrame (tables, charts) and p:contentPart, are
                ' dropped here, while PowerPoint loads them as shapes.
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>The geometry of the layout's placeholder of the same type (or index).</summary>
        Private Function LayoutGeometry(layoutTree As XElement, ph As XElement) As XElement
            If layoutTree Is Nothing Then Return Nothing
            For Each other As XElement In layoutTree.Descendants(P + "ph")
                Dim sameType As Boolean = If(other.@type, "body") = If(ph.@type, "body") OrElse
                    (IsTitleType(other.@type) AndAlso IsTitleType(ph.@type))
                Dim sameIdx As Boolean = ph.@idx IsNot Nothing AndAlso other.@idx = ph.@idx
                If sameType OrElse sameIdx Then
                    Dim xfrm As XElement = other.Parent.Parent.Parent.Element(P + "spPr")?.Element(A + "xfrm")
                    If xfrm IsNot Nothing Then Return xfrm
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>The autoshape kind of an a:prstGeom preset name (rectangle for names not listed).</summary>
        Private Function PresetType(prst As String) As MsoAutoShapeType
            ' Only these presets keep their kind; any other preset name, or none, reads as a
            ' rectangle, while PowerPoint keeps the file's preset.
            Select Case prst
                Case "roundRect" : Return MsoAutoShapeType.msoShapeRoundedRectangle
                Case "ellipse" : Return MsoAutoShapeType.msoShapeOval
                Case "parallelogram" : Return MsoAutoShapeType.msoShapeParallelogram
                Case "pie" : Return MsoAutoShapeType.msoShapePie
                Case "rightArrow" : Return MsoAutoShapeType.msoShapeRightArrow
                Case "upArrow" : Return MsoAutoShapeType.msoShapeUpArrow
                Case "downArrow" : Return MsoAutoShapeType.msoShapeDownArrow
                Case "mathPlus" : Return MsoAutoShapeType.msoShapeMathPlus
                Case "mathMinus" : Return MsoAutoShapeType.msoShapeMathMinus
                Case "mathEqual" : Return MsoAutoShapeType.msoShapeMathEqual
                Case "mathNotEqual" : Return MsoAutoShapeType.msoShapeMathNotEqual
                Case Else : Return MsoAutoShapeType.msoShapeRectangle
            End Select
        End Function

        ''' <summary>a:avLst values: fractions in 1/100000, angles (where the default is one) in 1/60000 degree.</summary>
        Private Sub ReadAdjustments(shp As Shape, spPr As XElement)
            Dim gds = spPr?.Element(A + "prstGeom")?.Element(A + "avLst")?.Elements(A + "gd")
            If gds Is Nothing Then Return
            Dim i As Integer = 1
            For Each gd As XElement In gds
                Dim fmla As String = If(gd.@fmla, "")
                If i <= shp.Adjustments.Count AndAlso fmla.StartsWith("val ") Then
                    Dim v As Double = CDbl(fmla.Substring(4))
                    ' An adjustment counts as an angle when its default is beyond ±2 or the shape
                    ' is a pie; PowerPoint knows each preset's angle adjustments, so an angle
                    ' whose default lies within that range is scaled here as a fraction.
                    Dim isAngle As Boolean = Math.Abs(shp.Adjustments(i)) > 2 OrElse shp.AutoShapeType = MsoAutoShapeType.msoShapePie
                    shp.Adjustments(i) = CSng(If(isAngle, v / 60000, v / 100000))
                End If
                i += 1
            Next
        End Sub

        ''' <summary>Explicit fill and outline (a:solidFill with a:srgbClr or a:schemeClr, a:noFill, a:ln/@w).</summary>
        Private Sub ReadFormats(shp As Shape, spPr As XElement)
            If spPr Is Nothing Then Return
            If spPr.Element(A + "noFill") IsNot Nothing Then shp.Fill.Visible = MsoTriState.msoFalse
            Dim solid As XElement = spPr.Element(A + "solidFill")
            If solid IsNot Nothing Then
                shp.Fill.Visible = MsoTriState.msoTrue
                ReadColor(shp.Fill.ForeColor, solid)
            End If
            Dim ln As XElement = spPr.Element(A + "ln")
            If ln IsNot Nothing Then
                If ln.@w IsNot Nothing Then shp.Line.Weight = CSng(ln.@w) / EmuPerPoint
                If ln.Element(A + "noFill") IsNot Nothing Then shp.Line.Visible = MsoTriState.msoFalse
                Dim lineFill As XElement = ln.Element(A + "solidFill")
                If lineFill IsNot Nothing Then
                    shp.Line.Visible = MsoTriState.msoTrue
                    ReadColor(shp.Line.ForeColor, lineFill)
                End If
                Dim dash As String = ln.Element(A + "prstDash")?.@val
                ' Every dash preset other than solid becomes msoLineDash; PowerPoint keeps the
                ' specific style (dots, long dashes and so on).
                If dash IsNot Nothing AndAlso dash <> "solid" Then shp.Line.DashStyle = MsoLineDashStyle.msoLineDash
            End If
        End Sub

        Private Sub ReadColor(color As ColorFormat, fill As XElement)
            Dim srgb As XElement = fill.Element(A + "srgbClr")
            If srgb IsNot Nothing Then
                color.RGB = OfficeTheme.FromRrggbb(Convert.ToInt32(srgb.@val, 16))
                Return
            End If
            Dim scheme As XElement = fill.Element(A + "schemeClr")
            If scheme Is Nothing Then Return
            ' Only these scheme names set a theme colour; others such as accent5, accent6, bg2 or
            ' hlink, and colour modifiers inside a:schemeClr, leave the colour unchanged, unlike
            ' PowerPoint.
            Select Case scheme.@val
                Case "tx1" : color.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorText1
                Case "bg1" : color.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
                Case "tx2" : color.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorText2
                Case "accent1" : color.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                Case "accent2" : color.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent2
                Case "accent3" : color.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent3
                Case "accent4" : color.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent4
            End Select
        End Sub

        ''' <summary>The paragraphs (a:p) of a text body, with their runs, levels (a:pPr/@lvl) and bold runs.</summary>
        Private Sub ReadText(shp As Shape, txBody As XElement)
            If txBody Is Nothing Then Return
            Dim paras As New List(Of String)
            Dim levels As New List(Of Integer)
            Dim bold As New List(Of Tuple(Of Integer, Integer))
            Dim pos As Integer = 1
            For Each p As XElement In txBody.Elements(A + "p")
                Dim text As New System.Text.StringBuilder()
                For Each run As XElement In p.Elements()
                    Dim piece As String = Nothing
                    Select Case run.Name.LocalName
                        Case "r", "fld" : piece = If(run.Element(A + "t")?.Value, "")
                        Case "br" : piece = ChrW(11)
                    End Select
                    If piece Is Nothing Then Continue For
                    ' Only bold is read from run properties; size, italic, colour and language are
                    ' not, while PowerPoint loads them all.
                    If run.Element(A + "rPr")?.@b = "1" AndAlso piece.Length > 0 Then bold.Add(Tuple.Create(pos + text.Length, piece.Length))
                    text.Append(piece)
                Next
                paras.Add(text.ToString())
                levels.Add(If(p.Element(A + "pPr")?.@lvl Is Nothing, 0, CInt(p.Element(A + "pPr").@lvl)))
                pos += text.Length + 1
            Next
            If paras.Count = 0 Then Return
            Dim range As TextRange2 = shp.TextFrame2.TextRange
            range.Text = String.Join(vbCr, paras)
            For i As Integer = 0 To paras.Count - 1
                If levels(i) > 0 Then range.Paragraphs(i + 1).ParagraphFormat.IndentLevel = levels(i) + 1
            Next
            For Each b As Tuple(Of Integer, Integer) In bold
                range.Characters(b.Item1, b.Item2).Font.Bold = MsoTriState.msoTrue
            Next
        End Sub
    End Module

End Namespace
