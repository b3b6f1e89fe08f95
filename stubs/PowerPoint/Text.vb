' Stand-in for the text part of PowerPoint's object model (Microsoft.Office.Interop.PowerPoint:
' TextFrame, TextRange, ParagraphFormat, Font) and of Office's shared text types (Microsoft.Office.Core:
' TextFrame2, TextRange2, ParagraphFormat2, BulletFormat2, Font2, FillFormat, ColorFormat).
' A shape's text is held in memory as paragraphs separated by vbCr, each character with its own font and
' each paragraph with its own format; ranges are live views over that text. No renderer: shape-to-fit
' sizing is an approximation from the paragraph count and the font sizes.

Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.PowerPoint

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>The font of one character (or of text typed after the end).</summary>
    Friend Class CharFormat
        Friend Bold As MsoTriState = MsoTriState.msoFalse
        Friend Italic As MsoTriState = MsoTriState.msoFalse
        Friend UnderlineStyle As MsoTextUnderlineType = MsoTextUnderlineType.msoNoUnderline
        Friend Name As String = "+mn-lt"
        Friend Size As Single = 18
        Friend Rgb As Integer = 0
        Friend ThemeColor As MsoThemeColorIndex = CType(0, MsoThemeColorIndex)
        Friend Transparency As Single = 0
        Friend LanguageID As MsoLanguageID = MsoLanguageID.msoLanguageIDEnglishUS

        ''' <summary>A copy with the same values.</summary>
        Friend Function Clone() As CharFormat
            Return DirectCast(MemberwiseClone(), CharFormat)
        End Function
    End Class

    ''' <summary>The format of one paragraph, its bullet included.</summary>
    Friend Class ParaFormat
        Friend IndentLevel As Integer = 1
        Friend Alignment As MsoParagraphAlignment = MsoParagraphAlignment.msoAlignLeft
        Friend FirstLineIndent As Single = 0
        Friend LeftIndent As Single = 0
        Friend SpaceBefore As Single = 0
        Friend SpaceAfter As Single = 0
        Friend LineRuleBefore As MsoTriState = MsoTriState.msoFalse
        Friend LineRuleAfter As MsoTriState = MsoTriState.msoFalse
        Friend BulletVisible As MsoTriState = MsoTriState.msoFalse
        Friend BulletCharacter As Integer = 8226
        Friend BulletRelativeSize As Single = 1
        Friend BulletUseTextColor As MsoTriState = MsoTriState.msoTrue
        Friend BulletUseTextFont As MsoTriState = MsoTriState.msoTrue
        Friend BulletStyle As MsoNumberedBulletStyle = MsoNumberedBulletStyle.msoBulletAlphaLCPeriod

        ''' <summary>A copy with the same values.</summary>
        Friend Function Clone() As ParaFormat
            Return DirectCast(MemberwiseClone(), ParaFormat)
        End Function
    End Class

    ''' <summary>
    ''' The text of a shape: the characters (paragraphs separated by vbCr), one font per character, one
    ''' format per paragraph, the font of text added at the end, and the text frame's settings.
    ''' </summary>
    Friend Class TextBody
        Private mText As String = ""
        ''' <summary>One font per character of the text.</summary>
        Friend Chars As New List(Of CharFormat)
        ''' <summary>One format per paragraph (count of vbCr + 1).</summary>
        Friend Paras As New List(Of ParaFormat) From {New ParaFormat()}
        ''' <summary>The font that text added to an empty body takes.</summary>
        Friend EndFormat As New CharFormat()

        Friend AutoSize As MsoAutoSize = MsoAutoSize.msoAutoSizeNone
        Friend WordWrap As MsoTriState = MsoTriState.msoTrue
        Friend VerticalAnchor As MsoVerticalAnchor = MsoVerticalAnchor.msoAnchorTop
        Friend HorizontalAnchor As MsoHorizontalAnchor = MsoHorizontalAnchor.msoAnchorNone
        Friend MarginLeft As Single = 7.2F
        Friend MarginTop As Single = 3.6F
        Friend MarginRight As Single = 7.2F
        Friend MarginBottom As Single = 3.6F

        ''' <summary>An empty body with the default settings.</summary>
        Friend Sub New()
        End Sub

        ''' <summary>The whole text; setting it replaces all of it (vbCrLf and vbLf become vbCr).</summary>
        Friend Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                Replace(0, mText.Length, value)
            End Set
        End Property

        ''' <summary>A deep copy: text, fonts, paragraph formats and frame settings.</summary>
        Friend Function Clone() As TextBody
            Dim copy As TextBody = DirectCast(MemberwiseClone(), TextBody)
            copy.Chars = Chars.Select(Function(c) c.Clone()).ToList()
            copy.Paras = Paras.Select(Function(p) p.Clone()).ToList()
            copy.EndFormat = EndFormat.Clone()
            Return copy
        End Function

        ''' <summary>Index (0-based) of the paragraph that holds the character at pos (0-based).</summary>
        Friend Function ParagraphOf(pos As Integer) As Integer
            Dim n As Integer = 0
            For i As Integer = 0 To Math.Min(pos, mText.Length) - 1
                If mText(i) = vbCr Then n += 1
            Next
            Return n
        End Function

        ''' <summary>Position (0-based) of the first character of paragraph p.</summary>
        Friend Function ParagraphStart(p As Integer) As Integer
            Dim pos As Integer = 0
            For i As Integer = 1 To p
                pos = mText.IndexOf(vbCr, pos) + 1
            Next
            Return pos
        End Function

        ''' <summary>Position (0-based) just after paragraph p, its vbCr included.</summary>
        Friend Function ParagraphEnd(p As Integer) As Integer
            Dim cr As Integer = mText.IndexOf(vbCr, ParagraphStart(p))
            Return If(cr < 0, mText.Length, cr + 1)
        End Function

        ''' <summary>The font that text inserted at pos (replacing length characters) takes.</summary>
        Friend Function TemplateAt(pos As Integer, length As Integer) As CharFormat
            If length > 0 Then Return Chars(pos)
            If pos > 0 Then Return Chars(pos - 1)
            If Chars.Count > 0 Then Return Chars(0)
            Return EndFormat
        End Function

        ''' <summary>
        ''' Replaces length characters at pos (0-based) with newText. The new characters take the font
        ''' of the text they replace or follow, new paragraphs the format of the paragraph they split;
        ''' with a fragment (pasted text), they take the fragment's fonts and paragraph formats.
        ''' Returns the length of the inserted text.
        ''' </summary>
        Friend Function Replace(pos As Integer, length As Integer, newText As String, Optional fragment As TextBody = Nothing) As Integer
            newText = If(newText, "").Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
            Dim template As CharFormat = TemplateAt(pos, length)
            Dim p As Integer = ParagraphOf(pos)
            Dim removedCr As Integer = mText.Substring(pos, length).Count(Function(c) c = vbCr)
            Dim insertedCr As Integer = newText.Count(Function(c) c = vbCr)
            Paras.RemoveRange(p + 1, removedCr)
            For i As Integer = 1 To insertedCr
                Paras.Insert(p + i, Paras(p).Clone())
            Next
            Chars.RemoveRange(pos, length)
            Chars.InsertRange(pos, Enumerable.Range(0, newText.Length).Select(
                Function(i) If(fragment Is Nothing, template, fragment.Chars(i)).Clone()))
            mText = mText.Remove(pos, length).Insert(pos, newText)
            If fragment IsNot Nothing Then
                For i As Integer = 0 To insertedCr
                    Paras(p + i) = fragment.Paras(i).Clone()
                Next
            End If
            If mText.Length = 0 Then EndFormat = template.Clone()
            Return newText.Length
        End Function

        ''' <summary>A body holding a copy of length characters at pos, with their paragraphs' formats.</summary>
        Friend Function Slice(pos As Integer, length As Integer) As TextBody
            Dim part As New TextBody()
            part.mText = mText.Substring(pos, length)
            part.Chars = Chars.GetRange(pos, length).Select(Function(c) c.Clone()).ToList()
            Dim p As Integer = ParagraphOf(pos)
            part.Paras = Paras.GetRange(p, part.mText.Count(Function(c) c = vbCr) + 1).Select(Function(f) f.Clone()).ToList()
            part.EndFormat = TemplateAt(pos + length, 0).Clone()
            Return part
        End Function

        ''' <summary>
        ''' With shape-to-fit, sets the owner's height: margins plus one line per paragraph, 1.2 times the
        ''' paragraph's largest font size.
        ''' </summary>
        Friend Sub Fit(owner As Shape)
            If AutoSize <> MsoAutoSize.msoAutoSizeShapeToFitText Then Exit Sub
            Dim height As Single = MarginTop + MarginBottom
            For p As Integer = 0 To Paras.Count - 1
                Dim first As Integer = ParagraphStart(p)
                Dim last As Integer = ParagraphEnd(p)
                Dim size As Single = If(last > first, Chars.GetRange(first, last - first).Max(Function(c) c.Size), EndFormat.Size)
                height += 1.2F * size
            Next
            owner.Height = height
        End Sub
    End Class

    ''' <summary>
    ''' A live view over part of a shape's text: its start (1-based), its length (-1 = to the end) and
    ''' what its items are (paragraphs, or characters). Shared by TextRange and TextRange2.
    ''' </summary>
    Friend Class TextSpan
        Private ReadOnly mOwner As Shape
        Private ReadOnly mStart As Integer
        Private mLength As Integer
        Private ReadOnly mByCharacter As Boolean

        Friend Sub New(owner As Shape, start As Integer, length As Integer, byCharacter As Boolean)
            mOwner = owner
            mStart = start
            mLength = length
            mByCharacter = byCharacter
        End Sub

        Friend ReadOnly Property Body As TextBody
            Get
                Return mOwner.Body
            End Get
        End Property

        ''' <summary>First character, 0-based, within the live text.</summary>
        Friend ReadOnly Property First As Integer
            Get
                Return Math.Min(Math.Max(mStart - 1, 0), Body.Text.Length)
            End Get
        End Property

        ''' <summary>Position just after the last character, 0-based.</summary>
        Friend ReadOnly Property Last As Integer
            Get
                If mLength < 0 Then Return Body.Text.Length
                Return Math.Min(First + mLength, Body.Text.Length)
            End Get
        End Property

        Friend Property Text As String
            Get
                Return Body.Text.Substring(First, Last - First)
            End Get
            Set(value As String)
                Dim n As Integer = Body.Replace(First, Last - First, value)
                If mLength >= 0 Then mLength = n
                Body.Fit(mOwner)
            End Set
        End Property

        ''' <summary>Indexes (0-based) of the paragraphs the span touches; none when the text is empty.</summary>
        Friend Function ParagraphIndexes() As List(Of Integer)
            Dim result As New List(Of Integer)
            If Body.Text.Length = 0 Then Return result
            Dim p1 As Integer = Body.ParagraphOf(First)
            Dim p2 As Integer = p1
            If mLength < 0 Then
                p2 = Body.Paras.Count - 1
            ElseIf Last > First Then
                p2 = Body.ParagraphOf(Last - 1)
            End If
            For p As Integer = p1 To p2
                result.Add(p)
            Next
            Return result
        End Function

        ''' <summary>The span of whole paragraphs p1 to p2 (0-based).</summary>
        Private Function ParagraphSpan(p1 As Integer, p2 As Integer) As TextSpan
            Dim pos As Integer = Body.ParagraphStart(p1)
            Dim length As Integer = If(p2 = Body.Paras.Count - 1, -1, Body.ParagraphEnd(p2) - pos)
            Return New TextSpan(mOwner, pos + 1, length, False)
        End Function

        ''' <summary>Number of items: characters, or paragraphs.</summary>
        Friend ReadOnly Property Count As Integer
            Get
                If mByCharacter Then Return Last - First
                Return ParagraphIndexes().Count
            End Get
        End Property

        ''' <summary>Item index (1-based): a character, or a whole paragraph.</summary>
        Friend Function Item(index As Integer) As TextSpan
            If mByCharacter Then Return New TextSpan(mOwner, First + index, 1, True)
            Dim p As Integer = ParagraphIndexes()(index - 1)
            Return ParagraphSpan(p, p)
        End Function

        ''' <summary>Every item, as spans.</summary>
        Friend Function Items() As List(Of TextSpan)
            Return Enumerable.Range(1, Count).Select(Function(i) Item(i)).ToList()
        End Function

        ''' <summary>
        ''' Paragraphs start to start + length - 1 (1-based) among those the span touches; no start: all;
        ''' no length: one.
        ''' </summary>
        Friend Function Paragraphs(start As Integer, length As Integer) As TextSpan
            Dim list As List(Of Integer) = ParagraphIndexes()
            If start = -1 Then
                If list.Count = 0 Then Return New TextSpan(mOwner, First + 1, 0, False)
                Return ParagraphSpan(list(0), list(list.Count - 1))
            End If
            Dim n As Integer = If(length < 0, 1, length)
            If start < 1 OrElse start > list.Count OrElse n < 1 Then Return New TextSpan(mOwner, Last + 1, 0, False)
            Return ParagraphSpan(list(start - 1), list(Math.Min(start + n - 1, list.Count) - 1))
        End Function

        ''' <summary>
        ''' Characters start to start + length - 1 (1-based) of the span; no start: all; no length: one.
        ''' </summary>
        Friend Function Characters(start As Integer, length As Integer) As TextSpan
            If start = -1 Then Return New TextSpan(mOwner, First + 1, If(mLength < 0, -1, Last - First), True)
            Dim pos As Integer = Math.Min(First + Math.Max(start, 1) - 1, Last)
            Dim n As Integer = If(length < 0, 1, length)
            Return New TextSpan(mOwner, pos + 1, Math.Min(pos + n, Last) - pos, True)
        End Function

        ''' <summary>Appends text after the span; returns the span of the new text.</summary>
        Friend Function InsertAfter(newText As String) As TextSpan
            Dim pos As Integer = Last
            Dim n As Integer = Body.Replace(pos, 0, newText)
            Body.Fit(mOwner)
            Return New TextSpan(mOwner, pos + 1, n, False)
        End Function

        ''' <summary>Puts a copy of the span's text, with its formats, on the Application's clipboard.</summary>
        Friend Sub Copy()
            mOwner.Application.Clipboard = Body.Slice(First, Last - First)
        End Sub

        ''' <summary>Replaces the span with the text on the Application's clipboard; returns the pasted span.</summary>
        Friend Function Paste() As TextSpan
            Dim fragment As TextBody = TryCast(mOwner.Application.Clipboard, TextBody)
            If fragment Is Nothing Then Return New TextSpan(mOwner, First + 1, 0, False)
            Dim pos As Integer = First
            Dim n As Integer = Body.Replace(pos, Last - pos, fragment.Text, fragment)
            If mLength >= 0 Then mLength = n
            Body.Fit(mOwner)
            Return New TextSpan(mOwner, pos + 1, n, False)
        End Function

        ''' <summary>
        ''' The fonts to read: the span's characters other than paragraph marks (all of them if it has
        ''' nothing else), or the font text inserted here would take.
        ''' </summary>
        Private Function ReadChars() As List(Of CharFormat)
            Dim pos As Integer = First
            Dim list As New List(Of CharFormat)
            For i As Integer = pos To Last - 1
                If Body.Text(i) <> vbCr Then list.Add(Body.Chars(i))
            Next
            If list.Count = 0 AndAlso Last > pos Then list.AddRange(Body.Chars.GetRange(pos, Last - pos))
            If list.Count = 0 Then list.Add(Body.TemplateAt(pos, 0))
            Return list
        End Function

        ''' <summary>The fonts to write: the span's characters, and the end font when it reaches the end.</summary>
        Private Function WriteChars() As List(Of CharFormat)
            Dim list As List(Of CharFormat) = Body.Chars.GetRange(First, Last - First)
            If Last = Body.Text.Length Then list.Add(Body.EndFormat)
            Return list
        End Function

        ''' <summary>The formats of the paragraphs the span touches (at least the one it stands in).</summary>
        Private Function FormatParagraphs() As List(Of ParaFormat)
            If Body.Text.Length = 0 Then Return New List(Of ParaFormat) From {Body.Paras(0)}
            Return ParagraphIndexes().Select(Function(p) Body.Paras(p)).ToList()
        End Function

        ''' <summary>A font value read over the span: the first character's, or mixed when they differ.</summary>
        Friend Function ReadFont(Of T)(getter As Func(Of CharFormat, T), mixed As T) As T
            Dim values = ReadChars().Select(getter).Distinct().ToList()
            Return If(values.Count = 1, values(0), mixed)
        End Function

        ''' <summary>A font value read over the span: the first character's.</summary>
        Friend Function ReadFont(Of T)(getter As Func(Of CharFormat, T)) As T
            Return getter(ReadChars()(0))
        End Function

        ''' <summary>Sets a font value on every character of the span.</summary>
        Friend Sub WriteFont(setter As Action(Of CharFormat))
            WriteChars().ForEach(setter)
            Body.Fit(mOwner)
        End Sub

        ''' <summary>A paragraph value read over the span: the first paragraph's, or mixed when they differ.</summary>
        Friend Function ReadParagraph(Of T)(getter As Func(Of ParaFormat, T), mixed As T) As T
            Dim values = FormatParagraphs().Select(getter).Distinct().ToList()
            Return If(values.Count = 1, values(0), mixed)
        End Function

        ''' <summary>A paragraph value read over the span: the first paragraph's.</summary>
        Friend Function ReadParagraph(Of T)(getter As Func(Of ParaFormat, T)) As T
            Return getter(FormatParagraphs()(0))
        End Function

        ''' <summary>Sets a paragraph value on every paragraph the span touches.</summary>
        Friend Sub WriteParagraph(setter As Action(Of ParaFormat))
            FormatParagraphs().ForEach(setter)
        End Sub
    End Class

    ''' <summary>A shape's text frame (PowerPoint's own).</summary>
    Public Class TextFrame
        Private ReadOnly mOwner As Shape

        Friend Sub New(owner As Shape)
            mOwner = owner
        End Sub

        ''' <summary>All the text.</summary>
        Public ReadOnly Property TextRange As TextRange
            Get
                Return New TextRange(New TextSpan(mOwner, 1, -1, False))
            End Get
        End Property

        ''' <summary>msoTrue when the frame holds any character.</summary>
        Public ReadOnly Property HasText As MsoTriState
            Get
                Return If(mOwner.Body.Text.Length > 0, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' What PowerPoint's TextRange and Office's TextRange2 share: a live view over part of a shape's
    ''' text (its span), its text, its paragraphs or characters as ranges of the same kind, and their
    ''' language. For Each gives its paragraphs, or the characters of a Characters range.
    ''' </summary>
    Public MustInherit Class TextRangeBase(Of TRange)
        Implements IEnumerable

        Friend ReadOnly mSpan As TextSpan

        Friend Sub New(span As TextSpan)
            mSpan = span
        End Sub

        ''' <summary>A range of this kind over the span.</summary>
        Friend MustOverride Function Over(span As TextSpan) As TRange

        ''' <summary>The range's text; setting it replaces the range.</summary>
        Public Property Text As String
            Get
                Return mSpan.Text
            End Get
            Set(value As String)
                mSpan.Text = value
            End Set
        End Property

        ''' <summary>Whole paragraphs of the range: all, the Start-th, or Length of them from the Start-th.</summary>
        Public Function Paragraphs(Optional Start As Integer = -1, Optional Length As Integer = -1) As TRange
            Return Over(mSpan.Paragraphs(Start, Length))
        End Function

        ''' <summary>Characters of the range: all, the Start-th, or Length of them from the Start-th.</summary>
        Public Function Characters(Optional Start As Integer = -1, Optional Length As Integer = -1) As TRange
            Return Over(mSpan.Characters(Start, Length))
        End Function

        ''' <summary>Number of items: characters for a Characters range, paragraphs otherwise.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Return mSpan.Count
            End Get
        End Property

        ''' <summary>The proofing language of the characters; mixed (-2) when they differ.</summary>
        Public Property LanguageID As MsoLanguageID
            Get
                Return mSpan.ReadFont(Function(c) c.LanguageID, MsoLanguageID.msoLanguageIDMixed)
            End Get
            Set(value As MsoLanguageID)
                mSpan.WriteFont(Sub(c) c.LanguageID = value)
            End Set
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mSpan.Items().Select(Function(s) Over(s)).GetEnumerator()
        End Function
    End Class

    ''' <summary>A range of a shape's text (PowerPoint's own).</summary>
    Public Class TextRange
        Inherits TextRangeBase(Of TextRange)

        Friend Sub New(span As TextSpan)
            MyBase.New(span)
        End Sub

        Friend Overrides Function Over(span As TextSpan) As TextRange
            Return New TextRange(span)
        End Function

        ''' <summary>The indent level (1 to 5) of the range's first paragraph.</summary>
        Public ReadOnly Property IndentLevel As Integer
            Get
                Return mSpan.ReadParagraph(Function(p) p.IndentLevel)
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(mSpan)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(mSpan)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The paragraph spacing that PowerPoint's ParagraphFormat and Office's ParagraphFormat2 share:
    ''' read from a range's first paragraph, written to all of them.
    ''' </summary>
    Public MustInherit Class ParagraphSpacing
        Friend ReadOnly mSpan As TextSpan

        Friend Sub New(span As TextSpan)
            mSpan = span
        End Sub

        Public Property SpaceBefore As Single
            Get
                Return mSpan.ReadParagraph(Function(p) p.SpaceBefore)
            End Get
            Set(value As Single)
                mSpan.WriteParagraph(Sub(p) p.SpaceBefore = value)
            End Set
        End Property

        Public Property SpaceAfter As Single
            Get
                Return mSpan.ReadParagraph(Function(p) p.SpaceAfter)
            End Get
            Set(value As Single)
                mSpan.WriteParagraph(Sub(p) p.SpaceAfter = value)
            End Set
        End Property

        Public Property LineRuleBefore As MsoTriState
            Get
                Return mSpan.ReadParagraph(Function(p) p.LineRuleBefore, MsoTriState.msoTriStateMixed)
            End Get
            Set(value As MsoTriState)
                mSpan.WriteParagraph(Sub(p) p.LineRuleBefore = value)
            End Set
        End Property

        Public Property LineRuleAfter As MsoTriState
            Get
                Return mSpan.ReadParagraph(Function(p) p.LineRuleAfter, MsoTriState.msoTriStateMixed)
            End Get
            Set(value As MsoTriState)
                mSpan.WriteParagraph(Sub(p) p.LineRuleAfter = value)
            End Set
        End Property
    End Class

    ''' <summary>Paragraph spacing of a PowerPoint text range.</summary>
    Public Class ParagraphFormat
        Inherits ParagraphSpacing

        Friend Sub New(span As TextSpan)
            MyBase.New(span)
        End Sub
    End Class

    ''' <summary>The font of a PowerPoint text range.</summary>
    Public Class Font
        Private ReadOnly mSpan As TextSpan

        Friend Sub New(span As TextSpan)
            mSpan = span
        End Sub

        ''' <summary>msoTrue, msoFalse, or msoTriStateMixed when the characters differ.</summary>
        Public ReadOnly Property Bold As MsoTriState
            Get
                Return mSpan.ReadFont(Function(c) c.Bold, MsoTriState.msoTriStateMixed)
            End Get
        End Property

        ''' <summary>The text colour; setting its RGB recolours every character of the range.</summary>
        Public ReadOnly Property Color As ColorFormat
            Get
                Return New ColorFormat(Function() mSpan.ReadFont(Function(c) c.Rgb),
                                       Sub(value) mSpan.WriteFont(Sub(c)
                                                                      c.Rgb = value
                                                                      c.ThemeColor = CType(0, MsoThemeColorIndex)
                                                                  End Sub))
            End Get
        End Property
    End Class

End Namespace

Namespace Microsoft.Office.Core

    ''' <summary>A shape's text frame (Office's): the text, its autosize, wrap, anchors and margins.</summary>
    Public Class TextFrame2
        Private ReadOnly mOwner As Shape

        Friend Sub New(owner As Shape)
            mOwner = owner
        End Sub

        Private ReadOnly Property Body As TextBody
            Get
                Return mOwner.Body
            End Get
        End Property

        ''' <summary>All the text.</summary>
        Public ReadOnly Property TextRange As TextRange2
            Get
                Return New TextRange2(New TextSpan(mOwner, 1, -1, False))
            End Get
        End Property

        ''' <summary>msoTrue when the frame holds any character.</summary>
        Public ReadOnly Property HasText As MsoTriState
            Get
                Return If(Body.Text.Length > 0, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        ''' <summary>Shape-to-fit sets the shape's height from its text (an approximation).</summary>
        Public Property AutoSize As MsoAutoSize
            Get
                Return Body.AutoSize
            End Get
            Set(value As MsoAutoSize)
                Body.AutoSize = value
                Body.Fit(mOwner)
            End Set
        End Property

        Public Property WordWrap As MsoTriState
            Get
                Return Body.WordWrap
            End Get
            Set(value As MsoTriState)
                Body.WordWrap = value
            End Set
        End Property

        Public Property VerticalAnchor As MsoVerticalAnchor
            Get
                Return Body.VerticalAnchor
            End Get
            Set(value As MsoVerticalAnchor)
                Body.VerticalAnchor = value
            End Set
        End Property

        Public Property HorizontalAnchor As MsoHorizontalAnchor
            Get
                Return Body.HorizontalAnchor
            End Get
            Set(value As MsoHorizontalAnchor)
                Body.HorizontalAnchor = value
            End Set
        End Property

        Public Property MarginLeft As Single
            Get
                Return Body.MarginLeft
            End Get
            Set(value As Single)
                Body.MarginLeft = value
            End Set
        End Property

        Public Property MarginTop As Single
            Get
                Return Body.MarginTop
            End Get
            Set(value As Single)
                Body.MarginTop = value
                Body.Fit(mOwner)
            End Set
        End Property

        Public Property MarginRight As Single
            Get
                Return Body.MarginRight
            End Get
            Set(value As Single)
                Body.MarginRight = value
            End Set
        End Property

        Public Property MarginBottom As Single
            Get
                Return Body.MarginBottom
            End Get
            Set(value As Single)
                Body.MarginBottom = value
                Body.Fit(mOwner)
            End Set
        End Property
    End Class

    ''' <summary>A range of a shape's text (Office's).</summary>
    Public Class TextRange2
        Inherits TextRangeBase(Of TextRange2)

        Friend Sub New(span As TextSpan)
            MyBase.New(span)
        End Sub

        Friend Overrides Function Over(span As TextSpan) As TextRange2
            Return New TextRange2(span)
        End Function

        ''' <summary>Number of characters.</summary>
        Public ReadOnly Property Length As Integer
            Get
                Return mSpan.Last - mSpan.First
            End Get
        End Property

        ''' <summary>Item Index (1-based): a character of a Characters range, a paragraph otherwise.</summary>
        Public Function Item(Index As Integer) As TextRange2
            Return New TextRange2(mSpan.Item(Index))
        End Function

        Public ReadOnly Property ParagraphFormat As ParagraphFormat2
            Get
                Return New ParagraphFormat2(mSpan)
            End Get
        End Property

        Public ReadOnly Property Font As Font2
            Get
                Return New Font2(mSpan)
            End Get
        End Property

        ''' <summary>Copies the range, with its formats, to the Application's clipboard.</summary>
        Public Sub Copy()
            mSpan.Copy()
        End Sub

        ''' <summary>Replaces the range with the clipboard's text; returns the pasted range.</summary>
        Public Function Paste() As TextRange2
            Return New TextRange2(mSpan.Paste())
        End Function

        ''' <summary>Appends NewText after the range (vbCrLf starts a paragraph); returns the new text's range.</summary>
        Public Function InsertAfter(NewText As String) As TextRange2
            Return New TextRange2(mSpan.InsertAfter(NewText))
        End Function
    End Class

    ''' <summary>The paragraph format of a range: read from its first paragraph, written to all of them.</summary>
    Public Class ParagraphFormat2
        Inherits ParagraphSpacing

        Friend Sub New(span As TextSpan)
            MyBase.New(span)
        End Sub

        ''' <summary>Alignment; mixed (-2) when the paragraphs differ.</summary>
        Public Property Alignment As MsoParagraphAlignment
            Get
                Return mSpan.ReadParagraph(Function(p) p.Alignment, CType(-2, MsoParagraphAlignment))
            End Get
            Set(value As MsoParagraphAlignment)
                mSpan.WriteParagraph(Sub(p) p.Alignment = value)
            End Set
        End Property

        Public ReadOnly Property Bullet As BulletFormat2
            Get
                Return New BulletFormat2(mSpan)
            End Get
        End Property

        Public Property IndentLevel As Integer
            Get
                Return mSpan.ReadParagraph(Function(p) p.IndentLevel)
            End Get
            Set(value As Integer)
                mSpan.WriteParagraph(Sub(p) p.IndentLevel = value)
            End Set
        End Property

        Public Property FirstLineIndent As Single
            Get
                Return mSpan.ReadParagraph(Function(p) p.FirstLineIndent)
            End Get
            Set(value As Single)
                mSpan.WriteParagraph(Sub(p) p.FirstLineIndent = value)
            End Set
        End Property

        Public Property LeftIndent As Single
            Get
                Return mSpan.ReadParagraph(Function(p) p.LeftIndent)
            End Get
            Set(value As Single)
                mSpan.WriteParagraph(Sub(p) p.LeftIndent = value)
            End Set
        End Property
    End Class

    ''' <summary>The bullet of a range's paragraphs.</summary>
    Public Class BulletFormat2
        Private ReadOnly mSpan As TextSpan

        Friend Sub New(span As TextSpan)
            mSpan = span
        End Sub

        ''' <summary>msoBulletNone when the bullet is not visible, an unnumbered bullet otherwise.</summary>
        Public ReadOnly Property Type As MsoBulletType
            Get
                Return mSpan.ReadParagraph(Function(p) If(p.BulletVisible = MsoTriState.msoFalse, MsoBulletType.msoBulletNone, MsoBulletType.msoBulletUnnumbered))
            End Get
        End Property

        ''' <summary>msoTrue, msoFalse, or msoTriStateMixed when the paragraphs differ.</summary>
        Public Property Visible As MsoTriState
            Get
                Return mSpan.ReadParagraph(Function(p) p.BulletVisible, MsoTriState.msoTriStateMixed)
            End Get
            Set(value As MsoTriState)
                mSpan.WriteParagraph(Sub(p) p.BulletVisible = If(value = MsoTriState.msoFalse, MsoTriState.msoFalse, MsoTriState.msoTrue))
            End Set
        End Property

        Public Property UseTextColor As MsoTriState
            Get
                Return mSpan.ReadParagraph(Function(p) p.BulletUseTextColor, MsoTriState.msoTriStateMixed)
            End Get
            Set(value As MsoTriState)
                mSpan.WriteParagraph(Sub(p) p.BulletUseTextColor = value)
            End Set
        End Property

        Public Property UseTextFont As MsoTriState
            Get
                Return mSpan.ReadParagraph(Function(p) p.BulletUseTextFont, MsoTriState.msoTriStateMixed)
            End Get
            Set(value As MsoTriState)
                mSpan.WriteParagraph(Sub(p) p.BulletUseTextFont = value)
            End Set
        End Property

        Public Property RelativeSize As Single
            Get
                Return mSpan.ReadParagraph(Function(p) p.BulletRelativeSize)
            End Get
            Set(value As Single)
                mSpan.WriteParagraph(Sub(p) p.BulletRelativeSize = value)
            End Set
        End Property

        ''' <summary>The bullet's character code.</summary>
        Public Property Character As Integer
            Get
                Return mSpan.ReadParagraph(Function(p) p.BulletCharacter)
            End Get
            Set(value As Integer)
                mSpan.WriteParagraph(Sub(p) p.BulletCharacter = value)
            End Set
        End Property

        Public Property Style As MsoNumberedBulletStyle
            Get
                Return mSpan.ReadParagraph(Function(p) p.BulletStyle)
            End Get
            Set(value As MsoNumberedBulletStyle)
                mSpan.WriteParagraph(Sub(p) p.BulletStyle = value)
            End Set
        End Property
    End Class

    ''' <summary>The font of a range: read from its characters (mixed where they differ), written to all.</summary>
    Public Class Font2
        Private ReadOnly mSpan As TextSpan

        Friend Sub New(span As TextSpan)
            mSpan = span
        End Sub

        Public Property Bold As MsoTriState
            Get
                Return mSpan.ReadFont(Function(c) c.Bold, MsoTriState.msoTriStateMixed)
            End Get
            Set(value As MsoTriState)
                mSpan.WriteFont(Sub(c) c.Bold = If(value = MsoTriState.msoFalse, MsoTriState.msoFalse, MsoTriState.msoTrue))
            End Set
        End Property

        Public Property Italic As MsoTriState
            Get
                Return mSpan.ReadFont(Function(c) c.Italic, MsoTriState.msoTriStateMixed)
            End Get
            Set(value As MsoTriState)
                mSpan.WriteFont(Sub(c) c.Italic = If(value = MsoTriState.msoFalse, MsoTriState.msoFalse, MsoTriState.msoTrue))
            End Set
        End Property

        ''' <summary>Underline; mixed (-2) when the characters differ.</summary>
        Public Property UnderlineStyle As MsoTextUnderlineType
            Get
                Return mSpan.ReadFont(Function(c) c.UnderlineStyle, CType(-2, MsoTextUnderlineType))
            End Get
            Set(value As MsoTextUnderlineType)
                mSpan.WriteFont(Sub(c) c.UnderlineStyle = value)
            End Set
        End Property

        Public Property Name As String
            Get
                Return mSpan.ReadFont(Function(c) c.Name)
            End Get
            Set(value As String)
                mSpan.WriteFont(Sub(c) c.Name = value)
            End Set
        End Property

        ''' <summary>Size in points (the first character's when they differ).</summary>
        Public Property Size As Single
            Get
                Return mSpan.ReadFont(Function(c) c.Size)
            End Get
            Set(value As Single)
                mSpan.WriteFont(Sub(c) c.Size = value)
            End Set
        End Property

        ''' <summary>The fill of the characters: their colour and transparency.</summary>
        Public ReadOnly Property Fill As FillFormat
            Get
                Return New FillFormat(mSpan)
            End Get
        End Property
    End Class

    ''' <summary>The fill of a range's characters (Font2.Fill).</summary>
    Public Class FillFormat
        Private ReadOnly mSpan As TextSpan

        Friend Sub New(span As TextSpan)
            mSpan = span
        End Sub

        ''' <summary>The text colour; assigning another range's colour copies it onto this range.</summary>
        Public Property ForeColor As ColorFormat
            Get
                Return New ColorFormat(mSpan)
            End Get
            Set(value As ColorFormat)
                Dim rgb As Integer = value.RGB
                Dim theme As MsoThemeColorIndex = value.ObjectThemeColor
                mSpan.WriteFont(Sub(c)
                                    c.Rgb = rgb
                                    c.ThemeColor = theme
                                End Sub)
            End Set
        End Property

        Public Property Transparency As Single
            Get
                Return mSpan.ReadFont(Function(c) c.Transparency)
            End Get
            Set(value As Single)
                mSpan.WriteFont(Sub(c) c.Transparency = value)
            End Set
        End Property

        ''' <summary>Makes the fill a solid colour, which is the only kind this stand-in keeps.</summary>
        Public Sub Solid()
        End Sub
    End Class

    ''' <summary>The colour of a range's characters (Font2.Fill.ForeColor).</summary>
    Public Class ColorFormat
        Private ReadOnly mSpan As TextSpan

        Friend Sub New(span As TextSpan)
            mSpan = span
        End Sub

        ''' <summary>The colour as RGB (red in the low byte); setting it drops the theme colour.</summary>
        Public Property RGB As Integer
            Get
                Return mSpan.ReadFont(Function(c) c.Rgb)
            End Get
            Set(value As Integer)
                mSpan.WriteFont(Sub(c)
                                    c.Rgb = value
                                    c.ThemeColor = CType(0, MsoThemeColorIndex)
                                End Sub)
            End Set
        End Property

        ''' <summary>The theme colour; setting it also sets RGB from the theme.</summary>
        Public Property ObjectThemeColor As MsoThemeColorIndex
            Get
                Return mSpan.ReadFont(Function(c) c.ThemeColor)
            End Get
            Set(value As MsoThemeColorIndex)
                Dim rgb As Integer = OfficeTheme.Rgb(value)
                mSpan.WriteFont(Sub(c)
                                    c.ThemeColor = value
                                    c.Rgb = rgb
                                End Sub)
            End Set
        End Property
    End Class

End Namespace
