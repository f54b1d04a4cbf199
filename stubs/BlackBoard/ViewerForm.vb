' Stand-in for BlackBoard.exe, the image program Print Screen opens its captures in
' (GlobalModule.PrintEnd and AskBeforeOpen). It is started as
'     BlackBoard.exe "<file>" /t /loc:X:Y
' and shows the image at 1:1 in a window whose image area starts at screen point (X, Y), with the
' file name as the title. /t and other switches are ignored. A missing or unreadable file shows
' an error and ends the program.

Public Class ViewerForm
    Inherits Form

    Private ReadOnly _imageLocation As Point?
    Private _activatedOnce As Boolean

    <STAThread>
    Public Shared Sub Main(args As String())
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Dim path As String = Nothing
        Dim location As Point? = Nothing
        For Each arg As String In args
            If IsSwitch(arg) Then
                ' /loc:X:Y places the image; X and Y may be negative on monitors left of or above the primary.
                Dim parts As String() = arg.Split(":"c)
                Dim x, y As Integer
                If parts.Length = 3 AndAlso parts(0).Equals("/loc", StringComparison.OrdinalIgnoreCase) AndAlso
                   Integer.TryParse(parts(1), x) AndAlso Integer.TryParse(parts(2), y) Then
                    location = New Point(x, y)
                End If
            ElseIf path Is Nothing Then
                path = arg
            End If
        Next

        Dim img As Image
        Try
            If path Is Nothing Then Throw New ArgumentException("No image file was given.")
            img = LoadUnlocked(path)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "BlackBoard", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        Application.Run(New ViewerForm(img, IO.Path.GetFileName(path), location))
    End Sub

    ''' <summary>
    ''' Switches start with "/". A Unix path starts with "/" too, so an argument that names an
    ''' existing file, or holds another "/" or "\", is taken as the file.
    ''' </summary>
    Private Shared Function IsSwitch(arg As String) As Boolean
        Return arg.StartsWith("/") AndAlso arg.IndexOfAny({"/"c, "\"c}, 1) < 0 AndAlso Not File.Exists(arg)
    End Function

    ''' <summary>Reads the file into memory and copies the image, so the file is not kept open.</summary>
    Private Shared Function LoadUnlocked(path As String) As Image
        Using ms As New MemoryStream(File.ReadAllBytes(path))
            Dim loaded As Image
            Try
                loaded = Image.FromStream(ms)
            Catch ex As ArgumentException
                Throw New InvalidDataException("""" & path & """ is not an image that can be opened.", ex)
            End Try
            Using loaded
                Return New Bitmap(loaded)
            End Using
        End Using
    End Function

    Public Sub New(img As Image, title As String, imageLocation As Point?)
        _imageLocation = imageLocation
        Text = title
        AutoScroll = True
        Dim box As New PictureBox With {.Image = img, .SizeMode = PictureBoxSizeMode.AutoSize, .Location = Point.Empty}
        Controls.Add(box)
        ClientSize = img.Size
        If imageLocation.HasValue Then
            StartPosition = FormStartPosition.Manual
            Location = imageLocation.Value
        Else
            StartPosition = FormStartPosition.CenterScreen
        End If
    End Sub

    ''' <summary>Moves the window so that its client area, where the image starts, is at the /loc point.</summary>
    Private Sub PlaceImage()
        If Not _imageLocation.HasValue Then Return
        Dim clientOrigin As Point = PointToScreen(Point.Empty)
        Dim target As Point = _imageLocation.Value
        If clientOrigin <> target Then
            Location = New Point(Location.X + target.X - clientOrigin.X, Location.Y + target.Y - clientOrigin.Y)
        End If
    End Sub

    ' The place is set before the window shows (Windows knows its frame by then), again once it
    ' shows (Mono under X only guesses the frame before that), and again on the first activation
    ' (an X window manager adds its frame only after the window is mapped). Later activations
    ' leave a window the user has moved alone.
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        PlaceImage()
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        PlaceImage()
    End Sub

    Protected Overrides Sub OnActivated(e As EventArgs)
        MyBase.OnActivated(e)
        If _activatedOnce Then Return
        _activatedOnce = True
        PlaceImage()
    End Sub

End Class
