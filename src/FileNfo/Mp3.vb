' Decodes the header of the first MPEG audio frame in a file, the one placed after any ID3v2 tag,
' into read-only properties. Each constructor fills the per-instance lookup tables and gets a
' stream. It then builds the ID3V1 and ID3V2 tag objects from that stream, moves the stream to
' ID3V2.Mp3Start and calls Process, which reads four bytes and maps their bit fields through the
' tables into the private fields. Any exception along the way is caught, so a failed parse leaves
' IsMp3 False and the properties holding whatever was set before the failure. The constructor
' taking a path closes its own stream, while the one taking a stream leaves it open.
Imports System.IO

Namespace FileNfo
    Public Class Mp3

        ''' <summary>
        ''' Each value equals the two channel mode bits read as a binary number, so bits 1,0 give
        ''' DualMono (2).
        ''' </summary>
        Public Enum ChannelModes As Byte
            Stereo = 0
            JointStereo = 1
            DualMono = 2
            SingleMono = 3
        End Enum
        ''' <summary>
        ''' Each value equals the two mode extension bits read as a binary number.
        ''' </summary>
        Public Enum ChannelModesExtensionL1 As Byte
            Bands4to31 = 0
            Bands8to31 = 1
            Bands12to31 = 2
            Bands16to31 = 3
        End Enum
        ''' <summary>
        ''' This uses the same binary numbering, so value 3 means both codings are on.
        ''' </summary>
        Public Enum ChannelModesExtensionL3 As Byte
            None = 0
            IntensityStereo = 1
            MsStereo = 2
            IntensityAndMsStereo = 3
        End Enum
        ''' <summary>
        ''' This is indexed by the two emphasis bits; with no As clause its underlying type is
        ''' Integer, unlike the enums above.
        ''' </summary>
        Public Enum EmphasisModes
            None
            e50_15ms
            Reserved
            CCIT_J17
        End Enum

