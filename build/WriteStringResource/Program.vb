''' <summary>
''' Writes a text file as a native (.res) resource file with one entry, type 0xEBB and name 101,
''' which the page reads through ReadStringResource. Usage: WriteStringResource source target
''' </summary>
Module Program
    Sub Main(ByVal Args As String())
        Dim Data As Byte() = IO.File.ReadAllBytes(Args(0))
        Using Writer As New IO.BinaryWriter(IO.File.Create(Args(1)))
            ' An empty first entry, then the data; each header is 32 bytes.
            WriteHeader(Writer, 0, 0, 0)
            WriteHeader(Writer, Data.Length, &HEBB, 101)
            Writer.Write(Data)
            Writer.Write(New Byte((4 - Data.Length Mod 4) Mod 4 - 1) {})
        End Using
    End Sub

    Private Sub WriteHeader(ByVal Writer As IO.BinaryWriter, ByVal DataSize As Integer, ByVal Type As Short, ByVal Name As Short)
        Writer.Write(DataSize) : Writer.Write(32)
        Writer.Write(&HFFFFUS) : Writer.Write(Type)
        Writer.Write(&HFFFFUS) : Writer.Write(Name)
        ' DataVersion, MemoryFlags, LanguageId, Version and Characteristics stay 0.
        Writer.Write(New Byte(15) {})
    End Sub
End Module
