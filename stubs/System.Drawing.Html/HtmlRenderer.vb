' A plain stand-in for the HTML renderer that HtmlPanel uses. It knows only what HtmlPanel calls:
' InitialContainer parses the markup (tags, quoted attributes, entities, HTML whitespace), lays the
' text out wrapped to the width of its bounds, paints it at ScrollOffset and keeps the rectangles of
' its links in LinkRegions; CssValue.GoLink opens a link. There is no CSS engine: each known tag
' gives a fixed look (headings bold and larger, b/strong bold, i/em italic, links blue and
' underlined, list items bulleted and indented, block tags and <br> break lines).

''' <summary>
''' A box of the document. Link boxes (the &lt;a&gt; elements) are the keys of
''' <see cref="InitialContainer.LinkRegions"/>; <see cref="GetAttribute"/> gives their attributes.
''' </summary>
Public Class CssBox

    Private ReadOnly _attributes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _parent As CssBox
    Private _bounds As RectangleF

    Friend Sub New()
    End Sub

    ' A box with its own attributes, or (with a parent) a further line of a link that wraps, which
    ' answers with the attributes of its element.
    Friend Sub New(attributes As Dictionary(Of String, String), parent As CssBox)
        If attributes IsNot Nothing Then
            For Each pair In attributes
                _attributes(pair.Key) = pair.Value
            Next
        End If
        _parent = parent
    End Sub

    Friend ReadOnly Property Bounds As RectangleF
        Get
            Return _bounds
        End Get
    End Property

    ''' <summary>Sets the rectangle the box is laid out in (the panel's client area).</summary>
    Public Sub SetBounds(bounds As Rectangle)
        _bounds = bounds
    End Sub

    ''' <summary>The laid-out size: the width of the bounds and the height of the content.</summary>
    Public Property Size As SizeF

    ''' <summary>Paints the box. A plain box paints nothing; the container paints the document.</summary>
    Public Overridable Sub Paint(g As Graphics)
    End Sub

    ''' <summary>The value of an attribute of the element, or <paramref name="defaultValue"/>.</summary>
    Public Function GetAttribute(name As String, defaultValue As String) As String
        Dim value As String = Nothing
        If name IsNot Nothing AndAlso _attributes.TryGetValue(name, value) Then Return value
        If _parent IsNot Nothing Then Return _parent.GetAttribute(name, defaultValue)
        Return defaultValue
    End Function
End Class

