Imports System.IO
Imports System.IO.FileStream
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Security.Cryptography


Namespace FileNfo

    Public Class ID3V2

        Public ReadOnly Property FileName As String
            Get
                Return vFileName
            End Get
        End Property

        Public ReadOnly Property VersionMajor As Byte
            Get
                Return vMajor
            End Get
        End Property

        Public ReadOnly Property VersionMinor As Byte
            Get
                Return vMinor
            End Get
        End Property

        Public ReadOnly Property TextProperties As Dictionary(Of String, String)
            Get
                Return vProps
            End Get
        End Property

        Public ReadOnly Property BinaryProperties As Dictionary(Of String, Byte())
            Get
                Return vPropsBinary
            End Get
        End Property

        ''' <summary>
        ''' True only when a tag header passed the checks in Process, the tag was not compressed,
        ''' and at least one frame was stored besides the "Tag" marker entry.
        ''' </summary>
        Public ReadOnly Property HasTag As Boolean
            Get
                Return vTested
            End Get
        End Property

        ''' <summary>
        ''' Byte offset where the audio follows the tag: the declared tag length plus the 10-byte
        ''' header, or 0 when no tag header was recognised.
        ''' </summary>
        Public ReadOnly Property Mp3Start As Integer
            Get
                Return vMp3Start
            End Get
        End Property

#Region "Private"
        Private vFileName As String
        ''' <summary>
        ''' Only used while Process runs; the file-name constructor disposes it once parsing ends.
        ''' </summary>
        Private fs As FileStream
        Private vProps As New Dictionary(Of String, String)
        Private vPropsBinary As New Dictionary(Of String, Byte())
        Private vMajor, vMinor As Byte
        ''' <summary>
        ''' vFrameSize is the length of a frame name (4 from v2.3 on, 3 before), vFrameSizeHeader
        ''' the full frame header length (10 or 6), and vTagLen the tag body length read from header
        ''' bytes 6 to 9.
        ''' </summary>
        Private vFrameSize, vFrameSizeHeader, vTagLen As Int32
        Private vMp3Start As Integer = 0
        Private vUnsynch As Boolean
        Private vCompression As Boolean
        Private vExtended As Boolean
        Private vFooter As Boolean
        Private vTested As Boolean = False

