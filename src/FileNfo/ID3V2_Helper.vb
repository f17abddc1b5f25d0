' Decodes pieces of an ID3v2 tag held in byte arrays: single bit flags, big-endian plain and
' synchsafe sizes, byte ranges, text in the tag's encodings, the extended header and
' unsynchronisation. It also holds lookup tables that turn frame identifiers and picture type
' bytes into readable labels. The functions keep no shared state; each takes an array and a start
' position and returns a new value. GetText uses GetArrayPartB to skip the leading encoding byte,
' RemoveExtended uses GetSize to read the header length, and GetBIT uses SwapBits so that position
' 0 names the most significant bit.
Option Strict On

Namespace FileNfo
''' <summary>
''' Arrays are passed ByRef throughout, but none of these functions assigns to its input array or
''' changes its contents.
''' </summary>
Friend Module ID3V2_Helper

    ''' <summary>
    ''' Reverses the bit order inside each group of eight, so index 0 of each byte becomes its most
    ''' significant bit rather than its least, which is where BitArray(Byte()) puts bit 0. For
    ''' example, byte 01 has index 0 set before the swap and index 7 set after it. On a big-endian
    ''' host the input object itself is returned.
    ''' </summary>
    Friend Function SwapBits(ByRef InBits As System.Collections.BitArray) As System.Collections.BitArray
        'Swap the bits per byte (since the bits are always read from left to right, even when talking about the least significant bit)
        Dim OutBits As New Collections.BitArray(InBits)

        If BitConverter.IsLittleEndian = True Then
            ' The bound CInt(((Length + 1) / 8) - 1) gives the last byte index: 8 bits give 0.125,
            ' which rounds to 0 (one pass), and 16 bits give 1.125, which rounds to 1.
            For BytePartA As Integer = 0 To CInt(((InBits.Length + 1) / 8) - 1)
                Dim BitPosition As Integer = -1
                ' The source index runs from the byte's bit 7 down to bit 0 while BitPosition
                ' counts up from 0, so source positions 7..0 land on target positions 0..7.
                For BitPositionB As Integer = ((BytePartA * 8) + 7) To BytePartA * 8 Step -1
                    BitPosition += 1
                    OutBits((BytePartA * 8) + BitPosition) = InBits(BitPositionB)
                Next
            Next
            Return OutBits
        Else
            Return InBits
        End If
    End Function
    ''' <summary>
    ''' Position counts from the most significant bit, so GetBIT(&amp;H80, 0) and GetBIT(&amp;H01,
    ''' 7) are both True. Any Position above 7 returns False instead of reading past the eight bits.
    ''' </summary>
    Friend Function GetBIT(ByVal InByte As Byte, ByVal Position As Byte) As Boolean
        Dim InBit() As Byte = New Byte(0) {}
        InBit(0) = InByte
        Dim Bit As New Collections.BitArray(InBit)
        Bit = SwapBits(Bit)
        If Position > 7 Then Return False
        Return Bit(Position)
    End Function
    ''' <summary>
    ''' Without EncodingByte, InBytes is a whole text field: its first byte selects the encoding and
    ''' the text starts at index 1. With EncodingByte, InBytes is the text alone. Values 0, 1 and 2,
    ''' and 3 select ISO-8859-1, UTF-16 and UTF-8.
    ''' </summary>
    Friend Function GetText(ByRef InBytes() As Byte, Optional ByVal EncodingByte As Integer = -1) As String
        Dim UTF8Encoder As New System.Text.UTF8Encoding
        Dim UniCodeEncoder As New System.Text.UnicodeEncoding
        ' Encoding 0 is ISO-8859-1, whose bytes are the first 256 characters.
        Dim ANSIEncoder As System.Text.Encoding = System.Text.Encoding.GetEncoding("iso-8859-1")
        ' InBytes(0) is read only when no EncodingByte is passed; an empty array then gives "".
        Dim TextEncoding As Integer = If(EncodingByte > -1, EncodingByte, If(InBytes.Length > 0, InBytes(0), 0))

        Select Case TextEncoding
            Case 0
                If EncodingByte > -1 Then Return ANSIEncoder.GetString(InBytes)
                Return ANSIEncoder.GetString(GetArrayPartB(InBytes, 1))
            Case 1, 2
                ' Body starts as the whole array and loses its first byte only when that byte was
                ' the encoding selector.
                Dim Body() As Byte = InBytes
                If EncodingByte = -1 Then Body = GetArrayPartB(InBytes, 1)
                ' Encoding 2 is big-endian, and so is encoding 1 behind the byte order mark FE FF; the
                ' mark itself is not part of the text.
                If TextEncoding = 2 Or (Body.Length > 1 AndAlso Body(0) = &HFE AndAlso Body(1) = &HFF) Then UniCodeEncoder = New System.Text.UnicodeEncoding(True, True)
                ' Without FE FF the default UnicodeEncoding reads little-endian, so a leading FF
                ' FE decodes to U+FEFF, and TrimStart removes it along with any further leading
                ' U+FEFF. For example, 01 FF FE 41 00 gives "A".
                Return UniCodeEncoder.GetString(Body).TrimStart(ChrW(&HFEFF))
            Case 3
                If EncodingByte > -1 Then Return UTF8Encoder.GetString(InBytes)
                Return UTF8Encoder.GetString(GetArrayPartB(InBytes, 1))
            ' Unknown encoding values decode the whole array as ISO-8859-1, the leading byte included.
            Case Else
                Return ANSIEncoder.GetString(InBytes)
        End Select
    End Function
    ''' <summary>
    ''' Adds the raw byte values from Position through Position + Length inclusive, which is Length
    ''' + 1 bytes with no place value. Position 2 with Length 1 adds bytes 2 and 3, so 05 07 there
    ''' gives 12.
    ''' </summary>
    Friend Function CalculateArrayPart(ByRef InBytes() As Byte, ByVal Position As Integer, ByVal Length As Integer) As Integer
        Dim IntOut As Integer = 0
        For PartStart As Integer = Position To Position + Length
            IntOut += InBytes(PartStart)
        Next
        Return IntOut
    End Function
    ''' <summary>
    ''' Builds one character per byte with Chr, from Position through Position + Length - 1, or to
    ''' the end when Length is -1. Length 0 gives "". For example, bytes 49 44 33 read from Position
    ''' 0 with Length 3 give "ID3".
    ''' </summary>
    Friend Function GetArrayPart(ByRef InBytes() As Byte, ByVal Position As Integer, Optional ByVal Length As Integer = -1) As String
        Dim StringOut As String = ""
        Dim ToPosition As Integer = CInt(IIf(Length > -1, Position + (Length - 1), InBytes.Length - 1))
        For PartStart As Integer = Position To ToPosition
            StringOut &= Chr(InBytes(PartStart))
        Next
        Return StringOut
    End Function
    ''' <summary>
    ''' Copies the same range as GetArrayPart into a new byte array. With Length -1 and Position at
    ''' or past the end, the loop never runs and an empty array comes back. An explicit range that
    ''' reaches past the end throws IndexOutOfRangeException.
    ''' </summary>
    Friend Function GetArrayPartB(ByRef InBytes() As Byte, ByVal Position As Integer, Optional ByVal Length As Integer = -1) As Byte()
        Dim IntC As Integer = -1
        Dim BytesOut() As Byte = New Byte() {}
        Dim ToPosition As Integer = CInt(IIf(Length > -1, Position + (Length - 1), InBytes.Length - 1))
        For PartStart As Integer = Position To ToPosition
            IntC += 1
            ' ReDim Preserve reallocates and copies on every byte, so the cost grows with the
            ' square of the range length.
            ReDim Preserve BytesOut(IntC)
            BytesOut(IntC) = InBytes(PartStart)
        Next
        Return BytesOut
    End Function
    ''' <summary>
    ''' Reads Length bytes starting at Position as a big-endian number. Each byte is worth 128 times
    ''' the next when SynchSafe is set, and 256 times otherwise.
    ''' </summary>
    Friend Function GetSize(ByRef InBytes() As Byte, ByVal Position As Integer, ByVal Length As Integer, Optional ByVal SynchSafe As Boolean = True) As Integer
        Dim SizeOut As Integer = 0
        ' In Visual Basic CInt(True) is -1, so 2 ^ -1 = 0.5 gives a multiplier of 128. CInt(False)
        ' is 0, which gives 256.
        Dim Multiplier As Integer = CInt(256 * (2 ^ (CInt(SynchSafe))))
        ' The loop walks from the last byte back to the first. The exponent Length - (PartStart -
        ' Position + 1) is 0 for the last byte and Length - 1 for the first. For example, 00 00 02
        ' 01 gives 2*128+1 = 257 synchsafe and 2*256+1 = 513 plain.
        For PartStart As Integer = Position + Length - 1 To Position Step -1
            ' Each step goes through Double and back with CInt. A total above Integer.MaxValue,
            ' such as four plain bytes starting with 80, throws OverflowException.
            SizeOut = CInt(SizeOut + (InBytes(PartStart) * (Multiplier ^ (Length - (PartStart - Position + 1)))))
        Next
        Return SizeOut
    End Function

    ''' <summary>
    ''' InBytes must start at the extended header. Its first four bytes give its size, synchsafe from
    ''' version 4 on, and everything after the header is returned. Version 3 leaves the four size
    ''' bytes out of the size, so 00 00 00 0A keeps bytes from index 14; version 4 counts them, so it
    ''' keeps bytes from index 10. A size at or past the end yields an empty array.
    ''' </summary>
    Friend Function RemoveExtended(ByRef InBytes() As Byte, ByVal VersionMajor As Integer) As Byte()
        Dim IntC As Integer = -1
        Dim BytesOut() As Byte = New Byte() {}
        ' VersionMajor above 3 turns on synchsafe reading, so size bytes 00 00 01 00 mean 128 in
        ' version 4 but 256 in version 3.
        Dim ExtendedSize As Integer = GetSize(InBytes, 0, 4, VersionMajor > 3)
        For PartStart As Integer = CInt(IIf(VersionMajor > 3, 0, 4)) + ExtendedSize To InBytes.Length - 1
            IntC += 1
            ReDim Preserve BytesOut(IntC)
            BytesOut(IntC) = InBytes(PartStart)
        Next
        Return BytesOut
    End Function

    ''' <summary>
    ''' Drops each zero byte that follows FF and keeps all others, so FF 00 E0 becomes FF E0 while
    ''' 41 00 42 stays as it is.
    ''' </summary>
    Friend Function DeUnsynch(ByRef InBytes() As Byte) As Byte()
        Dim IntC As Integer = -1
        Dim BytesOut() As Byte = New Byte() {}
        ' State 0 means an ordinary byte, 1 means the byte just read was FF, and 2 marks a zero
        ' after FF that is dropped.
        Dim NeedsConversionTo As Byte = 0
        For BytePart As Integer = 0 To InBytes.Length - 1
            Select Case InBytes(BytePart)
                Case 255
                    NeedsConversionTo = 1
                Case 0
                    ' A zero counts as inserted only when the state is 1. After a dropped zero the
                    ' state returns to 0, so FF 00 00 becomes FF 00, and FF FF 00 becomes FF FF
                    ' because the second FF keeps the state at 1.
                    If NeedsConversionTo = 1 Then NeedsConversionTo = 2 Else NeedsConversionTo = 0
                Case Else
                    NeedsConversionTo = 0
            End Select
            Select Case NeedsConversionTo
                Case 2
                    'Do not include this byte: unsynchronisation put it after the FF before it
                Case Else
                    ' Every byte not marked with state 2 is appended, FF bytes included.
                    IntC += 1
                    ReDim Preserve BytesOut(IntC)
                    BytesOut(IntC) = InBytes(BytePart)
            End Select
        Next
        Return BytesOut
    End Function
    ''' <summary>
    ''' Maps four-letter frame identifiers, and for many text frames their three-letter
    ''' counterparts, to a display label. Paired identifiers share one label, so "TT2" and "TIT2"
    ''' both give "Title". Any identifier not listed falls through to "Unknown".
    ''' </summary>
    Friend Function GetFrameFriendlyName(ByVal FrameName As String) As String
        Select Case FrameName
            Case "AENC"
                Return ("Audio encryption")
            Case "APIC"
                Return ("Attached picture")
            Case "ASPI"
                Return ("Audio seek point index")
            Case "COMM"
                Return ("Comments")
            Case "COMR"
                Return ("Commercial")
            Case "ENCR"
                Return ("Encryption method registration")
            Case "EQU2"
                Return ("Equalisation")
            Case "ETCO"
                Return ("Event timing code")
            Case "GEOB"
                Return ("General encapsulated object")
            Case "GRID"
                Return ("Group identification registration")
            Case "LINK"
                Return ("Linked information")
            Case "MCDI"
                Return ("Music CD identifier")
            Case "MLLT"
                Return ("MPEG location lookup table")
            Case "OWNE"
                Return ("Ownership")
            Case "PRIV"
                Return ("Private")
            Case "PCNT"
                Return ("Play counter")
            Case "POPM"
                Return ("Popularity meter")
            Case "POSS"
                Return ("Position synchronisation")
            Case "RBUF"
                Return ("Recommended buffer size")
            Case "RVA2"
                Return ("Relative volume adjustment")
            Case "RVRB"
                Return ("Reverb")
            Case "SEEK"
                Return ("Seek")
            Case "SIGN"
                Return ("Signature")
            Case "SYLT"
                Return ("Synchronised lyric/text")
            Case "SYTC"
                Return ("Synchronised tempo codes")
            Case "TALB", "TAL"
                Return ("Album")
            Case "TBPM", "TBP"
                Return ("BPM")
            Case "TCOM", "TCM"
                Return ("Composer")
            Case "TCON", "TCO"
                Return ("Genre")
            Case "TCOP"
                Return ("Copyright")
            Case "TDEN"
                Return ("Encoding date")
            Case "TDLY", "TDY"
                Return ("Playlist delay")
            Case "TDOR"
                Return ("Original relase time")
            Case "TDRC", "TRD"
                Return ("Recording date")
            Case "TDTG"
                Return ("Tagging date")
            Case "TENC", "TEN"
                Return ("Encoded by")
            Case "TEXT", "TXT"
                Return ("Lyricist/Text writer")
            Case "TFLT", "TFT"
                Return ("File type")
            Case "TIPL"
                Return ("Involved people list")
            Case "TIT1", "TT1"
                Return ("Content group description")
            Case "TIT2", "TT2"
                Return ("Title")
            Case "TIT3", "TT3"
                Return ("Subtitle")
            Case "TKEY", "TKE"
                Return ("Initial key")
            Case "TLAN", "TLA"
                Return ("Language")
            Case "TLEN", "TLE"
                Return ("Length")
            Case "TMCL"
                Return ("Musician credits list")
            Case "TMED", "TMT"
                Return ("Media type")
            Case "TMOO"
                Return ("Mood")
            Case "TOAL", "TOT"
                Return ("Original Title")
            Case "TOFN", "TOF"
                Return ("Original FileName")
            Case "TOLY", "TOL"
                Return ("Original lyricist(s)/text writer(s)")
            Case "TOPE", "TOA"
                Return ("Original artist(s)/performer(s)")
            Case "TOWN"
                Return ("File owner")
            Case "TPE1", "TP1"
                Return ("Artist")
            Case "TPE2", "TP2"
                Return ("Band/orchestra/accompaniment")
            Case "TPE3", "TP3"
                Return ("Conductor/performer refinement")
            Case "TPE4", "TP4"
                Return ("Interpreted, remixed by")
            Case "TPOS", "TPA"
                Return ("Part of a set")
            Case "TPRO"
                Return ("Produced notice")
            Case "TPUB", "TPB"
                Return ("Publisher")
            Case "TRCK", "TRK"
                Return ("Track")
            Case "TRSN"
                Return ("Internet radio station name")
            Case "TRSO"
                Return ("Internet radio station owner")
            Case "TSOA"
                Return ("Album sort order")
            Case "TSOP"
                Return ("Performer sort order")
            Case "TSOT"
                Return ("Title sort order")
            Case "TSRC", "TRC"
                Return ("ISRC")
            Case "TSSE", "TSS"
                Return ("Encoding settings")
            Case "TSST"
                Return ("Set subtitle")
            Case "UFID"
                Return ("Unique file identifier")
            Case "USER"
                Return ("Term of use")
            Case "USLT"
                Return ("Unsynchronised lyric/text transcription")
            Case "WCOM"
                Return ("Commercial information")
            Case "WCOP"
                Return ("Copyright/legal information")
            Case "WOAE"
                Return ("Official audio file URI")
            Case "WOAR"
                Return ("Official artist URI")
            Case "WOAS"
                Return ("Official audio source URI")
            Case "WORS"
                Return ("Official internet radio station URI")
            Case "WPAY"
                Return ("Payment URI")
            Case "WPUB"
                Return ("Publishers official URI")
            Case "TYER", "TYE"
                Return ("Recording Year")
            Case "TDA"
                Return ("Recording Date")
            Case "TIM"
                Return ("Recording Time")
            Case "TSI"
                Return ("Size")
            Case "TOR"
                Return ("Original release year")
            Case "TXXX", "TXX"
                Return ("User defined text")
            Case "WXXX", "WXX"
                Return ("User defined URI")
            ' Every identifier without a Case above, of any length, ends here.
            Case Else
                Return ("Unknown")

        End Select
    End Function

    ''' <summary>
    ''' Maps a picture type byte from 0 to 20 to its label. Because SOut starts as "Unknown" and has
    ''' no Case Else, bytes 21 to 255 return that value.
    ''' </summary>
    Friend Function GetPictureFriendlyName(ByVal InByte As Byte) As String
        Dim SOut As String = "Unknown"
        Select Case InByte
            Case 0 : SOut = ("Other")
            Case 1 : SOut = ("Icon")
            Case 2 : SOut = ("Other Icon")
            Case 3 : SOut = ("Cover (front)")
            Case 4 : SOut = ("Cover (back)")
            Case 5 : SOut = ("Leaflet")
            Case 6 : SOut = ("Media")
            Case 7 : SOut = ("Lead artist/performer/soloist")
            Case 8 : SOut = ("Artist")
            Case 9 : SOut = ("Conductor")
            Case 10 : SOut = ("Band/Orchestra")
            Case 11 : SOut = ("Composer")
            Case 12 : SOut = ("Lyricist/text writer")
            Case 13 : SOut = ("Recording location")
            Case 14 : SOut = ("During recording")
            Case 15 : SOut = ("During performance")
            Case 16 : SOut = ("Movie/video screen capture")
            Case 17 : SOut = ("A bright coloured fish")
            Case 18 : SOut = ("Illustration")
            Case 19 : SOut = ("Artist logo")
            Case 20 : SOut = ("Publisher logo")
        End Select
        Return SOut
    End Function

End Module
End Namespace
