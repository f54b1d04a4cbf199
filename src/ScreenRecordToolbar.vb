''' <summary>
''' Fills the recPreset combo box on load with a Custom entry, three fixed sizes, the whole virtual
''' screen and one entry per monitor; choosing any entry except Custom copies its size into recWidth
''' and recHeight.
''' </summary>
Public Class ScreenRecordToolbar

    ''' <summary>
    ''' A preset shown in the combo box by its name; bounds is left as an empty rectangle for Custom
    ''' and the three fixed sizes.
    ''' </summary>
    Public Class RecordPresetEntry
        Public name As String
        Public custom As Boolean
        Public bounds As Drawing.Rectangle
        Public size As Drawing.Size
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Class

    Private Sub ScreenRecordToolbar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim vs = Helpers.GetVirtualScreenBounds()
        Dim predefinedSizes = New ArrayList From {
                New RecordPresetEntry With {.name = "Custom", .custom = True},
                New RecordPresetEntry With {.name = "1920x1080", .size = New Size(1920, 1080)},
                New RecordPresetEntry With {.name = "1280x720", .size = New Size(1280, 720)},
                New RecordPresetEntry With {.name = "640x360", .size = New Size(640, 360)},
                New RecordPresetEntry With {.name = "Full Screen", .bounds = vs, .size = vs.Size}
            }
        ' Monitor entries follow the fixed presets, in the order Screen.AllScreens returns them.
        For Each scr In Screen.AllScreens
            predefinedSizes.Add(New RecordPresetEntry With {.name = CStr(IIf(scr.Primary, "Primary Screen", scr.DeviceName)), .bounds = scr.Bounds, .size = scr.Bounds.Size})
        Next
        Me.recPreset.DataSource = predefinedSizes
    End Sub

    Private Sub recPreset_SelectedIndexChanged(sender As Object, e As EventArgs) Handles recPreset.SelectedIndexChanged
        If Me.recPreset.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim entry = DirectCast(Me.recPreset.SelectedItem, RecordPresetEntry)

        ' Custom carries no size, so the current width and height are left unchanged.
        If entry.custom Then
            Exit Sub
        End If

        Me.recWidth.Value = entry.size.Width
        Me.recHeight.Value = entry.size.Height
    End Sub
End Class
