' Converts between raw bytes and 16- and 32-bit signed and unsigned integers, and between packed
' bytes and bit flags, for Modbus register and coil data. Each integer class has three parts that
' work together. A single-value ToByteArray reverses BitConverter output, so on a little-endian
' host the most significant byte comes first. An array overload joins those pieces through
' ByteArray. ToArray cuts a byte array into fixed-size chunks and decodes each one in that same
' order. All methods are Shared and keep no state between calls.
Imports System.IO.Ports

Namespace DataType
Public Class Int

    Private _value As Int16

    Public Property Value() As Int16
        Get
            Return _value
        End Get
        Set(ByVal value As Int16)
            _value = value
        End Set
    End Property

    ''' <summary>
    ''' bytes(0) is taken as the high byte and bytes(1) as the low byte, so {&amp;H01, &amp;H2C}
    ''' gives 300; any further bytes are ignored.
    ''' </summary>
    Public Shared Function FromByteArray(ByVal bytes() As Byte) As Int16
        Return FromBytes(bytes(1), bytes(0)) 'Little Endian
    End Function


    Public Shared Function FromBytes(ByVal LoVal As Byte, ByVal HiVal As Byte) As Int16
        ' The product is Integer, so a high byte of &H80 or more gives 32768 or above, which CWord
        ' maps onto the negative range: {&HFF, &HFF} gives -1.
        Return CWord(HiVal * 256 + LoVal)
    End Function

    ''' <summary>
    ''' On a little-endian host 300 gives {&amp;H01, &amp;H2C}, the layout FromByteArray reads back.
    ''' </summary>
    Public Shared Function ToByteArray(ByVal value As Int16) As Byte()
        Dim arr() As Byte = BitConverter.GetBytes(value)
        Array.Reverse(arr)
        Return arr
    End Function

    Public Shared Function ToByteArray(ByVal value() As Int16) As Byte()
        Dim lst As New ByteArray
        For Each i In value
            lst.Add(ToByteArray(i))
        Next
        Return lst.array
    End Function

    ''' <summary>
    ''' Pairs are decoded high byte first; a trailing odd byte is dropped, and an empty input gives
    ''' an empty array.
    ''' </summary>
    Public Shared Function ToArray(ByVal bytes() As Byte) As Int16()
        Dim Ret(bytes.Length \ 2 - 1) As Short
        For i As Integer = 0 To bytes.Length \ 2 - 1
            Ret(i) = (FromByteArray(New Byte() {(bytes(i * 2)), (bytes((i * 2) + 1))}))
        Next
        Return Ret
    End Function

    ''' <summary>
    ''' Folds 32768 to 65535 into the negative range by subtracting 65536 in three steps: 40000
    ''' becomes 7232, then 25536, then -25536. Values up to 32767 pass through unchanged.
    ''' </summary>
    Public Shared Function CWord(ByVal value As Integer) As Short
        If value > 32767 Then
            value = (value - 32768)
            value = 32768 - value
            value = value * (-1)
        End If
        Return value
    End Function
End Class

Public Class DInt

    ''' <summary>
    ''' Array.Reverse works in place, so the array passed in is reordered; ToArray hands over a
    ''' fresh four-byte array for each value. After reversal, bytes(0) acts as the most significant
    ''' byte on a little-endian host.
    ''' </summary>
    Public Shared Function FromByteArray(ByVal bytes() As Byte) As Int32
        Array.Reverse(bytes)
        Return BitConverter.ToInt32(bytes, 0)
    End Function

    Public Shared Function FromBytes(ByVal v1 As Byte, ByVal v2 As Byte, ByVal v3 As Byte, ByVal v4 As Byte) As Integer
        ' Opposite order to FromByteArray: v1 is the least significant byte. A v4 of &H80 or more
        ' exceeds Int32, and CDWord maps it onto the negative range.
        Return CDWord(v1 + (v2 * (2 ^ 8)) + (v3 * (2 ^ 16)) + (v4 * (2 ^ 24)))
    End Function

    Public Shared Function ToByteArray(ByVal value As Int32) As Byte()
        Dim arr() As Byte = BitConverter.GetBytes(value)
        Array.Reverse(arr)
        Return arr
    End Function

    Public Shared Function ToByteArray(ByVal value() As Int32) As Byte()
        Dim lst As New ByteArray
        For Each i In value
            lst.Add(ToByteArray(i))
        Next
        Return lst.array
    End Function

    Public Shared Function ToArray(ByVal bytes() As Byte) As Int32()
        Dim Ret(bytes.Length \ 4 - 1) As Integer
        For i As Integer = 0 To bytes.Length \ 4 - 1
            Ret(i) = (DInt.FromByteArray(New Byte() {(bytes(i * 4)), (bytes((i * 4) + 1)), (bytes((i * 4) + 2)), (bytes((i * 4) + 3))}))
        Next

        Return Ret
    End Function

    ''' <summary>
    ''' Same fold as CWord for 32 bits: values above 2147483647 become value minus 4294967296, so
    ''' 4294967295 becomes 2147483647, then 1, then -1.
    ''' </summary>
    Public Shared Function CDWord(ByVal value As Long) As Integer
        If value > 2147483647 Then
            value = (value - 2147483648)
            value = 2147483648 - value
            value = value * (-1)
        End If
        Return value
    End Function

