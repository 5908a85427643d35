Imports System.IO
Imports Microsoft.Build.Framework

''' <summary>
''' Wraps a page's string resource into a Win32 resource file, where ASP.NET's ReadStringResource finds it: an
''' empty first entry, then the text as resource 101 of type 0xEBB.
''' </summary>
Public Class WriteStringResource
    Implements ITask

    Public Property BuildEngine As IBuildEngine Implements ITask.BuildEngine
    Public Property HostObject As ITaskHost Implements ITask.HostObject

    <Required> Public Property Source As String
    <Required> Public Property Output As String

    Public Function Execute() As Boolean Implements ITask.Execute
        Using writer As New BinaryWriter(File.Create(Output))
            WriteEntry(writer, 0US, 0US, 0US, New Byte() {})
            WriteEntry(writer, &HEBBUS, 101US, &H30US, File.ReadAllBytes(Source))
        End Using
        Return True
    End Function

    ' One entry: DataSize, HeaderSize, type and ID (each after &HFFFF), DataVersion, MemoryFlags, LanguageId,
    ' Version, Characteristics, then the data padded with zeros to a multiple of 4 bytes.
    Private Shared Sub WriteEntry(writer As BinaryWriter, type As UShort, id As UShort, flags As UShort, data As Byte())
        writer.Write(CUInt(data.Length)) : writer.Write(32UI)
        writer.Write(&HFFFFUS) : writer.Write(type) : writer.Write(&HFFFFUS) : writer.Write(id)
        writer.Write(0UI) : writer.Write(flags) : writer.Write(0US) : writer.Write(0UI) : writer.Write(0UI)
        writer.Write(data)
        writer.Write(New Byte((4 - data.Length Mod 4) Mod 4 - 1) {})
    End Sub

End Class