#Region "Private Declarations"

        ''' <summary>
        ''' Each bit rate table has 2x2x2x2 = 16 entries, one for each pattern of the four bit rate
        ''' bits, with the first index taking the most significant bit. Values are in kilobits per
        ''' second.
        ''' </summary>
        Private BitRateV1L1(1, 1, 1, 1) As Integer
        Private BitRateV1L2(1, 1, 1, 1) As Integer
        Private BitRateV1L3(1, 1, 1, 1) As Integer
        Private BitRateV2L1(1, 1, 1, 1) As Integer
        Private BitRateV2L2(1, 1, 1, 1) As Integer
        ''' <summary>
        ''' The sampling rate tables take the two sampling rate bits as indices and hold hertz, and
        ''' the pattern 1,1 maps to 0.
        ''' </summary>
        Private SamplingRateV10(1, 1) As Integer
        Private SamplingRateV20(1, 1) As Integer
        Private SamplingRateV25(1, 1) As Integer
        ''' <summary>
        ''' This maps the two layer bits to the layer number, with 0 standing for the pattern 0,0.
        ''' </summary>
        Private LayerDesc(1, 1) As Integer
        Private tChannelModes(1, 1) As ChannelModes
        Private tChannelExtL1(1, 1) As ChannelModesExtensionL1
        Private tChannelExtL3(1, 1) As ChannelModesExtensionL3
        Private tEmp(1, 1) As EmphasisModes
        Private vFileName As String
        ''' <summary>
        ''' A constructor sets this, and Process reads it from its current position; only the path
        ''' constructor closes it.
        ''' </summary>
        Private fs As FileStream
        Private vMajor As Integer
        Private vMinor As Integer
        Private vLayer As Integer
        Private vBitRate As Integer
        Private vSamplingRate As Integer
        Private vProtected As Boolean
        Private vPadding As Boolean
        Private vCopyright As Boolean
        Private vOriginal As Boolean
        Private vChannelMode As ChannelModes
        Private vEmphasis As EmphasisModes
        ''' <summary>
        ''' This holds the numeric value of whichever extension enum Process picked, so its meaning
        ''' depends on vLayer.
        ''' </summary>
        Private vChannelExt As Byte
        Private vID3V1 As ID3V1
        Private vID3V2 As ID3V2
        ''' <summary>
        ''' This is set True only as the last step of a constructor's Try block.
        ''' </summary>
        Private vTested As Boolean = False

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' This must run before Process, because every decode there is a table lookup. The tables
        ''' are instance fields, so each instance fills its own copies.
        ''' </summary>
        Private Sub InitialiseTables()
            InitialiseBitRateTables()
            InitialiseSamplingRateTables()
            InitialiseLayerTables()
            InitialiseChannelModes()
        End Sub

        ''' <summary>
        ''' Besides channel modes, this also fills the extension and emphasis tables.
        ''' </summary>
        Private Sub InitialiseChannelModes()

            tChannelModes(0, 0) = ChannelModes.Stereo
            tChannelModes(0, 1) = ChannelModes.JointStereo
            tChannelModes(1, 0) = ChannelModes.DualMono
            tChannelModes(1, 1) = ChannelModes.SingleMono
            tChannelExtL1(0, 0) = ChannelModesExtensionL1.Bands4to31
            tChannelExtL1(0, 1) = ChannelModesExtensionL1.Bands8to31
            tChannelExtL1(1, 0) = ChannelModesExtensionL1.Bands12to31
            tChannelExtL1(1, 1) = ChannelModesExtensionL1.Bands16to31
            tChannelExtL3(0, 0) = ChannelModesExtensionL3.None
            tChannelExtL3(0, 1) = ChannelModesExtensionL3.IntensityStereo
            tChannelExtL3(1, 0) = ChannelModesExtensionL3.MsStereo
            tChannelExtL3(1, 1) = ChannelModesExtensionL3.IntensityAndMsStereo
            tEmp(0, 0) = EmphasisModes.None
            tEmp(0, 1) = EmphasisModes.e50_15ms
            tEmp(1, 0) = EmphasisModes.Reserved
            tEmp(1, 1) = EmphasisModes.CCIT_J17

        End Sub
        ''' <summary>
        ''' The order is reversed: bits 0,1 give layer 3 and bits 1,1 give layer 1.
        ''' </summary>
        Private Sub InitialiseLayerTables()

            LayerDesc(0, 0) = 0
            LayerDesc(0, 1) = 3
            LayerDesc(1, 0) = 2
            LayerDesc(1, 1) = 1

        End Sub
        Private Sub InitialiseSamplingRateTables()

            SamplingRateV10(0, 0) = 44100
            SamplingRateV10(0, 1) = 48000
            SamplingRateV10(1, 0) = 32000
            SamplingRateV10(1, 1) = 0
            SamplingRateV20(0, 0) = 22050
            SamplingRateV20(0, 1) = 24000
            SamplingRateV20(1, 0) = 16000
            SamplingRateV20(1, 1) = 0
            SamplingRateV25(0, 0) = 11025
            SamplingRateV25(0, 1) = 12000
            SamplingRateV25(1, 0) = 8000
            SamplingRateV25(1, 1) = 0

        End Sub
        Private Sub InitialiseBitRateTables()

            'We will assign error values for some combinations of bits 
            'Instead of returning -1, -2, we will given the dependent parameter an
            'impossible value as we will test to be below or equal to 0 to test a problem
            '-1 is bad index (found 0000)
            '-2 is reserved value (found 1111)

            'MPGA version 1, Layer 1
            BitRateV1L1(0, 0, 0, 0) = -1
            ' For example, bit rate bits 0,0,0,1 index (0,0,0,1) and give 32. In every table the
            ' all-zero and all-one patterns hold the -1 and -2 markers.
            BitRateV1L1(0, 0, 0, 1) = 32
            BitRateV1L1(0, 0, 1, 0) = 64
            BitRateV1L1(0, 0, 1, 1) = 96
            BitRateV1L1(0, 1, 0, 0) = 128
            BitRateV1L1(0, 1, 0, 1) = 160
            BitRateV1L1(0, 1, 1, 0) = 192
            BitRateV1L1(0, 1, 1, 1) = 224
            BitRateV1L1(1, 0, 0, 0) = 256
            BitRateV1L1(1, 0, 0, 1) = 288
            BitRateV1L1(1, 0, 1, 0) = 320
            BitRateV1L1(1, 0, 1, 1) = 352
            BitRateV1L1(1, 1, 0, 0) = 384
            BitRateV1L1(1, 1, 0, 1) = 416
            BitRateV1L1(1, 1, 1, 0) = 448
            BitRateV1L1(1, 1, 1, 1) = -2

            'MPGA version 1, Layer 2
            BitRateV1L2(0, 0, 0, 0) = -1
            BitRateV1L2(0, 0, 0, 1) = 32
            BitRateV1L2(0, 0, 1, 0) = 48
            BitRateV1L2(0, 0, 1, 1) = 56
            BitRateV1L2(0, 1, 0, 0) = 64
            BitRateV1L2(0, 1, 0, 1) = 80
            BitRateV1L2(0, 1, 1, 0) = 96
            BitRateV1L2(0, 1, 1, 1) = 112
            BitRateV1L2(1, 0, 0, 0) = 128
            BitRateV1L2(1, 0, 0, 1) = 160
            BitRateV1L2(1, 0, 1, 0) = 192
            BitRateV1L2(1, 0, 1, 1) = 224
            BitRateV1L2(1, 1, 0, 0) = 256
            BitRateV1L2(1, 1, 0, 1) = 320
            BitRateV1L2(1, 1, 1, 0) = 384
            BitRateV1L2(1, 1, 1, 1) = -2

            'MPGA version 1, Layer 3
            BitRateV1L3(0, 0, 0, 0) = -1
            BitRateV1L3(0, 0, 0, 1) = 32
            BitRateV1L3(0, 0, 1, 0) = 40
            BitRateV1L3(0, 0, 1, 1) = 48
            BitRateV1L3(0, 1, 0, 0) = 56
            BitRateV1L3(0, 1, 0, 1) = 64
            BitRateV1L3(0, 1, 1, 0) = 80
            BitRateV1L3(0, 1, 1, 1) = 96
            BitRateV1L3(1, 0, 0, 0) = 112
            BitRateV1L3(1, 0, 0, 1) = 128
            BitRateV1L3(1, 0, 1, 0) = 160
            BitRateV1L3(1, 0, 1, 1) = 192
            BitRateV1L3(1, 1, 0, 0) = 224
            BitRateV1L3(1, 1, 0, 1) = 256
            BitRateV1L3(1, 1, 1, 0) = 320
            BitRateV1L3(1, 1, 1, 1) = -2

            'MPGA version 2, Layer 1
            BitRateV2L1(0, 0, 0, 0) = -1
            BitRateV2L1(0, 0, 0, 1) = 32
            BitRateV2L1(0, 0, 1, 0) = 48
            BitRateV2L1(0, 0, 1, 1) = 56
            BitRateV2L1(0, 1, 0, 0) = 64
            BitRateV2L1(0, 1, 0, 1) = 80
            BitRateV2L1(0, 1, 1, 0) = 96
            BitRateV2L1(0, 1, 1, 1) = 112
            BitRateV2L1(1, 0, 0, 0) = 128
            BitRateV2L1(1, 0, 0, 1) = 144
            BitRateV2L1(1, 0, 1, 0) = 160
            BitRateV2L1(1, 0, 1, 1) = 176
            BitRateV2L1(1, 1, 0, 0) = 192
            BitRateV2L1(1, 1, 0, 1) = 224
            BitRateV2L1(1, 1, 1, 0) = 256
            BitRateV2L1(1, 1, 1, 1) = -2

            'MPGA version 2, Layer 2 and 3
            BitRateV2L2(0, 0, 0, 0) = -1
            ' This table serves layers 2 and 3 of both MPEG 2 and MPEG 2.5, because Process
            ' chooses it by vMajor = 2 alone.
            BitRateV2L2(0, 0, 0, 1) = 8
            BitRateV2L2(0, 0, 1, 0) = 16
            BitRateV2L2(0, 0, 1, 1) = 24
            BitRateV2L2(0, 1, 0, 0) = 32
            BitRateV2L2(0, 1, 0, 1) = 40
            BitRateV2L2(0, 1, 1, 0) = 48
            BitRateV2L2(0, 1, 1, 1) = 56
            BitRateV2L2(1, 0, 0, 0) = 64
            BitRateV2L2(1, 0, 0, 1) = 80
            BitRateV2L2(1, 0, 1, 0) = 96
            BitRateV2L2(1, 0, 1, 1) = 112
            BitRateV2L2(1, 1, 0, 0) = 128
            BitRateV2L2(1, 1, 0, 1) = 144
            BitRateV2L2(1, 1, 1, 0) = 160
            BitRateV2L2(1, 1, 1, 1) = -2

        End Sub

#End Region

#Region "Helper Methods"

        ''' <summary>
        ''' IIf returns Object, which is narrowed to Byte on return; the result, 0 or 1, serves as
        ''' an index into the lookup tables.
        ''' </summary>
        Private Function b2i(ByVal InBool As Boolean) As Byte
            Return IIf(InBool, 1, 0)
        End Function

#End Region

#Region "Public read Only Properties"

        Public ReadOnly Property IsMp3() As Boolean
            Get
                ' This is True only when a constructor ran to its end without an exception.
                Return vTested
            End Get
        End Property

        Public ReadOnly Property ID3V1() As ID3V1
            Get
                Return vID3V1
            End Get
        End Property
        Public ReadOnly Property ID3V2() As ID3V2
            Get
                Return vID3V2
            End Get
        End Property


        Public ReadOnly Property MpegVersionMajor() As Integer
            Get
                ' The result is 1 for MPEG 1, 2 for both MPEG 2 and 2.5, and 0 for the reserved
                ' version bits.
                Return vMajor
            End Get
        End Property
        Public ReadOnly Property MpegVersionMinor() As Integer
            Get
                ' The result is 5 only for MPEG 2.5 and 0 otherwise.
                Return vMinor
            End Get
        End Property
        Public ReadOnly Property Layer() As Integer
            Get
                ' The result is 1 to 3, or 0 for the layer bits 0,0.
                Return vLayer
            End Get
        End Property
        'Indicates no protection
        'True means Protected, False means NO protection
        Public ReadOnly Property Protection() As Boolean
            Get
                ' This is inverted from header bit 15, so a cleared bit gives True.
                Return vProtected
            End Get
        End Property
        Public ReadOnly Property BitRate() As Integer
            Get
                ' A value of -1 or -2 marks the bad or reserved bit patterns, and -2 is also used
                ' when the version or layer is 0.
                Return vBitRate
            End Get
        End Property
        Public ReadOnly Property SamplingRate() As Integer
            Get
                ' This is 0 when the sampling rate bits are 1,1 or the version bits are the
                ' reserved pattern.
                Return vSamplingRate
            End Get
        End Property
        'Indicates if Frame is Padded or not
        'True means Padded, False means not Paddedg
        Public ReadOnly Property Padding() As Boolean
            Get
                Return vPadding
            End Get
        End Property
        Public ReadOnly Property ChannelMode() As ChannelModes
            Get
                Return vChannelMode
            End Get
        End Property
        'Mode extension is parameterized to 0 if not used (Stereo or joint stereo)
        Public ReadOnly Property ChannelModeExtension() As Byte
            Get
                ' Process fills this from bits 26 and 27 for every channel mode, and the value is
                ' read through the table that Layer selects.
                Return vChannelExt
            End Get
        End Property
        Public ReadOnly Property Copyrighted() As Boolean
            Get
                Return vCopyright
            End Get
        End Property
        Public ReadOnly Property OriginalMedia() As Boolean
            Get
                Return vOriginal
            End Get
        End Property
        Public ReadOnly Property Emphasis() As EmphasisModes
            Get
                Return vEmphasis
            End Get
        End Property

        Public ReadOnly Property FileName() As String
            Get
                ' For the stream constructor this is the stream's Name.
                Return vFileName
            End Get
        End Property

#End Region

#Region "Constructors"

        Public Sub New(ByVal FileName As String)
            Try
                Call InitialiseTables()
                vFileName = FileName
                ' The file is opened for reading with a 4-byte buffer while sharing read and
                ' write, so other open handles on the file do not block it.
                fs = New FileStream(vFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 4)
                vID3V1 = New ID3V1(fs)
                vID3V2 = New ID3V2(fs)
                ' The ID3V2 object decides where the audio starts, and the position is set here
                ' after both tag objects have been built from the same stream.
                fs.Position = vID3V2.Mp3Start
                Call Process()
                vTested = True
            Catch ex As Exception
                ' The exception is discarded, so callers learn of a failure only through IsMp3.
                vTested = False
            Finally
                ' Only the stream that this constructor opened is closed.
                If fs IsNot Nothing Then fs.Close()
            End Try
        End Sub
        ''' <summary>
        ''' The caller keeps ownership of FileObject: it is never closed here, and after a
        ''' successful parse it is left just past the four header bytes.
        ''' </summary>
        Public Sub New(ByRef FileObject As FileStream)
            Try
                Call InitialiseTables()
                fs = FileObject
                vID3V1 = New ID3V1(fs)
                vID3V2 = New ID3V2(fs)
                ' Name is read after the tag objects are built, so an exception here skips
                ' Process.
                vFileName = fs.Name
                fs.Position = vID3V2.Mp3Start
                Call Process()
                vTested = True
            Catch ex As Exception
                vTested = False
            End Try
        End Sub

#End Region

#Region "Private Processing Functions"

        ''Get BitArray, swap however to put Least significant first
        ''4 -> 31, 18 -> 60
        Private Sub Process()
            Dim ba As BitArray
            Dim Frame(3) As Byte
            ' If fewer than four bytes remain, the unread bytes of Frame stay zero and are decoded
            ' like any other.
            fs.Read(Frame, 0, 4)
            ' A BitArray built from a byte array puts each byte's least significant bit at the
            ' lower index, and the indices below are read from the array that SwapBits returns.
            ba = New BitArray(Frame)
            ba = ID3V2_Helper.SwapBits(ba)
            If Not ba(11) And Not ba(12) Then
                ' MPEG 2.5 is told apart from version 2 only by minor 5, and it shares the version
                ' 2 bit rate tables.
                vMajor = 2
                vMinor = 5
            ElseIf Not ba(11) And ba(12) Then
                ' The reserved version pattern is recorded as 0.0. That sends the bit rate to -2
                ' and matches no sampling rate branch.
                vMajor = 0
                vMinor = 0
            ElseIf ba(11) And Not ba(12) Then
                vMajor = 2
                vMinor = 0
            ElseIf ba(11) And ba(12) Then
                vMajor = 1
                vMinor = 0
            End If
            ' For example, bits 13,14 = 0,1 index LayerDesc(0,1) and give layer 3.
            vLayer = LayerDesc(b2i(ba(13)), b2i(ba(14)))
            vProtected = Not ba(15)
            ' For example, MPEG 1 layer 3 with bit rate bits 1,0,0,1 reads BitRateV1L3(1,0,0,1) =
            ' 128.
            If vMajor = 1 And vLayer = 1 Then
                vBitRate = BitRateV1L1(b2i(ba(16)), b2i(ba(17)), b2i(ba(18)), b2i(ba(19)))
            ElseIf vMajor = 1 And vLayer = 2 Then
                vBitRate = BitRateV1L2(b2i(ba(16)), b2i(ba(17)), b2i(ba(18)), b2i(ba(19)))
            ElseIf vMajor = 1 And vLayer = 3 Then
                vBitRate = BitRateV1L3(b2i(ba(16)), b2i(ba(17)), b2i(ba(18)), b2i(ba(19)))
            ElseIf vMajor = 2 And vLayer = 1 Then
                vBitRate = BitRateV2L1(b2i(ba(16)), b2i(ba(17)), b2i(ba(18)), b2i(ba(19)))
            ElseIf vMajor = 2 And (vLayer = 2 Or vLayer = 3) Then
                vBitRate = BitRateV2L2(b2i(ba(16)), b2i(ba(17)), b2i(ba(18)), b2i(ba(19)))
            Else
                ' This branch is reached when vMajor is 0 or vLayer is 0.
                vBitRate = -2
            End If
            ' For example, MPEG 1 with bits 20,21 = 0,1 gives 48000. No branch matches vMajor 0,
            ' so vSamplingRate then keeps its prior value, which is 0 on a new instance.
            If vMajor = 1 Then
                'MPEG version 1
                vSamplingRate = SamplingRateV10(b2i(ba(20)), b2i(ba(21)))
            ElseIf vMajor = 2 Then
                'MPEG v2 or 2.5
                If vMinor = 0 Then
                    'MPEG version 2
                    vSamplingRate = SamplingRateV20(b2i(ba(20)), b2i(ba(21)))
                Else
                    'MPEG version 2.5
                    vSamplingRate = SamplingRateV25(b2i(ba(20)), b2i(ba(21)))
                End If
            End If

            vPadding = ba(22)
            ' For example, channel mode bits 1,1 give SingleMono.
            vChannelMode = tChannelModes(b2i(ba(24)), b2i(ba(25)))
            ' Layer 3 names the stereo coding in use, the first bit for MS stereo and the second for
            ' intensity stereo; other layers, including layer 0, use the band table.
            If vLayer = 3 Then
                ' For example, bits 1,0 give MsStereo, which is stored as 2.
                vChannelExt = tChannelExtL3(b2i(ba(26)), b2i(ba(27)))
            Else
                vChannelExt = tChannelExtL1(b2i(ba(26)), b2i(ba(27)))
            End If

            ' Bits 28 and 29 map straight to the flags, with no table lookup.
            vCopyright = ba(28)
            vOriginal = ba(29)
            ' Emphasis bits 1,0 give the Reserved value, which is stored like the others without
            ' raising an error.
            vEmphasis = tEmp(b2i(ba(30)), b2i(ba(31)))

        End Sub

#End Region

    End Class
End Namespace