''' <summary>
''' The whole document: parses the markup, measures it against its bounds and paints it.
''' </summary>
Public Class InitialContainer
    Inherits CssBox

    Private Const Padding As Single = 6.0F

    Private Enum ItemKind
        Word        ' Text without a break opportunity inside it
        Space       ' Collapsed white space: a break opportunity
        Cell        ' Gap before a table cell that is not the first of its row
        LineBreak   ' <br>, or a new line inside <pre>
        Block       ' Start or end of a block element
        Bullet      ' Marker of a list item
        Rule        ' <hr>
        WordBreak   ' A break opportunity of no width: <wbr>, or between Chinese or Japanese characters
    End Enum

    ' How a run of text looks; shared by every item of one element.
    Private Class TextStyle
        Public Bold As Boolean
        Public Italic As Boolean
        Public Underline As Boolean
        Public Mono As Boolean
        Public Hidden As Boolean
        Public Pre As Boolean
        Public Scale As Single = 1.0F
        Public Color As Color = Color.Black
        Public Link As CssBox
        Public Face As FontFace     ' Found at layout

        Public Function Copy() As TextStyle
            Dim style = CType(MemberwiseClone(), TextStyle)
            style.Face = Nothing
            Return style
        End Function
    End Class

    ' A font with its measures in pixels at one resolution.
    Private Class FontFace
        Public Font As Font
        Public Dpi As Single = -1.0F
        Public Height As Single
        Public Ascent As Single
        Public ReadOnly Widths As New Dictionary(Of String, Single)(StringComparer.Ordinal)
    End Class

    Private Class Item
        Public Kind As ItemKind
        Public Text As String
        Public Style As TextStyle
        Public Level As Integer     ' List nesting: the indent
        Public Margin As Single     ' Block: space around it, in lines of the base font
    End Class

    ' One piece of painted text (or a rule), in coordinates relative to the content's origin.
    Private Class Fragment
        Public Text As String
        Public Face As FontFace
        Public Color As Color
        Public Link As CssBox
        Public Bounds As RectangleF
        Public IsRule As Boolean
        Public Underline As Boolean
        Public UnderlineY As Single     ' From the top of Bounds
        Public UnderlineRight As Single ' Relative like Bounds; reaches over the space to an underlined neighbour
    End Class

    ' An open element while parsing.
    Private Class OpenElement
        Public Name As String
        Public Style As TextStyle
        Public Level As Integer
        Public Ordered As Boolean
        Public Counter As Integer
        Public Cells As Integer
    End Class

    Private Shared ReadOnly BlockTags As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "p", "div", "h1", "h2", "h3", "h4", "h5", "h6", "ul", "ol", "li", "table", "tr", "blockquote",
        "pre", "dl", "dt", "dd", "center", "address", "section", "article", "header", "footer", "nav",
        "form", "fieldset", "caption", "thead", "tbody", "tfoot", "body", "html", "main", "aside", "figure"}

    Private Shared ReadOnly VoidTags As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "br", "hr", "img", "meta", "link", "input", "col", "area", "base", "wbr", "param", "source", "embed"}

    Private Shared ReadOnly RawTextTags As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "script", "style", "title", "textarea"}

    Private Shared ReadOnly HeadingScale As Single() = {2.0F, 1.5F, 1.17F, 1.0F, 0.83F, 0.75F}

    Private ReadOnly _items As New List(Of Item)
    Private ReadOnly _fragments As New List(Of Fragment)
    Private ReadOnly _linkPieces As New List(Of KeyValuePair(Of CssBox, RectangleF))
    Private ReadOnly _linkRegions As New Dictionary(Of CssBox, RectangleF)
    Private ReadOnly _faces As New Dictionary(Of String, FontFace)
    Private _baseFont As Font
    Private _scrollOffset As Point

    Public Sub New()
        Me.New(String.Empty)
    End Sub

    Public Sub New(html As String)
        MyBase.New()
        Parse(If(html, String.Empty))
    End Sub

    ''' <summary>Where the document is painted from: the panel's AutoScrollPosition (negative when scrolled).</summary>
    Public Property ScrollOffset As Point
        Get
            Return _scrollOffset
        End Get
        Set(value As Point)
            _scrollOffset = value
            UpdateLinkRegions()
        End Set
    End Property

    ''' <summary>
    ''' The links as last laid out or painted, each with its rectangle in the painted (scrolled)
    ''' coordinates. A link that wraps has one entry per line: the first is its &lt;a&gt; box, the
    ''' others boxes that answer GetAttribute with the same attributes.
    ''' </summary>
    Public ReadOnly Property LinkRegions As Dictionary(Of CssBox, RectangleF)
        Get
            Return _linkRegions
        End Get
    End Property

#Region "Parsing"

    Private Sub Parse(html As String)
        Dim root As New OpenElement With {.Name = "", .Style = New TextStyle()}
        Dim stack As New List(Of OpenElement) From {root}
        Dim pos = 0

        While pos < html.Length
            Dim lt = html.IndexOf("<"c, pos)
            If lt < 0 Then lt = html.Length
            If lt > pos Then AddText(html.Substring(pos, lt - pos), stack)
            pos = lt
            If pos >= html.Length Then Exit While

            ' Comments, doctype and processing instructions are skipped.
            If String.CompareOrdinal(html, pos, "<!--", 0, 4) = 0 Then
                Dim e = html.IndexOf("-->", pos + 4, StringComparison.Ordinal)
                pos = If(e < 0, html.Length, e + 3)
                Continue While
            End If
            If pos + 1 < html.Length AndAlso (html(pos + 1) = "!"c OrElse html(pos + 1) = "?"c) Then
                Dim e = html.IndexOf(">"c, pos)
                pos = If(e < 0, html.Length, e + 1)
                Continue While
            End If

            Dim name As String = Nothing, closing As Boolean, selfClosing As Boolean
            Dim attributes As Dictionary(Of String, String) = Nothing
            Dim after = ReadTag(html, pos, name, closing, selfClosing, attributes)
            If after < 0 Then
                ' Not a tag: a plain "<".
                AddText("<", stack)
                pos += 1
                Continue While
            End If
            pos = after

            If closing Then
                CloseElement(name, stack)
            Else
                OpenTag(name, attributes, selfClosing, stack)
                ' The text of script, style and the like is not shown.
                If RawTextTags.Contains(name) AndAlso Not selfClosing Then
                    Dim e = html.IndexOf("</" & name, pos, StringComparison.OrdinalIgnoreCase)
                    If e < 0 Then e = html.Length
                    If name.Equals("textarea", StringComparison.OrdinalIgnoreCase) Then AddText(html.Substring(pos, e - pos), stack)
                    pos = e
                End If
            End If
        End While
    End Sub

    ' Reads a tag at pos ("<"); returns the position after it, or -1 when it is not a tag.
    Private Shared Function ReadTag(html As String, pos As Integer, ByRef name As String, ByRef closing As Boolean,
                                    ByRef selfClosing As Boolean, ByRef attributes As Dictionary(Of String, String)) As Integer
        Dim i = pos + 1
        closing = i < html.Length AndAlso html(i) = "/"c
        If closing Then i += 1
        Dim start = i
        While i < html.Length AndAlso (Char.IsLetterOrDigit(html(i)) OrElse html(i) = "-"c OrElse html(i) = ":"c)
            i += 1
        End While
        If i = start OrElse Not Char.IsLetter(html(start)) Then Return -1
        name = html.Substring(start, i - start).ToLowerInvariant()
        attributes = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        selfClosing = False

        While i < html.Length
            Dim ch = html(i)
            If ch = ">"c Then Return i + 1
            If Char.IsWhiteSpace(ch) Then
                i += 1
                Continue While
            End If
            If ch = "/"c Then
                selfClosing = True
                i += 1
                Continue While
            End If
            selfClosing = False

            Dim nameStart = i
            While i < html.Length AndAlso Not Char.IsWhiteSpace(html(i)) AndAlso html(i) <> "="c AndAlso html(i) <> ">"c AndAlso html(i) <> "/"c
                i += 1
            End While
            Dim attrName = html.Substring(nameStart, i - nameStart)
            While i < html.Length AndAlso Char.IsWhiteSpace(html(i))
                i += 1
            End While

            Dim value = String.Empty
            If i < html.Length AndAlso html(i) = "="c Then
                i += 1
                While i < html.Length AndAlso Char.IsWhiteSpace(html(i))
                    i += 1
                End While
                If i < html.Length AndAlso (html(i) = """"c OrElse html(i) = "'"c) Then
                    Dim quote = html(i)
                    Dim e = html.IndexOf(quote, i + 1)
                    If e < 0 Then e = html.Length
                    value = html.Substring(i + 1, e - i - 1)
                    i = Math.Min(e + 1, html.Length)
                Else
                    Dim valueStart = i
                    While i < html.Length AndAlso Not Char.IsWhiteSpace(html(i)) AndAlso html(i) <> ">"c
                        i += 1
                    End While
                    value = html.Substring(valueStart, i - valueStart)
                End If
            End If
            If attrName.Length > 0 AndAlso Not attributes.ContainsKey(attrName) Then
                attributes(attrName) = Net.WebUtility.HtmlDecode(value)
            End If
        End While
        Return html.Length
    End Function

    Private Sub OpenTag(name As String, attributes As Dictionary(Of String, String), selfClosing As Boolean,
                        stack As List(Of OpenElement))
        ' A new block or list item ends an open paragraph; a new item or row ends the open one.
        Dim top = stack(stack.Count - 1)
        If BlockTags.Contains(name) AndAlso top.Name = "p" Then CloseElement("p", stack)
        top = stack(stack.Count - 1)
        If (name = "li" AndAlso top.Name = "li") OrElse (name = "tr" AndAlso (top.Name = "td" OrElse top.Name = "th")) OrElse
           ((name = "dt" OrElse name = "dd") AndAlso (top.Name = "dt" OrElse top.Name = "dd")) OrElse
           ((name = "td" OrElse name = "th") AndAlso (top.Name = "td" OrElse top.Name = "th")) Then
            CloseElement(top.Name, stack)
            If name = "tr" Then
                top = stack(stack.Count - 1)
                If top.Name = "tr" Then CloseElement("tr", stack)
            End If
        End If
        top = stack(stack.Count - 1)

        Dim style = top.Style.Copy()
        Dim level = top.Level
        Select Case name
            Case "br"
                AddItem(ItemKind.LineBreak, Nothing, style, level)
                Return
            Case "wbr"
                AddItem(ItemKind.WordBreak, Nothing, style, level)
                Return
            Case "hr"
                AddItem(ItemKind.Rule, Nothing, style, level, 0.5F)
                Return
            Case "b", "strong", "th"
                style.Bold = True
            Case "i", "em", "cite", "var", "dfn", "address"
                style.Italic = True
            Case "u", "ins"
                style.Underline = True
            Case "code", "tt", "kbd", "samp"
                style.Mono = True
            Case "pre"
                style.Mono = True
                style.Pre = True
            Case "big"
                style.Scale *= 1.17F
            Case "small"
                style.Scale *= 0.83F
            Case "h1", "h2", "h3", "h4", "h5", "h6"
                style.Bold = True
                style.Scale = HeadingScale(AscW(name(1)) - AscW("1"c))
            Case "head"
                style.Hidden = True
            Case "a"
                If attributes.ContainsKey("href") Then
                    style.Link = New CssBox(attributes, Nothing)
                    style.Color = Color.Blue
                    style.Underline = True
                End If
            Case "font"
                Dim color As String = Nothing
                If attributes.TryGetValue("color", color) Then
                    Try
                        style.Color = ColorTranslator.FromHtml(color)
                    Catch ex As Exception
                    End Try
                End If
            Case "ul", "ol", "blockquote", "dd"
                level += 1
        End Select

        If BlockTags.Contains(name) Then
            AddItem(ItemKind.Block, Nothing, style, level, BlockMargin(name, top))
            If name = "li" Then
                Dim list = stack.FindLast(Function(o) o.Name = "ul" OrElse o.Name = "ol")
                Dim marker As String = ChrW(&H2022)
                If list IsNot Nothing AndAlso list.Ordered Then
                    list.Counter += 1
                    marker = list.Counter & "."
                End If
                AddItem(ItemKind.Bullet, marker, style, level)
            End If
        End If
        If name = "td" OrElse name = "th" Then
            Dim row = stack.FindLast(Function(o) o.Name = "tr")
            If row IsNot Nothing Then
                If row.Cells > 0 Then AddItem(ItemKind.Cell, Nothing, style, level)
                row.Cells += 1
            End If
        End If

        If selfClosing OrElse VoidTags.Contains(name) Then Return
        stack.Add(New OpenElement With {.Name = name, .Style = style, .Level = level, .Ordered = (name = "ol")})
    End Sub

    Private Shared Function BlockMargin(name As String, parent As OpenElement) As Single
        Select Case name
            Case "p", "blockquote", "pre", "table", "dl"
                Return 0.75F
            Case "ul", "ol"
                ' A nested list has no space around it.
                Return If(parent.Level > 0, 0.0F, 0.75F)
            Case "h1", "h2", "h3", "h4", "h5", "h6"
                Return 0.6F
            Case Else
                Return 0.0F
        End Select
    End Function

    Private Sub CloseElement(name As String, stack As List(Of OpenElement))
        Dim index = stack.FindLastIndex(Function(o) o.Name = name)
        If index <= 0 Then Return
        For i = stack.Count - 1 To index Step -1
            Dim element = stack(i)
            stack.RemoveAt(i)
            If BlockTags.Contains(element.Name) Then
                Dim parent = stack(stack.Count - 1)
                AddItem(ItemKind.Block, Nothing, parent.Style, parent.Level, BlockMargin(element.Name, parent))
            End If
        Next
    End Sub

    Private Sub AddText(raw As String, stack As List(Of OpenElement))
        Dim top = stack(stack.Count - 1)
        Dim style = top.Style
        If style.Hidden Then Return
        Dim text = Net.WebUtility.HtmlDecode(raw)

        If style.Pre Then
            ' White space is kept: each line is one word, and new lines break.
            text = text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbTab, "    ")
            Dim lines = text.Split(ControlChars.Lf)
            For i = 0 To lines.Length - 1
                If i > 0 Then AddItem(ItemKind.LineBreak, Nothing, style, top.Level)
                If lines(i).Length > 0 Then AddItem(ItemKind.Word, lines(i), style, top.Level)
            Next
            Return
        End If

        ' White space collapses to one break opportunity.
        Dim i2 = 0
        While i2 < text.Length
            If IsSpace(text(i2)) Then
                While i2 < text.Length AndAlso IsSpace(text(i2))
                    i2 += 1
                End While
                AddItem(ItemKind.Space, Nothing, style, top.Level)
            Else
                Dim start = i2
                While i2 < text.Length AndAlso Not IsSpace(text(i2))
                    i2 += 1
                End While
                AddWord(text.Substring(start, i2 - start), style, top.Level)
            End If
        End While
    End Sub

    ' Adds a run of text without white space. Text without spaces between its words (Chinese,
    ' Japanese) may break between any two of its characters, but not before closing punctuation nor
    ' after opening punctuation.
    ' (Curly quotes are written with ChrW: Visual Basic reads them as string delimiters.)
    Private Shared ReadOnly NoBreakBefore As String = "，。、；：！？）」』〉》】,.;:!?)" & ChrW(&H201D) & ChrW(&H2019)
    Private Shared ReadOnly NoBreakAfter As String = "（「『〈《【(" & ChrW(&H201C) & ChrW(&H2018)

    Private Sub AddWord(word As String, style As TextStyle, level As Integer)
        ' A non-breaking space stays inside the word as a plain space.
        word = word.Replace(ChrW(&HA0), " "c)
        Dim start = 0
        For i = 1 To word.Length - 1
            If (IsIdeographic(word(i)) OrElse IsIdeographic(word(i - 1))) AndAlso
               NoBreakBefore.IndexOf(word(i)) < 0 AndAlso NoBreakAfter.IndexOf(word(i - 1)) < 0 Then
                AddItem(ItemKind.Word, word.Substring(start, i - start), style, level)
                AddItem(ItemKind.WordBreak, Nothing, style, level)
                start = i
            End If
        Next
        AddItem(ItemKind.Word, word.Substring(start), style, level)
    End Sub

    Private Shared Function IsIdeographic(ch As Char) As Boolean
        Dim code = AscW(ch)
        Return (code >= &H2E80 AndAlso code <= &H9FFF) OrElse (code >= &HF900 AndAlso code <= &HFAFF) OrElse
               (code >= &HFF00 AndAlso code <= &HFFEF)
    End Function

    Private Shared Function IsSpace(ch As Char) As Boolean
        Return ch = " "c OrElse ch = ControlChars.Tab OrElse ch = ControlChars.Lf OrElse ch = ControlChars.Cr OrElse ch = ControlChars.FormFeed
    End Function

    Private Sub AddItem(kind As ItemKind, text As String, style As TextStyle, level As Integer, Optional margin As Single = 0.0F)
        If kind = ItemKind.Space AndAlso _items.Count > 0 AndAlso _items(_items.Count - 1).Kind = ItemKind.Space Then Return
        _items.Add(New Item With {.Kind = kind, .Text = text, .Style = style, .Level = level, .Margin = margin})
    End Sub

#End Region

#Region "Layout"

    ' The font of a style, measured for the resolution of g.
    Private Function GetFace(style As TextStyle, g As Graphics) As FontFace
        Dim face = style.Face
        If face Is Nothing Then
            If _baseFont Is Nothing Then _baseFont = If(SystemFonts.MessageBoxFont, SystemFonts.DefaultFont)
            Dim flags = FontStyle.Regular
            If style.Bold Then flags = flags Or FontStyle.Bold
            If style.Italic Then flags = flags Or FontStyle.Italic
            Dim family = If(style.Mono, FontFamily.GenericMonospace, _baseFont.FontFamily)
            Dim size = _baseFont.SizeInPoints * style.Scale
            Dim key = family.Name & "|" & size.ToString(Globalization.CultureInfo.InvariantCulture) & "|" & CInt(flags)
            If Not _faces.TryGetValue(key, face) Then
                face = New FontFace With {.Font = New Font(family, size, flags, GraphicsUnit.Point)}
                _faces(key) = face
            End If
            style.Face = face
        End If
        If face.Dpi <> g.DpiY Then
            Dim font = face.Font
            ' Font.FontFamily is the font's own object: it is not disposed here.
            Dim family = font.FontFamily
            face.Dpi = g.DpiY
            face.Height = font.GetHeight(g)
            face.Ascent = font.SizeInPoints * g.DpiY / 72.0F * family.GetCellAscent(font.Style) / family.GetEmHeight(font.Style)
            face.Widths.Clear()
        End If
        Return face
    End Function

    ' The width of a word, kept: a resize lays the same words out again.
    Private Shared Function MeasureWidth(g As Graphics, text As String, face As FontFace, format As StringFormat) As Single
        Dim width As Single
        If Not face.Widths.TryGetValue(text, width) Then
            width = g.MeasureString(text, face.Font, PointF.Empty, format).Width
            face.Widths(text) = width
        End If
        Return width
    End Function

    Private Shared Function MeasureFormat() As StringFormat
        Dim format = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
        format.FormatFlags = format.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.NoWrap
        Return format
    End Function

    ''' <summary>
    ''' Lays the document out in the width of the bounds and sets <see cref="CssBox.Size"/> to the
    ''' width and the height of the content.
    ''' </summary>
    Public Sub MeasureBounds(g As Graphics)
        ' Text is measured as HtmlPanel paints it, so that words do not overlap.
        Dim hint = g.TextRenderingHint
        g.TextRenderingHint = Text.TextRenderingHint.ClearTypeGridFit
        Try
            Dim width = Bounds.Width
            Dim height = Layout(g, width)
            ' Content taller than the bounds gets a vertical scroll bar: lay it out again beside it,
            ' so that it needs no horizontal one.
            Dim scrollBar = VerticalScrollBarWidth()
            If height > Bounds.Height AndAlso width > scrollBar Then
                width -= scrollBar
                height = Layout(g, width)
            End If
            Size = New SizeF(Math.Max(0.0F, width), CSng(Math.Ceiling(height)))
        Finally
            g.TextRenderingHint = hint
        End Try
        UpdateLinkRegions()
    End Sub

    Private Shared Function VerticalScrollBarWidth() As Integer
        Try
            Return Windows.Forms.SystemInformation.VerticalScrollBarWidth
        Catch ex As Exception
            ' Mono's Windows Forms needs a display for it; without one, the usual width.
            Return 17
        End Try
    End Function

    ' Lays the items out in the given width; returns the height of the content.
    Private Function Layout(g As Graphics, width As Single) As Single
        _fragments.Clear()
        _linkPieces.Clear()

        Dim format = MeasureFormat()
        Dim dpiY = g.DpiY
        Dim baseHeight = GetFace(New TextStyle(), g).Height
        Dim indentUnit = CSng(Math.Ceiling(baseHeight * 2.0F))
        Dim right = Math.Max(width - Padding, Padding + 1.0F)

        Dim line As New List(Of Fragment)
        Dim group As New List(Of Fragment)
        Dim groupWidth = 0.0F
        Dim y = Padding
        Dim lineLeft = Padding
        Dim x = lineLeft
        Dim pendingSpace = 0.0F
        Dim pendingMargin = 0.0F
        Dim marker As Item = Nothing
        Dim level = 0
        Dim contentStarted = False

        Dim endLine =
            Sub(emptyHeight As Single)
                If line.Count = 0 Then
                    y += emptyHeight
                    Return
                End If
                Dim maxAscent = 0.0F
                For Each f In line
                    maxAscent = Math.Max(maxAscent, f.Face.Ascent)
                Next
                Dim lineHeight = 0.0F
                For Each f In line
                    ' Words of different sizes share one baseline.
                    Dim shift = maxAscent - f.Face.Ascent
                    f.Bounds = New RectangleF(f.Bounds.X, y + shift, f.Bounds.Width, f.Bounds.Height)
                    lineHeight = Math.Max(lineHeight, shift + f.Bounds.Height)
                    f.UnderlineY = f.Face.Ascent + Math.Max(1.0F, f.Face.Font.SizeInPoints * dpiY / 72.0F * 0.1F)
                    f.UnderlineRight = f.Bounds.Right
                Next
                ' An underline goes on under the space to the next underlined word of the same colour.
                For i = 0 To line.Count - 2
                    If line(i).Underline AndAlso line(i + 1).Underline AndAlso line(i).Color = line(i + 1).Color Then
                        line(i).UnderlineRight = Math.Max(line(i).UnderlineRight, line(i + 1).Bounds.X)
                    End If
                Next
                ' The parts of each link on this line make one region.
                Dim pieces As New Dictionary(Of CssBox, RectangleF)
                Dim order As New List(Of CssBox)
                For Each f In line
                    If f.Link Is Nothing Then Continue For
                    Dim r As RectangleF = Nothing
                    If pieces.TryGetValue(f.Link, r) Then
                        pieces(f.Link) = RectangleF.Union(r, f.Bounds)
                    Else
                        pieces(f.Link) = f.Bounds
                        order.Add(f.Link)
                    End If
                Next
                For Each link In order
                    ' The first line of a link is keyed by its own box, further lines by boxes that answer for it.
                    Dim key = link
                    If _linkPieces.Exists(Function(p) p.Key Is link) Then key = New CssBox(Nothing, link)
                    _linkPieces.Add(New KeyValuePair(Of CssBox, RectangleF)(key, pieces(link)))
                Next
                _fragments.AddRange(line)
                line.Clear()
                y += lineHeight
                x = lineLeft
                pendingSpace = 0
            End Sub

        Dim startBlock =
            Sub(margin As Single)
                If line.Count > 0 Then endLine(0)
                pendingMargin = Math.Max(pendingMargin, margin)
                pendingSpace = 0
            End Sub

        ' Places the words that are glued together (no white space between them) as one unit.
        Dim flushGroup =
            Sub()
                If group.Count = 0 Then Return
                If line.Count > 0 AndAlso x + pendingSpace + groupWidth > right Then endLine(0)
                If line.Count = 0 Then
                    If contentStarted Then y += pendingMargin
                    pendingMargin = 0
                    pendingSpace = 0
                    lineLeft = Padding + level * indentUnit
                    x = lineLeft
                    If marker IsNot Nothing Then
                        Dim face = GetFace(marker.Style, g)
                        Dim markerWidth = MeasureWidth(g, marker.Text, face, format)
                        line.Add(New Fragment With {.Text = marker.Text, .Face = face, .Color = Color.Black,
                                 .Bounds = New RectangleF(lineLeft - markerWidth - baseHeight * 0.4F, 0, markerWidth, face.Height)})
                        marker = Nothing
                    End If
                End If
                x += pendingSpace
                pendingSpace = 0
                For Each f In group
                    f.Bounds = New RectangleF(x, 0, f.Bounds.Width, f.Bounds.Height)
                    x += f.Bounds.Width
                    line.Add(f)
                Next
                group.Clear()
                groupWidth = 0
                contentStarted = True
            End Sub

        For Each item In _items
            Select Case item.Kind
                Case ItemKind.Word
                    Dim face = GetFace(item.Style, g)
                    Dim wordWidth = MeasureWidth(g, item.Text, face, format)
                    level = item.Level
                    group.Add(New Fragment With {.Text = item.Text, .Face = face, .Color = item.Style.Color, .Link = item.Style.Link, .Underline = item.Style.Underline,
                              .Bounds = New RectangleF(0, 0, wordWidth, face.Height)})
                    groupWidth += wordWidth
                Case ItemKind.WordBreak
                    flushGroup()
                Case ItemKind.Space, ItemKind.Cell
                    flushGroup()
                    If line.Count > 0 Then
                        pendingSpace = If(item.Kind = ItemKind.Cell, baseHeight * 1.5F, MeasureWidth(g, " ", GetFace(item.Style, g), format))
                    End If
                Case ItemKind.LineBreak
                    flushGroup()
                    endLine(GetFace(item.Style, g).Height)
                Case ItemKind.Block
                    flushGroup()
                    startBlock(item.Margin * baseHeight)
                    level = item.Level
                Case ItemKind.Bullet
                    flushGroup()
                    marker = item
                    level = item.Level
                Case ItemKind.Rule
                    flushGroup()
                    startBlock(item.Margin * baseHeight)
                    If contentStarted Then y += pendingMargin
                    pendingMargin = item.Margin * baseHeight
                    Dim left = Padding + item.Level * indentUnit
                    _fragments.Add(New Fragment With {.IsRule = True, .Color = Color.Gray,
                                   .Bounds = New RectangleF(left, y + 1, Math.Max(1.0F, right - left), 1)})
                    y += 3
                    contentStarted = True
            End Select
        Next
        flushGroup()
        If line.Count > 0 Then endLine(0)
        format.Dispose()
        Return y + Padding
    End Function

    ' Where the content's origin is painted: the bounds, moved by the scroll offset.
    Private Function Origin() As PointF
        Return New PointF(Bounds.X + _scrollOffset.X, Bounds.Y + _scrollOffset.Y)
    End Function

    Private Sub UpdateLinkRegions()
        _linkRegions.Clear()
        Dim o = Origin()
        For Each piece In _linkPieces
            Dim r = piece.Value
            r.Offset(o)
            _linkRegions(piece.Key) = r
        Next
    End Sub

#End Region

    ''' <summary>Paints the laid-out document at <see cref="ScrollOffset"/> and updates <see cref="LinkRegions"/>.</summary>
    Public Overrides Sub Paint(g As Graphics)
        UpdateLinkRegions()
        Dim o = Origin()
        Dim clip = g.ClipBounds
        Using format = MeasureFormat()
            For Each f In _fragments
                Dim r = f.Bounds
                r.Offset(o)
                If Not r.IntersectsWith(clip) Then Continue For
                If f.IsRule Then
                    Using brush As New SolidBrush(f.Color)
                        g.FillRectangle(brush, r)
                    End Using
                Else
                    Using brush As New SolidBrush(f.Color)
                        g.DrawString(f.Text, f.Face.Font, brush, r.Location, format)
                        If f.Underline Then
                            Dim thickness = Math.Max(1.0F, CSng(Math.Round(f.Face.Font.SizeInPoints * g.DpiY / 72.0F / 14.0F)))
                            g.FillRectangle(brush, r.X, CSng(Math.Round(r.Y + f.UnderlineY)), f.UnderlineRight - f.Bounds.X, thickness)
                        End If
                    End Using
                End If
            Next
        End Using
    End Sub
End Class

''' <summary>Opens links.</summary>
Public NotInheritable Class CssValue

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Opens the address with the system's handler. An empty address does nothing, and a failure
    ''' to open it is written to the trace and otherwise ignored.
    ''' </summary>
    Public Shared Sub GoLink(href As String)
        If href Is Nothing OrElse href.Trim().Length = 0 Then Return
        Try
            Dim started = Process.Start(href.Trim())
            If started IsNot Nothing Then started.Dispose()
        Catch ex As Exception
            Trace.WriteLine("GoLink: could not open " & href & ": " & ex.Message)
        End Try
    End Sub
End Class
