' Stand-in for the Windows Script Host object model (IWshRuntimeLibrary, reached through COM on
' Windows), which cannot be had under Mono. It covers only what Helpers.CreateShortcut calls:
' WshShell.CreateShortcut and a shortcut's Description, WorkingDirectory, TargetPath, Arguments,
' IconLocation and Save. Save writes a Shell Link (.lnk) file as laid out in [MS-SHLLINK]:
' ShellLinkHeader, LinkInfo (the target as LocalBasePath, ANSI and Unicode), StringData in
' Unicode, and the terminal block. No LinkTargetIDList is written.

Public Class IWshShell_ClassClass

    ''' <summary>Returns a shortcut for PathLink; nothing is written until its Save.</summary>
    Public Function CreateShortcut(PathLink As String) As Object
        Return New IWshShortcut_Class(PathLink)
    End Function

End Class

Public Class IWshShortcut_Class

    Private ReadOnly _fullName As String

    Public Property Description As String = ""
    Public Property WorkingDirectory As String = ""
    Public Property TargetPath As String = ""
    Public Property Arguments As String = ""
    ''' <summary>"path,index", as WSH takes it; the index goes to the header's IconIndex.</summary>
    Public Property IconLocation As String = ""

    Friend Sub New(pathLink As String)
        _fullName = pathLink
    End Sub

    ' LinkFlags
    Private Const HasLinkInfo As Integer = &H2
    Private Const HasName As Integer = &H4
    Private Const HasWorkingDir As Integer = &H10
    Private Const HasArguments As Integer = &H20
    Private Const HasIconLocation As Integer = &H40
    Private Const IsUnicode As Integer = &H80

    Private Shared ReadOnly LinkCLSID As New Guid("00021401-0000-0000-C000-000000000046")

    ''' <summary>Writes the .lnk file; IO exceptions (missing folder, no access) pass to the caller.</summary>
    Public Sub Save()
        Dim iconPath As String = If(IconLocation, "")
        Dim iconIndex As Integer = 0
        Dim comma As Integer = iconPath.LastIndexOf(","c)
        If comma >= 0 AndAlso Integer.TryParse(iconPath.Substring(comma + 1).Trim(), iconIndex) Then
            iconPath = iconPath.Substring(0, comma)
        End If

        Dim target As String = If(TargetPath, "")
        Dim flags As Integer = IsUnicode
        If target <> "" Then flags = flags Or HasLinkInfo
        If Description <> "" Then flags = flags Or HasName
        If WorkingDirectory <> "" Then flags = flags Or HasWorkingDir
        If Arguments <> "" Then flags = flags Or HasArguments
        If iconPath <> "" Then flags = flags Or HasIconLocation

        Using ms As New MemoryStream(), w As New BinaryWriter(ms)
            ' ShellLinkHeader, 0x4C bytes.
            w.Write(&H4C)
            w.Write(LinkCLSID.ToByteArray())
            w.Write(flags)
            w.Write(0)              ' FileAttributes
            w.Write(New Byte(23) {}) ' CreationTime, AccessTime, WriteTime
            w.Write(0)              ' FileSize
            w.Write(iconIndex)
            w.Write(1)              ' ShowCommand: SW_SHOWNORMAL
            w.Write(CShort(0))      ' HotKey
            w.Write(CShort(0))      ' Reserved1
            w.Write(0)              ' Reserved2
            w.Write(0)              ' Reserved3

            If (flags And HasLinkInfo) <> 0 Then w.Write(BuildLinkInfo(target))

            If (flags And HasName) <> 0 Then WriteStringData(w, Description)
            If (flags And HasWorkingDir) <> 0 Then WriteStringData(w, WorkingDirectory)
            If (flags And HasArguments) <> 0 Then WriteStringData(w, Arguments)
            If (flags And HasIconLocation) <> 0 Then WriteStringData(w, iconPath)

            w.Write(0)              ' TerminalBlock
            w.Flush()
            File.WriteAllBytes(_fullName, ms.ToArray())
        End Using
    End Sub

    ''' <summary>A LinkInfo with a VolumeID (fixed drive, no label) and the target as LocalBasePath.</summary>
    Private Shared Function BuildLinkInfo(target As String) As Byte()
        Const HeaderSize As Integer = &H24
        Dim volumeId As Byte() = {&H11, 0, 0, 0, 3, 0, 0, 0, 0, 0, 0, 0, &H10, 0, 0, 0, 0} ' size, DRIVE_FIXED, serial, label offset, ""
        Dim baseAnsi As Byte() = Encoding.Default.GetBytes(target & ChrW(0))
        Dim suffixAnsi As Byte() = {0}
        Dim baseUnicode As Byte() = Encoding.Unicode.GetBytes(target & ChrW(0))
        Dim suffixUnicode As Byte() = {0, 0}

        Dim volumeIdOffset As Integer = HeaderSize
        Dim baseOffset As Integer = volumeIdOffset + volumeId.Length
        Dim suffixOffset As Integer = baseOffset + baseAnsi.Length
        Dim baseUnicodeOffset As Integer = suffixOffset + suffixAnsi.Length
        Dim suffixUnicodeOffset As Integer = baseUnicodeOffset + baseUnicode.Length
        Dim total As Integer = suffixUnicodeOffset + suffixUnicode.Length

        Using ms As New MemoryStream(), w As New BinaryWriter(ms)
            w.Write(total)
            w.Write(HeaderSize)
            w.Write(1)              ' LinkInfoFlags: VolumeIDAndLocalBasePath
            w.Write(volumeIdOffset)
            w.Write(baseOffset)
            w.Write(0)              ' CommonNetworkRelativeLinkOffset
            w.Write(suffixOffset)
            w.Write(baseUnicodeOffset)
            w.Write(suffixUnicodeOffset)
            w.Write(volumeId)
            w.Write(baseAnsi)
            w.Write(suffixAnsi)
            w.Write(baseUnicode)
            w.Write(suffixUnicode)
            w.Flush()
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>A StringData entry: a 16-bit character count, then UTF-16LE text without a terminator.</summary>
    Private Shared Sub WriteStringData(w As BinaryWriter, s As String)
        w.Write(CUShort(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

End Class
