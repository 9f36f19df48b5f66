' Stand-in for the Windows Script Host shell object ("WScript.Shell") that the setup creates to
' save its shortcuts; there is no COM here. It has only the members the setup calls, and Save
' writes a real Shell Link (.lnk) file, laid out as the Shell Link binary file format gives it.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

<ProgId("WScript.Shell")>
Public Class WshShell
    Public Function CreateShortcut(ByVal PathLink As String) As WshShortcut
        Return New WshShortcut With {.FullName = PathLink}
    End Function
End Class

Public Class WshShortcut
    Public FullName, Arguments, Description, IconLocation, TargetPath, WorkingDirectory As String

    Public Sub Save()
        ' IconLocation is "path, index".
        Dim comma As Integer = If(IconLocation, "").LastIndexOf(","c)
        Dim iconPath As String = If(comma < 0, IconLocation, IconLocation.Substring(0, comma).Trim())
        Dim iconIndex As Integer = If(comma < 0, 0, CInt(IconLocation.Substring(comma + 1)))
        ' The string data in their order, with the link flag that says each is there.
        Dim strings() As String = {Description, WorkingDirectory, Arguments, iconPath}
        Dim stringFlags() As Integer = {&H4, &H10, &H20, &H40}
        Dim flags As Integer = &H2 Or &H80 ' HasLinkInfo, IsUnicode
        For i As Integer = 0 To 3
            If Not String.IsNullOrEmpty(strings(i)) Then flags = flags Or stringFlags(i)
        Next
        Dim target() As Byte = Encoding.Default.GetBytes(TargetPath & Chr(0))

        Using w As New BinaryWriter(File.Create(FullName))
            ' Header: its size, the Shell Link class id, flags, attributes, three times and file size.
            w.Write(&H4C)
            w.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray())
            w.Write(flags)
            w.Write(0)
            w.Write(New Byte(27) {})
            w.Write(iconIndex)
            w.Write(1) ' SW_SHOWNORMAL
            w.Write(New Byte(11) {}) ' no hot key, reserved

            ' LinkInfo: a 28-byte header, a VolumeID of a fixed drive without label, the local path
            ' and an empty common path suffix.
            w.Write(28 + 17 + target.Length + 1)
            w.Write(28)
            w.Write(1) ' VolumeIDAndLocalBasePath
            w.Write(28)
            w.Write(28 + 17)
            w.Write(0)
            w.Write(28 + 17 + target.Length)
            w.Write(17)
            w.Write(3) ' DRIVE_FIXED
            w.Write(0)
            w.Write(16)
            w.Write(CByte(0))
            w.Write(target)
            w.Write(CByte(0))

            For Each s As String In strings
                If Not String.IsNullOrEmpty(s) Then
                    w.Write(CShort(s.Length))
                    w.Write(Encoding.Unicode.GetBytes(s))
                End If
            Next
            w.Write(0) ' terminal block
        End Using
    End Sub
End Class