End Class

Public Class Word

    Public Shared Function FromByteArray(ByVal bytes() As Byte) As UInt16
        Return FromBytes(bytes(1), bytes(0)) 'Little Endian
    End Function

    Public Shared Function FromBytes(ByVal LoVal As Byte, ByVal HiVal As Byte) As UInt16
        Return CUShort(HiVal * 256 + LoVal)
    End Function

    Public Shared Function ToByteArray(ByVal value As UInt16) As Byte()
        Dim arr() As Byte = BitConverter.GetBytes(value)
        Array.Reverse(arr)
        Return arr
    End Function

    Public Shared Function ToByteArray(ByVal value() As UInt16) As Byte()
        Dim lst As New ByteArray
        For Each i In value
            lst.Add(ToByteArray(i))
        Next
        Return lst.array
    End Function

    ''' <summary>
    ''' Reads each pair high byte first without calling FromByteArray: {&amp;H01, &amp;H02,
    ''' &amp;HFF} gives {258}, with the odd last byte dropped. The Modbus client decodes
    ''' holding-register replies with this method.
    ''' </summary>
    Public Shared Function ToArray(ByVal bytes() As Byte) As UInt16()
        Dim Ret(bytes.Length \ 2 - 1) As UInt16
        For i As Integer = 0 To Ret.Length - 1
            Ret(i) = CUShort(bytes(i * 2) * 256 + bytes(i * 2 + 1))
        Next
        Return Ret
    End Function


End Class

Public Class DWord

    ''' <summary>
    ''' Same in-place reversal as DInt.FromByteArray, but unsigned, so four &amp;HFF bytes give
    ''' 4294967295.
    ''' </summary>
    Public Shared Function FromByteArray(ByVal bytes() As Byte) As UInt32
        Array.Reverse(bytes)
        Return BitConverter.ToUInt32(bytes, 0)
    End Function

    ''' <summary>
    ''' Hands the bytes to BitConverter in argument order without reversing, so on a little-endian
    ''' host param1 is the low byte, the opposite of FromByteArray.
    ''' </summary>
    Public Shared Function FromBytes(ByVal param1 As Byte, ByVal param2 As Byte, ByVal param3 As Byte, ByVal param4 As Byte) As UInt32
        Dim buff() As Byte = {param1, param2, param3, param4}
        Return BitConverter.ToUInt32(buff, 0)
    End Function

    Public Shared Function ToArray(ByVal bytes() As Byte) As UInt32()
        Dim Ret(bytes.Length \ 4 - 1) As UInt32

        For i As Integer = 0 To bytes.Length \ 4 - 1
            Ret(i) = (DWord.FromByteArray(New Byte() {(bytes(i * 4)), (bytes((i * 4) + 1)), (bytes((i * 4) + 2)), (bytes((i * 4) + 3))}))
        Next
        Return Ret
    End Function

    Public Shared Function ToByteArray(ByVal value As UInt32) As Byte()
        Dim arr() As Byte = BitConverter.GetBytes(value)
        Array.Reverse(arr)
        Return arr
    End Function

    Public Shared Function ToByteArray(ByVal value() As UInt32) As Byte()
        Dim lst As New ByteArray
        For Each i In value
            lst.Add(ToByteArray(i))
        Next
        Return lst.array
    End Function

End Class

Public Class ByteArray
    ''' <summary>
    ''' Growable buffer behind the array overloads of ToByteArray; Clear swaps in a new list rather
    ''' than emptying the old one.
    ''' </summary>
    Private list As New List(Of Byte)

    ''' <summary>
    ''' List.ToArray returns a copy, so later Adds do not change an array already handed out.
    ''' </summary>
    Public ReadOnly Property array() As Byte()
        Get
            Return list.ToArray
        End Get
    End Property

    Public Sub New()
        list = New List(Of Byte)
    End Sub

    Public Sub New(ByVal size As Integer)
        list = New List(Of Byte)(size)
    End Sub

    Public Sub Clear()
        list = New List(Of Byte)
    End Sub

    Public Sub Add(ByVal item As Byte)
        list.Add(item)
    End Sub

    Public Sub Add(ByVal items() As Byte)
        list.AddRange(items)
    End Sub
End Class

Public Class [Boolean]
    ''' <summary>
    ''' BitArray numbers the bits of each byte least significant first, so {&amp;H05} gives True,
    ''' False, True, then five False. The result always holds eight flags per input byte.
    ''' </summary>
    Public Shared Function ToArray(ByVal value() As Byte) As Boolean()
        Dim result As New List(Of Boolean)
        Dim bitArray As New BitArray(value)
        For index = 0 To bitArray.Count - 1
            result.Add(bitArray(index))
        Next
        Return result.ToArray
    End Function

    Public Shared Function ToByteArray(ByVal bits() As Boolean) As Byte()
        ' arrayCount rounds up: 10 flags give remain 2 and 2 bytes, and the unused high six bits
        ' of the last byte stay zero.
        Dim arrayCount As Integer = bits.Length \ 8
        Dim remain As Integer = bits.Length Mod 8
        If remain <> 0 Then arrayCount += 1

        Array.Reverse(bits)

        Dim result(arrayCount - 1) As Byte
        Dim index As Integer = 0
        ' The reversed flags begin with the last byte, whose unused high bits are skipped.
        Dim currentValue As Integer = (8 - remain) Mod 8

        ' bits(i) ends in bit i Mod 8 of byte i \ 8, matching ToArray: 8 flags with only the first
        ' True give {&H01}.
        For shift = 0 To bits.Length - 1
            If bits(shift) Then result(index) = result(index) Or CByte(1 << (7 - currentValue))
            currentValue += 1
            If currentValue = 8 Then
                currentValue = 0
                index += 1
            End If
        Next

        ' The loop filled bytes from the last one backwards, so this puts byte 0 first again.
        Array.Reverse(result)
        Return result
    End Function

    ''' <summary>
    ''' Bit 0 is the least significant bit: GetValue(&amp;H04, 2) is True.
    ''' </summary>
    Public Shared Function GetValue(ByVal value As Byte, ByVal bit As Integer) As Boolean
        If ((value And CInt(2 ^ bit)) <> 0) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' bit must be 0 to 7 so the mask fits in a Byte; SetBit(&amp;H01, 3) gives &amp;H09.
    ''' </summary>
    Public Shared Function SetBit(ByVal value As Byte, ByVal bit As Integer) As Byte
        Return (value Or CByte(2 ^ bit))
    End Function

    ''' <summary>
    ''' Not of the byte mask keeps every other bit: ClearBit(&amp;H0F, 1) gives &amp;H0D.
    ''' </summary>
    Public Shared Function ClearBit(ByVal value As Byte, ByVal bit As Integer) As Byte
        Return (value And Not CByte((2 ^ bit)))
    End Function
End Class

End Namespace
