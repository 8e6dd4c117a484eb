' Wraps a byte array in a MemoryStream and reads or writes fixed-size values at absolute offsets,
' each call first moving Position to the given offset. Multi-byte values go through a BinaryReader
' or BinaryWriter made per call, so they use little-endian order. After a call, Position sits just
' past the value.
Imports System.IO
Class MemoryStreamEx
    Inherits MemoryStream

    Sub New(ByVal b() As Byte)
        MyBase.New(b)
    End Sub

    ''' <summary>
    ''' At the end of the stream MyBase.ReadByte gives -1, which CByte cannot convert, so reading
    ''' past the end throws.
    ''' </summary>
    Function ReadByte(ByVal add As Integer) As Byte
        Me.Position = add
        Return CByte(MyBase.ReadByte())
    End Function
    Function ReadSByte(ByVal add As Integer) As SByte
        Dim br As New BinaryReader(Me)
        Me.Position = add
        Return br.ReadSByte()
    End Function
    ''' <summary>
    ''' Little-endian: bytes 34 12 at add read as &amp;H1234, which is 4660.
    ''' </summary>
    Function ReadShort(ByVal add As Integer) As Short
        Dim br As New BinaryReader(Me)
        Me.Position = add
        Return br.ReadInt16()
    End Function
    Function ReadUShort(ByVal add As Integer) As UShort
        Dim br As New BinaryReader(Me)
        Me.Position = add
        Return br.ReadUInt16()
    End Function
    Function ReadInt(ByVal add As Integer) As Integer
        Dim br As New BinaryReader(Me)
        Me.Position = add
        Return br.ReadInt32()
    End Function
    Function ReadUInt(ByVal add As Integer) As UInteger
        Dim br As New BinaryReader(Me)
        Me.Position = add
        Return br.ReadUInt32()
    End Function
    Function ReadByteArray(ByVal add As Integer, ByVal l As Integer) As Byte()
        Dim br As New BinaryReader(Me)
        Me.Position = add
        Return br.ReadBytes(l)
    End Function
    ''' <summary>
    ''' A stream built over a fixed array cannot grow, so writes must stay inside its length.
    ''' </summary>
    Sub WriteByte(ByVal add As Integer, ByVal b As Byte)
        Me.Position = add
        MyBase.WriteByte(b)
    End Sub
    Sub WriteSByte(ByVal add As Integer, ByVal b As SByte)
        Dim bw As New BinaryWriter(Me)
        Me.Position = add
        bw.Write(b)
    End Sub
    Sub WriteShort(ByVal add As Integer, ByVal s As Short)
        Dim bw As New BinaryWriter(Me)
        Me.Position = add
        bw.Write(s)
    End Sub
    Sub WriteUShort(ByVal add As Integer, ByVal s As UShort)
        Dim bw As New BinaryWriter(Me)
        Me.Position = add
        bw.Write(s)
    End Sub
    Sub WriteInt(ByVal add As Integer, ByVal i As Integer)
        Dim bw As New BinaryWriter(Me)
        Me.Position = add
        bw.Write(i)
    End Sub
    Sub WriteUInt(ByVal add As Integer, ByVal i As UInteger)
        Dim bw As New BinaryWriter(Me)
        Me.Position = add
        bw.Write(i)
    End Sub
    ''' <summary>
    ''' The bytes are written raw, with no length prefix.
    ''' </summary>
    Sub WriteByteArray(ByVal add As Integer, ByVal b() As Byte)
        Dim bw As New BinaryWriter(Me)
        Me.Position = add
        bw.Write(b)
    End Sub

End Class
