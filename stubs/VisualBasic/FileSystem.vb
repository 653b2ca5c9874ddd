' Stand-in for three members of Visual Basic's run-time library (Microsoft.VisualBasic.FileSystem):
' FileOpen, FileGet and FileClose, in the forms that OneFoodGet (APPRONBas.vb) calls. Mono's FileGet
' reads a structure's VBFixedString fields one byte per character (code page 1252), so the UTF-8
' food names in food.dat come back garbled; this FileGet decodes them with Encoding.Default, the
' system code page, as the program's other data files are read. A module in the global namespace is
' found before the project's Imports Microsoft.VisualBasic, so these members take the place of the
' library's for this program.
Option Strict Off

Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection

Public Module FileSystem
    Private ReadOnly OpenFiles As New Dictionary(Of Integer, KeyValuePair(Of FileStream, Integer))

    ' Opens FileName for random access with records of RecordLength bytes: read access, locked
    ' against other readers and writers, which is the only form OneFoodGet uses.
    Public Sub FileOpen(ByVal FileNumber As Integer, ByVal FileName As String, ByVal Mode As OpenMode,
                        ByVal Access As OpenAccess, ByVal Share As OpenShare, ByVal RecordLength As Integer)
        Dim fs As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.None)
        OpenFiles.Add(FileNumber, New KeyValuePair(Of FileStream, Integer)(fs, RecordLength))
    End Sub

    ' Reads record RecordNumber (1-based) into Value's fields in declaration order: a String with
    ' VBFixedString(n) takes n bytes, a Double() with VBFixedArray(k) takes k + 1 doubles.
    Public Sub FileGet(ByVal FileNumber As Integer, ByRef Value As ValueType, ByVal RecordNumber As Long)
        Dim f = OpenFiles(FileNumber)
        f.Key.Seek((RecordNumber - 1) * f.Value, SeekOrigin.Begin)
        Dim buf() As Byte = New BinaryReader(f.Key).ReadBytes(f.Value)
        Dim pos As Integer = 0
        Dim fields() As FieldInfo = Value.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Array.Sort(fields, Function(a, b) a.MetadataToken.CompareTo(b.MetadataToken))
        For Each fld As FieldInfo In fields
            Dim fixedString As VBFixedStringAttribute = fld.GetCustomAttribute(Of VBFixedStringAttribute)()
            If fixedString IsNot Nothing Then
                fld.SetValue(Value, Text.Encoding.Default.GetString(buf, pos, fixedString.Length))
                pos += fixedString.Length
            Else
                Dim arr(fld.GetCustomAttribute(Of VBFixedArrayAttribute)().Length - 1) As Double
                For i As Integer = 0 To arr.Length - 1
                    arr(i) = BitConverter.ToDouble(buf, pos)
                    pos += 8
                Next
                fld.SetValue(Value, arr)
            End If
        Next
    End Sub

    ' A number that is not open is passed over, as the library does.
    Public Sub FileClose(ByVal FileNumber As Integer)
        If Not OpenFiles.ContainsKey(FileNumber) Then Exit Sub
        OpenFiles(FileNumber).Key.Close()
        OpenFiles.Remove(FileNumber)
    End Sub
End Module
