Imports System.IO

''' <summary>
''' Writes the page's static markup (args(0)) as a .res file (args(1)) holding one Win32 resource of
''' type 0xEBB, name 101: the string resource that TemplateControl.ReadStringResource reads.
''' </summary>
Module Program
    Sub Main(args As String())
        Dim data As Byte() = File.ReadAllBytes(args(0))
        Using w As New BinaryWriter(File.Create(args(1)))
            ' An empty entry, then the markup's entry: sizes, type, name, version, flags, language.
            For Each entry As Integer() In {New Integer() {0, 0, 0, 0}, New Integer() {data.Length, &HEBB, 101, &H30}}
                w.Write(entry(0)) : w.Write(32) : w.Write(CUShort(&HFFFF)) : w.Write(CUShort(entry(1)))
                w.Write(CUShort(&HFFFF)) : w.Write(CUShort(entry(2))) : w.Write(0) : w.Write(CUShort(entry(3)))
                w.Write(CUShort(0)) : w.Write(0) : w.Write(0)
            Next
            w.Write(data)
            w.Write(New Byte((4 - data.Length Mod 4) Mod 4 - 1) {})
        End Using
    End Sub
End Module
