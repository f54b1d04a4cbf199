' Shared screen-capture and shortcut helpers that work in screen coordinates: a capture covers a
' given area or the union of all monitors, two drag corners become an inclusive rectangle, and
' cropping shifts that rectangle by the capture's origin so it indexes into the captured bitmap.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.API
Imports IWshRuntimeLibrary

Public Class Helpers

#Region "SystemHandCursor"
    ''' <summary>
    ''' Created once with a null module handle, which makes LoadCursor return the predefined system
    ''' hand cursor.
    ''' </summary>
    Public Shared ReadOnly SystemHandCursor As New Windows.Forms.Cursor(LoadCursor(IntPtr.Zero, IDC_STANDARD_CURSORS.IDC_HAND))
#End Region


    Public Shared Sub CreateShortcut(appPath As String, cmd As String, lnkPath As String)
        Dim wsh As IWshShell_ClassClass = New IWshShell_ClassClass()
        Dim shortcut As IWshShortcut_Class = DirectCast(wsh.CreateShortcut(lnkPath), IWshShortcut_Class)
        shortcut.Description = My.Application.Info.Title & " " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
        shortcut.WorkingDirectory = New FileInfo(appPath).Directory.FullName
        shortcut.TargetPath = appPath
        shortcut.Arguments = cmd
        ' The ",0" suffix selects the first icon embedded in the target executable.
        shortcut.IconLocation = appPath & ",0"
        shortcut.Save()
    End Sub

    Public Shared Function GetVirtualScreenBounds() As Rectangle
        ' The union also spans gaps between monitors, so (0,0,1920,1080) and (-1280,0,1280,1024)
        ' give (-1280,0,3200,1080).
        Dim rect As Rectangle = Windows.Forms.Screen.PrimaryScreen.Bounds
        For Each scr As Windows.Forms.Screen In Windows.Forms.Screen.AllScreens
            rect = Rectangle.Union(rect, scr.Bounds)
        Next
        Return rect
    End Function

    Public Shared Function GrabScreen(rect As Rectangle) As Image
        ' Rectangle.IsEmpty is true only when X, Y, Width and Height are all zero.
        If rect.IsEmpty Then
            rect = GetVirtualScreenBounds()
        End If

        Dim img As New Bitmap(rect.Width, rect.Height, Imaging.PixelFormat.Format24bppRgb)
        Using g As Graphics = Graphics.FromImage(img)
            g.CopyFromScreen(rect.Location, Point.Empty, rect.Size, CopyPixelOperation.SourceCopy)
        End Using
        Return img
    End Function

    ''' <summary>
    ''' Corners (5,8) and (2,3) give X=2, Y=3, Width=4, Height=6.
    ''' </summary>
    Public Shared Function PointToRect(p1 As Point, p2 As Point) As Rectangle
        'make sure that rect cannot have a zero width or height because dimensionless rectangles do not produce a region
        Return New Rectangle(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y), Math.Max(p1.X, p2.X) - Math.Min(p1.X, p2.X) + 1, Math.Max(p1.Y, p2.Y) - Math.Min(p1.Y, p2.Y) + 1)
    End Function

    Public Shared Function CropImage(ByVal source As Bitmap, ByVal rect As Rectangle, ByVal origin As Point) As Bitmap
        ' With origin (-1280,0), a screen rect at (100,50) becomes (1380,50), and drawing the
        ' source at (-1380,-50) puts that pixel at (0,0).
        rect.Offset(-origin.X, -origin.Y)
        Dim bmp As New Bitmap(rect.Width, rect.Height, Imaging.PixelFormat.Format24bppRgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.DrawImage(source, New Point(-rect.X, -rect.Y))
        End Using
        Return bmp
    End Function
End Class
