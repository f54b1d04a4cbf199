' A plain stand-in for the HTML renderer that HtmlPanel uses. It knows only what HtmlPanel calls and
' what the help texts use: InitialContainer parses the markup (tags, attributes, entities, white
' space), lays the text out wrapped to the width of its bounds, paints it at ScrollOffset and keeps
' the rectangles of its links in LinkRegions; CssValue.GoLink opens a link. There is no CSS: h1-h6
' are bold and larger, b/strong bold, i/em italic, links blue and underlined, li bulleted and
' indented by ul; p, h1-h6, ul, li and br break lines; head, script and style are hidden; other
' tags are ignored.

Imports System.Linq
Imports System.Text.RegularExpressions

' A box of the document; the link boxes (<a>) are the keys of LinkRegions.
Public Class CssBox
    ' The further lines of a wrapped link have boxes of their own, sharing the link's attributes.
    Friend ReadOnly Attributes As Dictionary(Of String, String)
    Friend Bounds As Rectangle

    Friend Sub New(Optional attributes As Dictionary(Of String, String) = Nothing)
        Me.Attributes = If(attributes, New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase))
    End Sub

    ' The rectangle to lay out in: the panel's client area.
    Public Sub SetBounds(bounds As Rectangle)
        Me.Bounds = bounds
    End Sub

    ' The laid-out size: the width of the layout and the height of the content.
    Public Property Size As SizeF

    Public Overridable Sub Paint(g As Graphics)
    End Sub

    Public Function GetAttribute(name As String, defaultValue As String) As String
        Dim value As String = Nothing
        Return If(name IsNot Nothing AndAlso Attributes.TryGetValue(name, value), value, defaultValue)
    End Function
End Class