#End Region


        ''' <summary>
        ''' Opens the file read-only but lets other handles keep reading and writing it; the Using
        ''' block closes the stream as soon as parsing finishes.
        ''' </summary>
        Public Sub New(FileName As String)
            vFileName = FileName
            fs = New FileStream(vFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using fs
                Process()
            End Using
        End Sub

        ''' <summary>
        ''' The caller keeps ownership of the stream, which is not closed here; its Position is
        ''' moved to 0 and then past the header and tag.
        ''' </summary>
        Public Sub New(ByRef FileObject As FileStream)
            Me.fs = FileObject
            vFileName = fs.Name
            Process()
        End Sub

        ''' <summary>
        ''' Reads the 10-byte header, gathers the flags, loads the whole tag body into memory, then
        ''' walks its frames one header at a time and hands each body to ProcessFrameData.
        ''' </summary>
        Private Sub Process()
            Dim bTmp(9) As Byte
            fs.Position = 0
            fs.Read(bTmp, 0, 10)

            If bTmp(0) = 73 And bTmp(1) = 68 And bTmp(2) = 51 Then 'ID3 in ASCII
                ' A version byte of &HFF makes the tag count as absent.
                If bTmp(3) = &HFF Or bTmp(4) = &HFF Then
                    Me.vTested = False
                    Exit Sub
                End If 'According to specs it should not happen.
                ' Each size byte must keep its top bit clear, as in a synchsafe integer; larger
                ' values make the header count as invalid.
                If bTmp(6) > &H80 Or bTmp(7) > &H80 Or bTmp(8) > &H80 Or bTmp(9) > &H80 Then
                    Me.vTested = False
                    Exit Sub
                End If

                ' Always added first, so the property count is already 1 before any frame is
                ' decoded.
                vProps.Add("Tag", "ID3V2")
                vMajor = bTmp(3)
                vMinor = bTmp(4)
                vFrameSize = IIf(vMajor > &H2, 4, 3)
                vFrameSizeHeader = IIf(vMajor > &H2, 10, 6)
                vTagLen = ID3V2_Helper.GetSize(bTmp, &H6, 4, True)
                ' The body read below starts at position 10, so audio begins right after it: a tag
                ' length of 4086 gives Mp3Start 4096.
                vMp3Start = vTagLen + 10
                vUnsynch = ID3V2_Helper.GetBIT(bTmp(5), 0)

                ' From v2.3 on, bit 1 of the flag byte marks an extended header; for v2.2 the same
                ' bit marks compression, and a compressed tag is not parsed at all.
                If vMajor > 2 Then
                    vCompression = False
                    vExtended = ID3V2_Helper.GetBIT(bTmp(5), 1)
                    If vMajor > 4 Then
                        vFooter = ID3V2_Helper.GetBIT(bTmp(5), 3)
                    Else
                        vFooter = False
                    End If
                Else '2.0 & 2.1
                    vCompression = ID3V2_Helper.GetBIT(bTmp(5), 1)
                    vExtended = False
                    vFooter = False
                End If

                If vCompression = False Then

                    Dim bTag((vTagLen - 1)) As Byte
                    Dim bNew() As Byte = {}
                    Dim j As Int32 = -1
                    Dim i As Int32
                    Dim Name As String
                    Dim NameSum As Integer
                    Dim FlagCompression As Boolean
                    Dim bBody() As Byte
                    Dim sz As Integer
                    Dim FlagUnsynch As Boolean
                    Dim n As Integer

                    fs.Position = 10
                    fs.Read(bTag, 0, vTagLen)

                    ' Whole-tag unsynchronisation is reversed only below v2.4; for v2.4 the
                    ' per-frame flag read further down is used instead.
                    If vUnsynch Then
                        If vMajor < 4 Then bTag = ID3V2_Helper.DeUnsynch(bTag)

                    End If

                    ' Run after de-unsynchronising, so the extended header is removed from the
                    ' already restored bytes and frame parsing can start at index 0.
                    If vExtended Then bTag = ID3V2_Helper.RemoveExtended(bTag, vMajor)

                    i = 0

                    ' Walks frames back to back: a v2.3 frame at i = 0 with size 20 has its body
                    ' at bytes 10 to 29, and the next header starts at i = 30.
                    Do While i < bTag.Length
                        '#Frame Header
                        Name = ID3V2_Helper.GetArrayPart(bTag, i, vFrameSize)
                        NameSum = ID3V2_Helper.CalculateArrayPart(bTag, i, vFrameSize)
                        ' The size sits right after the name; only v2.4 passes True to GetSize, as
                        ' v2.3 frame sizes are plain 32-bit values and v2.2 uses 3 bytes.
                        sz = IIf(vMajor > &H2, ID3V2_Helper.GetSize(bTag, i + 4, 4, vMajor >= &H4), ID3V2_Helper.GetSize(bTag, i + 3, 3, False)) 'Get size of each frame.

                        '#Flags
                        FlagCompression = False
                        FlagUnsynch = False
                        bBody = {}
                        j = -1
                        ' A name that CalculateArrayPart reduces to zero ends the walk, which
                        ' stops the loop when it reaches zero padding after the last frame.
                        If NameSum = 0 Then Exit Do
                        If vMajor > 2 Then 'Only 2.2 hasn't any flags for each frame.
                            If vMajor >= 4 Then
                                ' The flags are read from the last header byte (i + 9), so v2.2
                                ' frames, which have no flag bytes, are never marked as
                                ' compressed.
                                FlagCompression = ID3V2_Helper.GetBIT(bTag(i + (vFrameSizeHeader - 1)), 4)
                            Else
                                'ID3-2.3 https://id3.org/id3v2.3.0
                                'Reserved            = %v0000000
                                FlagCompression = ID3V2_Helper.GetBIT(bTag(i + (vFrameSizeHeader - 1)), 0)
                            End If
                        End If

                        ' Compressed frames are skipped but still stepped over by their size, so
                        ' later frames remain reachable.
                        If Not FlagCompression Then
                            If vMajor >= 4 Then FlagUnsynch = ID3V2_Helper.GetBIT(bTag(i + (vFrameSizeHeader - 1)), 6)

                            ' Copies exactly sz bytes after the header; with sz = 0 the loop does
                            ' not run and bBody stays empty.
                            For n = (i + (vFrameSizeHeader)) To ((i + sz - 1) + vFrameSizeHeader)
                                j += 1
                                ReDim Preserve bBody(0 To j)
                                bBody(j) = bTag(n)
                            Next

                            If FlagUnsynch Then bBody = ID3V2_Helper.DeUnsynch(bBody)

                            ' Empty bodies are never decoded, so zero-length frames add nothing to
                            ' the dictionaries.
                            If bBody.Length > 0 Then ProcessFrameData(bBody, Name)
                        End If

                        i += sz + vFrameSizeHeader
                    Loop

                    ' Needs more than one entry because the "Tag" marker already counts as one, so
                    ' a header with no usable frame reports no tag.
                    vTested = ((vProps.Count + vPropsBinary.Count) > 1)
                End If
            Else
                Me.vTested = False
            End If
        End Sub

        ''' <summary>
        ''' Picks a decoder by frame name, uses a description found in the frame as the property
        ''' name in place of the friendly name, and then merges the result into the text or binary
        ''' dictionary.
        ''' </summary>
        Private Sub ProcessFrameData(ByRef InBytes() As Byte, FrameName As String)

            Const EMPTY_STR As String = ""

            Dim oStr As String = EMPTY_STR
            Dim oImg() As Byte = {}
            Dim oIsImg As Boolean = False

            Dim oPropName As String = ID3V2_Helper.GetFrameFriendlyName(FrameName)

            ' Every name starting with W is a link frame; only WXX* frames carry a description
            ' before the URL.
            If FrameName Like "W*" Then
                Dim WL As WebLink = New WebLink(InBytes, FrameName Like "WXX*")
                If WL.Description.Length > 0 Then oPropName = WL.Description
                oStr = WL.URI.ToString
            ElseIf FrameName Like "T*" Then
                oStr = ID3V2_Helper.GetText(InBytes, -1)
            Else 'Advanced Types: COMMENT, PICTURE, etc.
                Select Case FrameName
                    Case "COM", "COMM" 'COMMENT (ID3v2/file identifier      "COM"
                        Dim c As New TextComment(InBytes)
                        oStr = c.Content
                        If c.Description.Length <> 0 Then oPropName = c.Description

                    Case "APIC" 'attached picture   "APIC"
                        Dim a As AttachedPicture = New AttachedPicture(InBytes, Me.vMajor)
                        If a.Description.Length > 0 Then oPropName = a.Description
                        oImg = a.ImageData
                        oIsImg = True

                    Case Else
                        oStr = ID3V2_Helper.GetText(InBytes, -1)
                End Select
            End If

            If oIsImg Then
                ' Pictures keep the first one stored under a given name; later ones with the same
                ' name are dropped.
                If Not vPropsBinary.ContainsKey(oPropName) Then vPropsBinary.Add(oPropName, oImg)
            Else
                ' Empty strings and strings still holding a NUL character are not stored; a
                ' repeated name gets its new value appended on a new line.
                If oStr.Length > 0 And Not oStr.Contains(Chr(0)) Then
                    If vProps.ContainsKey(oPropName) Then
                        vProps(oPropName) += vbCrLf + oStr
                    Else
                        vProps.Add(oPropName, oStr)
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Splits an attached-picture frame into description, MIME type or format, picture type and
        ''' image bytes, fetching the image over the web when the frame holds a link.
        ''' </summary>
        Private Class AttachedPicture
            Private vDesc As String = ""
            Private vMime As String = ""
            Private vType As String = ""
            Private vImg() As Byte

            Public ReadOnly Property Description As String
                Get
                    Return vDesc
                End Get
            End Property

            Public ReadOnly Property MimeType As String
                Get
                    Return vMime
                End Get
            End Property

            Public ReadOnly Property ImageType As String
                Get
                    Return vType
                End Get
            End Property

            Public ReadOnly Property ImageData As Byte()
                Get
                    Return vImg
                End Get
            End Property

            ''' <summary>
            ''' Layout: encoding byte, NUL-terminated MIME string, picture-type byte, NUL-terminated
            ''' description, image data. For bytes 0,"image/png",0,3,"A",0,... the MIME ends at
            ''' index 10, the type is read at 11, the description is byte 12 and the image starts at
            ''' 14.
            ''' </summary>
            Private Sub Process23(ByRef InBytes() As Byte)
                Dim Desc As String = ""
                Dim ImgType As String = ""
                Dim Mime As String = ""
                Dim eByte As Integer
                Dim j, n As Integer
                Dim vTmp() As Byte
                Dim ImageData() As Byte

                eByte = InBytes(0)

                For j = 1 To InBytes.Length - 1
                    If InBytes(j) = 0 Then
                        ' Steps past the terminator so j points at the picture-type byte after the
                        ' loop.
                        j += 1
                        Exit For
                    Else
                        Mime += Chr(InBytes(j))
                    End If
                Next

                ImgType = ID3V2_Helper.GetPictureFriendlyName(InBytes(j))

                n = j + 1
                For j = n To InBytes.Length - 1
                    If InBytes(j) = 0 Then Exit For 'Desc
                Next

                If (j - n) > 0 Then 'Desc
                    vTmp = ID3V2_Helper.GetArrayPartB(InBytes, n, j - n)
                    Desc = ID3V2_Helper.GetText(vTmp, eByte)
                End If

                ' A MIME string of "-->" means the data after the description is a URL; any
                ' failure while parsing or downloading leaves the image as Nothing instead of
                ' throwing.
                If Mime = "-->" Then 'Link
                    Try
                        Using mClient As WebClient = New WebClient()
                            Dim oURI As Uri = New Uri(ID3V2_Helper.GetArrayPart(InBytes, j + 1, -1)) 'Retrieve the URL
                            'Only a web address is fetched, never a local file or another scheme
                            If oURI.Scheme <> Uri.UriSchemeHttp And oURI.Scheme <> Uri.UriSchemeHttps Then Throw New NotSupportedException(oURI.Scheme)
                            ImageData = mClient.DownloadData(oURI)
                            ' For a link, the MIME type stored is the one the server reports.
                            Mime = mClient.ResponseHeaders.Item("Content-Type")
                        End Using

                    Catch ex As Exception
                        ImageData = Nothing
                    End Try
                Else
                    ImageData = ID3V2_Helper.GetArrayPartB(InBytes, j + 1, -1)
                End If

                Me.vImg = ImageData
                Me.vType = ImgType
                Me.vDesc = Desc
                Me.vMime = Mime
            End Sub

            ''' <summary>
            ''' Layout: encoding byte, three-character image format, picture-type byte, then a
            ''' NUL-terminated description from index 5 and the image data after it.
            ''' </summary>
            Private Sub Process20(ByRef InBytes() As Byte)
                Dim Desc As String = ""
                Dim eByte As Integer
                Dim ImgFormat As String = ""
                Dim ImgType As String = ""
                Dim Img As String
                Dim j As Integer
                Dim vTmp() As Byte
                Dim ImageData() As Byte

                Img = ""

                eByte = InBytes(0)
                Img += Chr(InBytes(1))
                Img += Chr(InBytes(2))
                Img += Chr(InBytes(3))
                ImgType = ID3V2_Helper.GetPictureFriendlyName(InBytes(4))

                For j = 5 To InBytes.Length - 1
                    If InBytes(j) = 0 Then Exit For 'Desc
                Next

                If (j - 5) > 0 Then 'Desc
                    vTmp = ID3V2_Helper.GetArrayPartB(InBytes, 5, j - 5)
                    Desc = ID3V2_Helper.GetText(vTmp, eByte)
                End If

                If Img = "-->" Then 'Link
                    Try
                        Using mClient As WebClient = New WebClient()
                            Dim oURI As Uri = New Uri(ID3V2_Helper.GetArrayPart(InBytes, j + 1, -1)) 'Retrieve the URL
                            'Only a web address is fetched, never a local file or another scheme
                            If oURI.Scheme <> Uri.UriSchemeHttp And oURI.Scheme <> Uri.UriSchemeHttps Then Throw New NotSupportedException(oURI.Scheme)
                            ImageData = mClient.DownloadData(oURI)
                            ImgFormat = mClient.ResponseHeaders.Item("Content-Type")
                        End Using

                    Catch ex As Exception
                        ImageData = Nothing
                    End Try

                Else
                    'Determine Image type
                    Select Case Img.ToUpper
                        Case "JPG"
                            ImgFormat = "image/jpeg"
                        Case "PNG"
                            ImgFormat = "image/png"
                    End Select

                    ImageData = ID3V2_Helper.GetArrayPartB(InBytes, j + 1, -1)
                End If

                Me.vImg = ImageData
                Me.vType = ImgType
                Me.vDesc = Desc
                Me.vMime = ImgFormat
            End Sub

            ''' <summary>
            ''' Any nonzero major version selects the layout with a NUL-terminated MIME string; only
            ''' zero selects the three-character format layout.
            ''' </summary>
            Public Sub New(ByRef InBytes() As Byte, VersionMajor As Byte)
                If VersionMajor > &H0 Then
                    Process23(InBytes)
                Else
                    Process20(InBytes)
                End If
            End Sub


        End Class

        ''' <summary>
        ''' Reads a URL link frame into a Uri, plus the description that user-defined link frames
        ''' carry before the URL.
        ''' </summary>
        Private Class WebLink
            Private vDesc As String
            Private vURI As Uri

            Public ReadOnly Property Description As String
                Get
                    Return vDesc
                End Get
            End Property

            Public ReadOnly Property URI As Uri
                Get
                    Return vURI
                End Get
            End Property

            Private Sub Process(ByRef InBytes() As Byte, ByVal UserDefined As Boolean)
                Dim Desc As String = ""
                Dim i As Integer
                Dim vTmp() As Byte

                ' Searches for the first NUL from index 1, past the encoding byte, so for a WXX
                ' frame i marks the end of the description.
                For i = &H1 To InBytes.Length - 1
                    If InBytes(i) = 0 Then Exit For
                Next
                ' With i = -1 the URL below is read from index 0 and no description is taken.
                If Not UserDefined Then i = -1 'Other link frames hold the URL alone

                ' A description is only kept when the terminator lies at index 3 or later; the
                ' first i bytes are decoded, starting at index 0.
                If i > 2 Then
                    vTmp = ID3V2_Helper.GetArrayPartB(InBytes, 0, i)
                    Desc = ID3V2_Helper.GetText(vTmp, -1)
                End If


                Try
                    vTmp = ID3V2_Helper.GetArrayPartB(InBytes, i + 1, -1)
                    Me.vURI = New Uri(ID3V2_Helper.GetText(vTmp, -1))
                Catch ex As Exception
                    ' Text that does not parse as a URI becomes about:blank, so URI is never
                    ' Nothing after construction.
                    Me.vURI = New Uri("about:blank")
                End Try

                'Assign to properties
                Me.vDesc = Desc
            End Sub

            Public Sub New(ByRef InBytes() As Byte, ByVal UserDefined As Boolean)
                Process(InBytes, UserDefined)
            End Sub

        End Class

        ''' <summary>
        ''' Splits a comment frame into a three-letter language code, a NUL-terminated short
        ''' description and the comment text that follows.
        ''' </summary>
        Private Class TextComment
            'Decoder for Comments frame "COMM"

            Private vDesc As String
            Private vLangISO As String
            Private vContent As String

            Public ReadOnly Property Description As String
                Get
                    Return vDesc
                End Get
            End Property

            Public ReadOnly Property LanguageISO As String
                Get
                    Return vLangISO
                End Get
            End Property

            Public ReadOnly Property Content As String
                Get
                    Return vContent
                End Get
            End Property


            Private Sub Process(ByRef InBytes() As Byte)
                Dim ProgDescription As String = ""
                Dim FullText As String = ""
                Dim LanguageISO As String = ""
                Dim FoundLangISO As Boolean = False

                Dim j As Integer
                Dim vTmp() As Byte

                ' When the three bytes from index 0 reduce to zero, "eng" is preset and the
                ' language bytes read below are ignored because the code is already three
                ' characters long.
                If ID3V2_Helper.CalculateArrayPart(InBytes, 0, 3) = 0 Then
                    'Get Language code (ISO not gettable)
                    LanguageISO = "eng"
                End If

                ' Bytes 1 to 3 are the language and the description starts at index 4; the loop
                ' leaves j at the first byte after the description's NUL. For 0,"eng","D",0,"hi"
                ' the language is eng, the description "D" and the text starts at 6.
                For j = 1 To InBytes.Length - 1
                    'Get Language code (ISO not gettable)
                    If j < 4 Then
                        If LanguageISO.Length < 3 Then LanguageISO += Chr(InBytes(j))
                        Continue For
                    ElseIf Not FoundLangISO Then
                        If InBytes(j) = 0 Then
                            FoundLangISO = True
                            Continue For
                        Else
                            ProgDescription += Chr(InBytes(j))
                            Continue For
                        End If
                    Else
                        Exit For
                    End If
                Next

                ' When no NUL ends the description, j ends past the last byte and the content
                ' stays empty.
                If j < InBytes.Length Then
                    vTmp = ID3V2_Helper.GetArrayPartB(InBytes, j, -1)
                    FullText = ID3V2_Helper.GetText(vTmp, -1)
                End If

                vDesc = ProgDescription
                ' The language code is stored in lower case whatever its case in the frame.
                vLangISO = LanguageISO.ToLower
                vContent = FullText

            End Sub

            Public Sub New(ByRef InBytes() As Byte)
                Process(InBytes)
            End Sub
        End Class

    End Class

End Namespace
