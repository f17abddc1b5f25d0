Imports System.IO
Imports System.Net
Imports System.Text
Imports CalreTor
Imports CalreTor.FileNfo

''' <summary>
''' Tests for the ID3V1, ID3V2 and Mp3 readers, each run on a file built byte by byte from the
''' helpers below.
''' </summary>
Public Class FileNfoTests
    Inherits FolderTests


    Private Function Save(ByVal ParamArray parts As Byte()()) As String
        ' Each file gets a random name in the FolderTests folder, so tests never share one; the
        ' parts are joined in the order given.
        Dim file = Path.Combine(folder, Path.GetRandomFileName())
        IO.File.WriteAllBytes(file, parts.SelectMany(Function(part) part).ToArray())
        Return file
    End Function

    Private Shared Function Latin(ByVal text As String) As Byte()
        Return Encoding.ASCII.GetBytes(text)
    End Function

    ''' <summary>
    ''' A text frame's body: encoding byte 0, then the text.
    ''' </summary>
    Private Shared Function Text(ByVal value As String) As Byte()
        Return {CByte(0)}.Concat(Latin(value)).ToArray()
    End Function

    ''' <summary>
    ''' An ID3v2 frame with no flags; its size is synchsafe from version 4 on. Version 2 frames have a
    ''' three-byte size and no flags.
    ''' </summary>
    Private Shared Function Frame(ByVal major As Byte, ByVal id As String, ByVal body As Byte()) As Byte()
        ' Skip(1) drops the top byte of the plain four-byte size, so a 301-byte body gets the size
        ' 0, 1, 45.
        If major = 2 Then Return Latin(id).Concat(Size(body.Length, False).Skip(1)).Concat(body).ToArray()
        Return Latin(id).Concat(Size(body.Length, major >= 4)).Concat({CByte(0), CByte(0)}).Concat(body).ToArray()
    End Function

    Private Shared Function Tag(ByVal major As Byte, ByVal padding As Integer, ByVal ParamArray frames As Byte()()) As Byte()
        ' A padding of 0 makes New Byte(-1) {}, an empty array, so the tag then ends right at its
        ' last frame.
        Dim body = frames.SelectMany(Function(part) part).Concat(New Byte(padding - 1) {}).ToArray()
        ' After "ID3" come the major version, a zero revision byte and the flags byte at index 5,
        ' which some tests overwrite, then the synchsafe size of the body alone, 10 bytes less
        ' than the whole tag.
        Return Latin("ID3").Concat({major, CByte(0), CByte(0)}).Concat(Size(body.Length, True)).Concat(body).ToArray()
    End Function

    Private Shared Function Size(ByVal value As Integer, ByVal synchSafe As Boolean) As Byte()
        ' Writes value as four big-endian digits in base 128 or 256, each term being (value \ unit
        ' ^ n) Mod unit: 301 gives 0, 0, 2, 45 synchsafe (2 × 128 + 45) and 0, 0, 1, 45 plain (256
        ' + 45).
        Dim unit = If(synchSafe, 128, 256)
        Return {CByte(value \ unit ^ 3 Mod unit), CByte(value \ unit ^ 2 Mod unit), CByte(value \ unit Mod unit), CByte(value Mod unit)}
    End Function

    <Theory>
    <InlineData(&HFB, &H90, &H44, 1, 3, 128, 44100, FileNfo.Mp3.ChannelModes.JointStereo, 0)>
    <InlineData(&HFB, &H90, &H64, 1, 3, 128, 44100, FileNfo.Mp3.ChannelModes.JointStereo, FileNfo.Mp3.ChannelModesExtensionL3.MsStereo)>
    <InlineData(&HF3, &H84, &HC0, 2, 3, 64, 24000, FileNfo.Mp3.ChannelModes.SingleMono, 0)>
    <InlineData(&HFB, &HF0, &H0, 1, 3, -2, 44100, FileNfo.Mp3.ChannelModes.Stereo, 0)>
    Public Sub Mp3ReadsTheHeaderAfterTheID3V2Tag(ByVal b1 As Byte, ByVal b2 As Byte, ByVal b3 As Byte, ByVal major As Integer, ByVal layer As Integer, ByVal bitRate As Integer, ByVal samplingRate As Integer, ByVal mode As FileNfo.Mp3.ChannelModes, ByVal extension As Byte)
        ' Byte FF and the row's three bytes, then zeros up to 417 bytes, the frame length
        ' Media.Mp3 uses.
        Dim header = {CByte(&HFF), b1, b2, b3}.Concat(New Byte(412) {}).ToArray()
        ' The header follows a version 3 tag with one frame and 10 bytes of padding, so the reader
        ' must skip the whole tag before it finds the header.
        Dim mp3 As New FileNfo.Mp3(Save(Tag(3, 10, Frame(3, "TIT2", Text("Song"))), header))

        Assert.True(mp3.IsMp3)
        Assert.Equal(major, mp3.MpegVersionMajor)
        Assert.Equal(layer, mp3.Layer)
        Assert.Equal(bitRate, mp3.BitRate)
        Assert.Equal(samplingRate, mp3.SamplingRate)
        Assert.Equal(mode, mp3.ChannelMode)
        Assert.Equal(extension, mp3.ChannelModeExtension)
        Assert.False(mp3.Protection)
    End Sub

    <Fact>
    Public Sub ID3V1ReadsItsFieldsAndTheGenreName()
        ' A 128-byte block after 1000 zero bytes; genre 17 must come back as the name Rock.
        Dim tag As New ID3V1(Save(New Byte(999) {}, ID3V1("Title", "Artist", "Album", "2011", "Comment", 17)))

        Assert.True(tag.HasTag)
        Assert.Equal({"Tag", "Title", "Artist", "Album", "Year", "Comment", "Genre"}, tag.Properties.Keys.ToArray())
        Assert.Equal({"ID3V1", "Title", "Artist", "Album", "2011", "Comment", "Rock"}, tag.Properties.Values.ToArray())
    End Sub

    <Fact>
    Public Sub ID3V1FindsNoTagWithoutOneOrInAFileTooShort()
        ' The first file ends in no tag; the second starts with TAG but has only 9 bytes, less
        ' than a 128-byte block.
        Assert.False(New ID3V1(Save(New Byte(999) {})).HasTag)
        Assert.False(New ID3V1(Save(Latin("TAG short"))).HasTag)
    End Sub

    <Theory>
    <InlineData(2, "TT2", "TP1")>
    <InlineData(3, "TIT2", "TPE1")>
    <InlineData(4, "TIT2", "TPE1")>
    Public Sub ID3V2ReadsTextFramesAndWhereTheAudioStarts(ByVal major As Byte, ByVal titleFrame As String, ByVal artistFrame As String)
        ' A 300-character title gives a 301-byte body, more than one size byte holds, so reading a
        ' version 4 synchsafe size as plain, or the reverse, would give the wrong length.
        Dim title = New String("t"c, 300)
        Dim tagBytes = Tag(major, 10, Frame(major, titleFrame, Text(title)), Frame(major, artistFrame, Text("Band")))
        Dim id3 As New ID3V2(Save(tagBytes, New Byte(99) {}))

        Assert.True(id3.HasTag)
        Assert.Equal(major, id3.VersionMajor)
        Assert.Equal(title, id3.TextProperties("Title"))
        Assert.Equal("Band", id3.TextProperties("Artist"))
        ' Mp3Start is the length of the whole tag: 10 header bytes, the frames and the padding,
        ' but none of the 100 bytes after it.
        Assert.Equal(tagBytes.Length, id3.Mp3Start)
    End Sub

    <Theory>
    <InlineData(0, "iso-8859-1", False)>
    <InlineData(1, "utf-16", True)>
    <InlineData(1, "utf-16BE", True)>
    <InlineData(2, "utf-16BE", False)>
    Public Sub ID3V2DecodesEachTextEncoding(ByVal encodingByte As Byte, ByVal name As String, ByVal marked As Boolean)
        ' Byte 0 is ISO-8859-1, 1 is UTF-16 led by a byte order mark and 2 is UTF-16BE with none;
        ' the two rows with byte 1 carry the little- and the big-endian mark, which the reader
        ' must follow.
        Dim coding = Encoding.GetEncoding(name)
        Dim body = {encodingByte}.Concat(If(marked, coding.GetPreamble(), New Byte() {})).Concat(coding.GetBytes("Ünïcode")).ToArray()
        Dim id3 As New ID3V2(Save(Tag(3, 10, Frame(3, "TIT2", body))))

        Assert.Equal("Ünïcode", id3.TextProperties("Title"))
    End Sub

    Private Shared Function Picture(ByVal mime As String, ByVal description As String, ByVal data As Byte()) As Byte()
        ' The body holds encoding 0, the MIME type and a zero, the byte 3, the description and a
        ' zero, then the data.
        Return {CByte(0)}.Concat(Latin(mime)).Concat({CByte(0), CByte(3)}).Concat(Latin(description)).Concat({CByte(0)}).Concat(data).ToArray()
    End Function

    <Fact>
    Public Sub ID3V2KeepsAPictureUnderItsDescriptionAndFetchesALinkFromTheWebOnly()
        Dim image As Byte() = {137, 80, 78, 71}
        ' Port 0 lets the system pick a free port; the probe is stopped at once so the
        ' HttpListener can take that port.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim web = $"http://127.0.0.1:{CType(probe.LocalEndpoint, IPEndPoint).Port}/"
        probe.Stop()
        Using server As New HttpListener
            server.Prefixes.Add(web)
            server.Start()
            server.BeginGetContext(Sub(request)
                                       Dim response = server.EndGetContext(request).Response
                                       response.OutputStream.Write(image, 0, image.Length)
                                       response.Close()
                                   End Sub, Nothing)
            ' A MIME type of "-->" marks the data as a link, as in ID3v2: the http link must be
            ' fetched into the image bytes, while the file URI of a saved copy must give Nothing.
            Dim pictures = {Frame(3, "APIC", Picture("image/png", "Cover", image)),
                            Frame(3, "APIC", Picture("-->", "Web", Latin(web & "cover.png"))),
                            Frame(3, "APIC", Picture("-->", "Local", Latin(New Uri(Save(image)).AbsoluteUri)))}
            Dim id3 As New ID3V2(Save(Tag(3, 10, pictures)))

            Assert.Equal(image, id3.BinaryProperties("Cover"))
            Assert.Equal(image, id3.BinaryProperties("Web"))
            Assert.Null(id3.BinaryProperties("Local"))
        End Using
    End Sub

    <Fact>
    Public Sub ID3V2UndoesTheUnsynchronisationOfATag()
        Dim image As Byte() = {255, 216, 255, 224}
        Dim bytes = Tag(3, 10, Frame(3, "APIC", Picture("image/jpeg", "Cover", image))).ToList()
        ' The flag, and the zero byte that unsynchronisation puts between FF and E0, in place of one
        ' byte of padding.
        bytes(5) = &H80
        bytes.Insert(bytes.LastIndexOf(224), 0)
        bytes.RemoveAt(bytes.Count - 1)
        Dim id3 As New ID3V2(Save(bytes.ToArray()))

        Assert.Equal(image, id3.BinaryProperties("Cover"))
    End Sub

    <Theory>
    <InlineData(3)>
    <InlineData(4)>
    Public Sub ID3V2SkipsAnExtendedHeader(ByVal major As Byte)
        ' Version 3 counts the six bytes after the size; version 4 counts the size bytes too.
        Dim extended = If(major = 3, New Byte() {0, 0, 0, 6, 0, 0, 0, 0, 0, 0}, New Byte() {0, 0, 0, 6, 1, 0})
        Dim tagBytes = Tag(major, 0, extended, Frame(major, "TIT2", Text("Song")))
        ' Setting 40 hex in the flags byte marks the extended header, which the reader must skip
        ' to reach the TIT2 frame.
        tagBytes(5) = &H40
        Dim id3 As New ID3V2(Save(tagBytes, New Byte(99) {}))

        Assert.Equal("Song", id3.TextProperties("Title"))
    End Sub

    <Fact>
    Public Sub ID3V2ReadsATagThatEndsRightAfterItsLastFrame()
        ' With no padding the MP3 frame header comes right after the last frame, so neither reader
        ' has zeros to show where the tag ends.
        Dim tagBytes = Tag(3, 0, Frame(3, "TIT2", Text("Song Two")), Frame(3, "TPE1", Text("Artist Two")))
        Dim header = {CByte(&HFF), CByte(&HFB), CByte(&H90), CByte(&H44)}.Concat(New Byte(412) {}).ToArray()
        Dim file = Save(tagBytes, header)

        Dim id3 As New ID3V2(file)
        Assert.Equal("Song Two", id3.TextProperties("Title"))
        Assert.Equal("Artist Two", id3.TextProperties("Artist"))
        Assert.True(New FileNfo.Mp3(file).IsMp3)
    End Sub

    <Fact>
    Public Sub ID3V2KeepsAUserLinkUnderItsDescriptionAndAnotherUnderItsName()
        ' WXXX holds encoding 0, the description Home and a zero, then the link; WOAR holds only
        ' the link and must be kept under its name, Official artist URI.
        Dim body = Text("Home").Concat({CByte(0)}).Concat(Latin("http://example.org/a")).ToArray()
        Dim id3 As New ID3V2(Save(Tag(3, 10, Frame(3, "WXXX", body), Frame(3, "WOAR", Latin("http://example.org/b")))))

        Assert.Equal("http://example.org/a", id3.TextProperties("Home"))
        Assert.Equal("http://example.org/b", id3.TextProperties("Official artist URI"))
    End Sub

    <Fact>
    Public Sub ID3V2KeepsCommentsUnderTheirDescription()
        ' COMM holds an encoding byte, three language bytes, a description and a zero, then the
        ' text; Text("eng") supplies the encoding byte and the language at once.
        Dim described = Text("eng").Concat(Latin("Desc")).Concat({CByte(0)}).Concat(Latin("Nice song")).ToArray()
        Dim plain = Text("eng").Concat({CByte(0)}).Concat(Latin("Plain comment")).ToArray()
        ' An empty description is kept as Comments; here four zero bytes give encoding 0 and a
        ' language of zeros.
        Dim noLanguage = New Byte(3) {}.Concat(Latin("Other")).Concat({CByte(0)}).Concat(Latin("No language")).ToArray()
        Dim id3 As New ID3V2(Save(Tag(3, 10, Frame(3, "COMM", described), Frame(3, "COMM", plain), Frame(3, "COMM", noLanguage))))

        Assert.Equal("Nice song", id3.TextProperties("Desc"))
        Assert.Equal("Plain comment", id3.TextProperties("Comments"))
        Assert.Equal("No language", id3.TextProperties("Other"))
    End Sub

    <Fact>
    Public Sub EachReaderClosesTheFileItOpens()
        Dim file = Save(Tag(3, 10, Frame(3, "TIT2", Text("Song"))), {255, 251, 144, 68}, New Byte(412) {}, ID3V1("Title", "", "", "", "", 0))
        Dim readers As Func(Of Object)() = {Function() New ID3V1(file), Function() New ID3V2(file), Function() New FileNfo.Mp3(file)}
        For Each read In readers
            read()
            ' FileShare.None fails while another handle to the file is open, so this throws if the
            ' reader left its file open.
            IO.File.Open(file, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
        Next
    End Sub

End Class