' The whole document: parses the markup, lays it out in its bounds and paints it.
Public Class InitialContainer
    Inherits CssBox

    ' A word (text with no break opportunity inside), a bullet, or a line break.
    Private Class Word
        Public Text As String       ' Nothing: a line break
        Public Font As Font
        Public Link As CssBox
        Public Level As Integer     ' The indent
        Public Space As Boolean     ' White space before it
        Public CanBreak As Boolean  ' A line may end before it
        Public Bullet As Boolean    ' Goes left of the indent
        Public Margin As Single     ' Line break: space above the next line, in lines
        Public Br As Boolean        ' Line break of <br>: on an empty line, it makes an empty line
        Public SpaceWidth As Single
        Public Bounds As RectangleF ' From the content's origin
    End Class

    Private Const Padding As Single = 6.0F
    Private Const Blanks As String = " " & vbTab & vbCr & vbLf & vbFormFeed
    ' Hidden elements | comments | <!doctype>, <?...?> | tags | text | a lone "<".
    Private Shared ReadOnly Token As New Regex(
        "<(head|script|style)\b.*?</\1\s*>|<!--.*?-->|<[!?][^>]*>|<(/?)([a-z][a-z0-9]*)((?:[^>""']|""[^""]*""|'[^']*')*)>|[^<]+|<",
        RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private Shared ReadOnly AttributePattern As New Regex("([^\s=/>""']+)(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>""']+)))?")
    Private Shared ReadOnly HeadingScale As Single() = {1.0F, 2.0F, 1.5F, 1.17F, 1.0F, 0.83F, 0.75F}
    Private Shared ReadOnly BaseFont As Font = If(SystemFonts.MessageBoxFont, SystemFonts.DefaultFont)
    Private Shared ReadOnly Fonts As New Dictionary(Of String, Font)
    Private Shared ReadOnly Format As New StringFormat(StringFormat.GenericTypographic) With {
        .FormatFlags = StringFormat.GenericTypographic.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces}
    ' Opening punctuation, which a line may not end with. (ChrW: Visual Basic reads curly quotes as quotes.)
    Private Shared ReadOnly Opening As String = "（「《" & ChrW(&H201C)

    Private ReadOnly _words As New List(Of Word)
    Private ReadOnly _pieces As New List(Of Word)  ' A link's part on one line; Link is its key in LinkRegions
    Private _lineHeight As Single                  ' Of the base font; 0 until measured
    ' While parsing: how many b/strong, i/em and ul are open, the open heading (1-6), link and white space.
    Private _bold, _italic, _level, _heading As Integer
    Private _link As CssBox
    Private _space As Boolean

    Public Sub New()
        Me.New(String.Empty)
    End Sub

    Public Sub New(html As String)
        For Each m As Match In Token.Matches(If(html, String.Empty))
            If m.Groups(3).Success Then
                AddTag(m.Groups(3).Value.ToLowerInvariant(), m.Groups(2).Length > 0, m.Groups(4).Value)
            ElseIf m.Value(0) <> "<"c OrElse m.Length = 1 Then
                AddText(m.Value)
            End If
        Next
    End Sub

    ' Where the document is painted from: the panel's AutoScrollPosition.
    Public Property ScrollOffset As Point

    ' The links as last painted; a wrapped link has one per line, the first keyed by its <a> box.
    Public ReadOnly Property LinkRegions As New Dictionary(Of CssBox, RectangleF)

    Private Sub AddTag(name As String, closing As Boolean, attributes As String)
        Dim open = If(closing, -1, 1)
        Dim margin = 0.7F ' Paragraphs, lists and headings have space around them.
        Select Case name
            Case "b", "strong"
                _bold += open
                Return
            Case "i", "em"
                _italic += open
                Return
            Case "a"
                Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each m As Match In AttributePattern.Matches(attributes)
                    values(m.Groups(1).Value) = Net.WebUtility.HtmlDecode(m.Groups(2).Value & m.Groups(3).Value & m.Groups(4).Value)
                Next
                _link = If(Not closing AndAlso values.ContainsKey("href"), New CssBox(values), Nothing)
                Return
            Case "h1", "h2", "h3", "h4", "h5", "h6"
                _heading = If(closing, 0, AscW(name(1)) - AscW("0"c))
            Case "ul"
                _level += open
            Case "p"
            Case "li", "br"
                margin = 0.0F
            Case Else
                Return
        End Select
        _words.Add(New Word With {.Margin = margin, .Br = name = "br"})
        If name = "li" AndAlso Not closing Then
            _words.Add(New Word With {.Text = ChrW(&H2022), .Font = CurrentFont(), .Level = _level, .Bullet = True})
            _space = True ' Nothing glues to the bullet.
        End If
    End Sub

    Private Sub AddText(raw As String)
        For Each ch In Net.WebUtility.HtmlDecode(raw)
            If Blanks.IndexOf(ch) >= 0 Then
                _space = True
                Continue For
            End If
            Dim last = _words.LastOrDefault()
            Dim isText = last IsNot Nothing AndAlso last.Text IsNot Nothing
            ' A line may break before a Chinese or Japanese letter (not before punctuation).
            Dim cjkBreak = isText AndAlso ch >= ChrW(&H3040) AndAlso ch <= ChrW(&H9FFF) AndAlso Opening.IndexOf(last.Text.Last()) < 0
            If isText AndAlso Not _space AndAlso Not cjkBreak AndAlso last.Font Is CurrentFont() AndAlso last.Link Is _link Then
                last.Text &= ch
            Else
                _words.Add(New Word With {.Text = ch, .Font = CurrentFont(), .Link = _link, .Level = _level,
                           .Space = _space, .CanBreak = _space OrElse cjkBreak})
            End If
            _space = False
        Next
    End Sub

    ' The base font, bold, italic or larger as the open elements say.
    Private Function CurrentFont() As Font
        Dim style = If(_bold > 0 OrElse _heading > 0, FontStyle.Bold, FontStyle.Regular) Or
                    If(_italic > 0, FontStyle.Italic, FontStyle.Regular)
        Dim key = style & "|" & _heading
        If Not Fonts.ContainsKey(key) Then
            Fonts(key) = New Font(BaseFont.FontFamily, BaseFont.SizeInPoints * HeadingScale(_heading), style, GraphicsUnit.Point)
        End If
        Return Fonts(key)
    End Function

    ' Lays the document out in the width of the bounds; Size is that width and the content's height.
    Public Sub MeasureBounds(g As Graphics)
        If _lineHeight = 0 Then
            ' The words are measured once, as HtmlPanel paints them (g is the panel's throwaway Graphics).
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            _lineHeight = BaseFont.GetHeight(g)
            For Each w In _words.Where(Function(x) x.Text IsNot Nothing)
                w.Bounds.Size = New SizeF(g.MeasureString(w.Text, w.Font, PointF.Empty, Format).Width, w.Font.GetHeight(g))
                If w.Space Then w.SpaceWidth = g.MeasureString(" ", w.Font, PointF.Empty, Format).Width
            Next
        End If

        Dim width As Single = Bounds.Width
        Dim height = Layout(width)
        ' Content taller than the bounds gets a vertical scroll bar: lay it out again beside it, so
        ' that it needs no horizontal one.
        Dim scrollBar = Windows.Forms.SystemInformation.VerticalScrollBarWidth
        If height > Bounds.Height AndAlso width > scrollBar Then
            width -= scrollBar
            height = Layout(width)
        End If
        Size = New SizeF(Math.Max(0.0F, width), CSng(Math.Ceiling(height)))
    End Sub

    ' Places the words in the given width; returns the height of the content.
    Private Function Layout(width As Single) As Single
        _pieces.Clear()
        Dim line As New List(Of Word)
        Dim y = Padding, x = 0.0F, lineLeft = 0.0F, margin = 0.0F
        For i = 0 To _words.Count - 1
            Dim w = _words(i)
            If w.Text Is Nothing Then
                If line.Count > 0 Then
                    y = EndLine(line, y)
                ElseIf w.Br Then
                    y += _lineHeight
                End If
                margin = Math.Max(margin, w.Margin * _lineHeight)
                Continue For
            End If
            If line.Count = 0 Then
                If y > Padding Then y += margin
                margin = 0.0F
                lineLeft = Padding + w.Level * CSng(Math.Ceiling(_lineHeight * 2.0F))
                x = lineLeft
            End If
            If w.Bullet Then
                w.Bounds.X = lineLeft - w.Bounds.Width - _lineHeight * 0.4F
                line.Add(w)
                Continue For
            End If

            Dim space = If(w.Space AndAlso x > lineLeft, w.SpaceWidth, 0.0F)
            If w.CanBreak AndAlso x > lineLeft Then
                ' The word and the words glued to it go to the next line if they pass the right edge.
                Dim groupRight = x + space + w.Bounds.Width
                For j = i + 1 To _words.Count - 1
                    If _words(j).Text Is Nothing OrElse _words(j).CanBreak Then Exit For
                    groupRight += _words(j).Bounds.Width
                Next
                If groupRight > Math.Max(width - Padding, Padding + 1.0F) Then
                    y = EndLine(line, y)
                    x = lineLeft
                    space = 0.0F
                End If
            End If
            w.Bounds.X = x + space
            x = w.Bounds.Right
            line.Add(w)
        Next
        If line.Count > 0 Then y = EndLine(line, y)
        Return y + Padding
    End Function

    ' Puts the line's words at y, bottoms aligned, and records its link pieces; returns the next y.
    Private Function EndLine(line As List(Of Word), y As Single) As Single
        Dim height = line.Max(Function(w) w.Bounds.Height)
        Dim first = _pieces.Count
        For Each w In line
            w.Bounds.Y = y + height - w.Bounds.Height
            If w.Link Is Nothing Then Continue For
            ' A link's words are next to each other: they make one piece of the line.
            If _pieces.Count > first AndAlso _pieces.Last().Link.Attributes Is w.Link.Attributes Then
                _pieces.Last().Bounds = RectangleF.Union(_pieces.Last().Bounds, w.Bounds)
            Else
                Dim key = If(_pieces.Exists(Function(p) p.Link Is w.Link), New CssBox(w.Link.Attributes), w.Link)
                _pieces.Add(New Word With {.Link = key, .Font = w.Font, .Bounds = w.Bounds})
            End If
        Next
        line.Clear()
        Return y + height
    End Function

    ' Paints the words moved by the bounds and the scroll offset, and keeps the link pieces so moved.
    Public Overrides Sub Paint(g As Graphics)
        Dim origin As New SizeF(Bounds.X + ScrollOffset.X, Bounds.Y + ScrollOffset.Y)
        For Each w In _words.Where(Function(x) x.Text IsNot Nothing)
            Dim r As New RectangleF(w.Bounds.Location + origin, w.Bounds.Size)
            If r.IntersectsWith(g.ClipBounds) Then
                g.DrawString(w.Text, w.Font, If(w.Link Is Nothing, Brushes.Black, Brushes.Blue), r.Location, Format)
            End If
        Next
        LinkRegions.Clear()
        For Each p In _pieces
            Dim r As New RectangleF(p.Bounds.Location + origin, p.Bounds.Size)
            LinkRegions(p.Link) = r
            ' Mono draws no font underline: a line just below the baseline.
            Dim family = p.Font.FontFamily
            Dim ascent = p.Font.GetHeight(g) * family.GetCellAscent(p.Font.Style) / family.GetLineSpacing(p.Font.Style)
            g.FillRectangle(Brushes.Blue, r.X, CSng(Math.Round(r.Y + ascent + 1.0F)), r.Width, 1.0F)
        Next
    End Sub
End Class

' Opens links.
Public NotInheritable Class CssValue
    Private Sub New()
    End Sub

    ' Opens the address with the system's handler; an empty one does nothing, a failure is ignored.
    Public Shared Sub GoLink(href As String)
        If String.IsNullOrWhiteSpace(href) Then Return
        Try
            Process.Start(href.Trim())?.Dispose()
        Catch ex As Exception
            ' Nothing to open it with, or no such file: the click does nothing.
        End Try
    End Sub
End Class
