' A scrolling WinForms control that renders its Text as HTML through an InitialContainer. Setting
' Text rebuilds the container and measures it, as does every resize. The measured size becomes
' AutoScrollMinSize, so scrollbars appear when the content is larger than the client area.
' Painting passes the current scroll position to the container before drawing. Mouse moves and
' clicks hit-test the container's link regions to switch the cursor or follow an href.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Html
Imports System.Drawing.Text
Imports System.Windows.Forms

Public Class HtmlPanel
    Inherits ScrollableControl

    ''' <summary>
    ''' Layout and link regions always come from the most recently assigned Text. The empty
    ''' container made in the constructor lets painting work before any text is set.
    ''' </summary>
    Dim c As InitialContainer

    Public Sub New()
        MyBase.New()
        ' UserPaint, AllPaintingInWmPaint and OptimizedDoubleBuffer send all drawing through
        ' OnPaint into a buffer. ResizeRedraw repaints the whole client area after each resize.
        Me.SetStyle(ControlStyles.Selectable Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw, True)
        c = New InitialContainer()
    End Sub

    <EditorAttribute(GetType(System.ComponentModel.Design.MultilineStringEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get

        Set(ByVal value As String)
            MyBase.Text = value
            c = New InitialContainer(MyBase.Text)
            Me.MeasureBounds()
        End Set
    End Property

    ''' <summary>
    ''' Lays the container out to the client rectangle, then makes its measured size the scrollable
    ''' area. A Graphics is needed because text measurement depends on the device.
    ''' </summary>
    Private Sub MeasureBounds()
        c.SetBounds(ClientRectangle)

        Using g = CreateGraphics()
            c.MeasureBounds(g)
        End Using

        AutoScrollMinSize = c.Size.ToSize()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' AutoScrollPosition goes negative as the view scrolls, e.g. (0,-120) after scrolling down
        ' 120 pixels.
        c.ScrollOffset = AutoScrollPosition

        e.Graphics.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
        c.Paint(e.Graphics)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)

        Me.MeasureBounds()
    End Sub

    Protected Overrides Sub OnScroll(ByVal se As System.Windows.Forms.ScrollEventArgs)
        MyBase.OnScroll(se)

        ' Scrolling only changes the offset read in OnPaint, so a repaint is forced here.
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)

        For Each box In c.LinkRegions.Keys

            ' The first region under the pointer wins; leaving all regions restores the default
            ' cursor.
            If Rectangle.Round(c.LinkRegions(box)).Contains(e.Location) Then
                Me.Cursor = Cursors.Hand
                Return
            End If
        Next

        Me.Cursor = Cursors.Default
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)

        For Each box In c.LinkRegions.Keys

            If Rectangle.Round(c.LinkRegions(box)).Contains(e.Location) Then
                ' A link without href passes an empty string to GoLink.
                CssValue.GoLink(box.GetAttribute("href", String.Empty))
                Return
            End If
        Next
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        Me.Focus()
    End Sub
End Class
