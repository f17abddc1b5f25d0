Imports System.IO
Imports System.Text
Imports CalreTor
Imports CalreTor.FileNfo

Public Class FileNfoTests
    Inherits FolderTests


    Private Function Save(ByVal ParamArray parts As Byte()()) As String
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
    ''' An ID3v2 frame with no flags; its size is synchsafe from version 4 on.
    ''' </summary>
    Private Shared Function Frame(ByVal major As Byte, ByVal id As String, ByVal body As Byte()) As Byte()
        Return Latin(id).Concat(Size(body.Length, major >= 4)).Concat({CByte(0), CByte(0)}).Concat(body).ToArray()
    End Function

    Private Shared Function Tag(ByVal major As Byte, ByVal padding As Integer, ByVal ParamArray frames As Byte()()) As Byte()
        Dim body = frames.SelectMany(Function(part) part).Concat(New Byte(padding - 1) {}).ToArray()
        Return Latin("ID3").Concat({major, CByte(0), CByte(0)}).Concat(Size(body.Length, True)).Concat(body).ToArray()
    End Function

    Private Shared Function Size(ByVal value As Integer, ByVal synchSafe As Boolean) As Byte()
        Dim unit = If(synchSafe, 128, 256)
        Return {CByte(value \ unit ^ 3 Mod unit), CByte(value \ unit ^ 2 Mod unit), CByte(value \ unit Mod unit), CByte(value Mod unit)}
    End Function

    <Theory>
    <InlineData(&HFB, &H90, &H44, 1, 3, 128, 44100, FileNfo.Mp3.ChannelModes.JointStereo)>
    <InlineData(&HF3, &H84, &HC0, 2, 3, 64, 24000, FileNfo.Mp3.ChannelModes.SingleMono)>
    <InlineData(&HFB, &HF0, &H0, 1, 3, -2, 44100, FileNfo.Mp3.ChannelModes.Stereo)>
    Public Sub Mp3ReadsTheHeaderAfterTheID3V2Tag(ByVal b1 As Byte, ByVal b2 As Byte, ByVal b3 As Byte, ByVal major As Integer, ByVal layer As Integer, ByVal bitRate As Integer, ByVal samplingRate As Integer, ByVal mode As FileNfo.Mp3.ChannelModes)
        Dim header = {CByte(&HFF), b1, b2, b3}.Concat(New Byte(412) {}).ToArray()
        Dim mp3 As New FileNfo.Mp3(Save(Tag(3, 10, Frame(3, "TIT2", Text("Song"))), header))

        Assert.True(mp3.IsMp3)
        Assert.Equal(major, mp3.MpegVersionMajor)
        Assert.Equal(layer, mp3.Layer)
        Assert.Equal(bitRate, mp3.BitRate)
        Assert.Equal(samplingRate, mp3.SamplingRate)
        Assert.Equal(mode, mp3.ChannelMode)
        Assert.False(mp3.Protection)
    End Sub

    <Fact>
    Public Sub ID3V1ReadsItsFieldsAndTheGenreName()
        Dim tag As New ID3V1(Save(New Byte(999) {}, ID3V1("Title", "Artist", "Album", "2011", "Comment", 17)))

        Assert.True(tag.HasTag)
        Assert.Equal({"Tag", "Title", "Artist", "Album", "Year", "Comment", "Genre"}, tag.Properties.Keys.ToArray())
        Assert.Equal({"ID3V1", "Title", "Artist", "Album", "2011", "Comment", "Rock"}, tag.Properties.Values.ToArray())
    End Sub

    <Fact>
    Public Sub ID3V1FindsNoTagWithoutOneOrInAFileTooShort()
        Assert.False(New ID3V1(Save(New Byte(999) {})).HasTag)
        Assert.False(New ID3V1(Save(Latin("TAG short"))).HasTag)
    End Sub

    <Theory>
    <InlineData(3)>
    <InlineData(4)>
    Public Sub ID3V2ReadsTextFramesAndWhereTheAudioStarts(ByVal major As Byte)
        Dim title = New String("t"c, 200)
        Dim tagBytes = Tag(major, 10, Frame(major, "TIT2", Text(title)), Frame(major, "TPE1", Text("Band")))
        Dim id3 As New ID3V2(Save(tagBytes, New Byte(99) {}))

        Assert.True(id3.HasTag)
        Assert.Equal(major, id3.VersionMajor)
        Assert.Equal(title, id3.TextProperties("Title"))
        Assert.Equal("Band", id3.TextProperties("Artist"))
        Assert.Equal(tagBytes.Length, id3.Mp3Start)
    End Sub

    <Fact>
    Public Sub ID3V2ReadsAUtf16Frame()
        Dim body = {CByte(1)}.Concat(Encoding.Unicode.GetPreamble()).Concat(Encoding.Unicode.GetBytes("Ünïcode")).ToArray()
        Dim id3 As New ID3V2(Save(Tag(3, 10, Frame(3, "TIT2", body))))

        Assert.Equal("Ünïcode", id3.TextProperties("Title").TrimStart(ChrW(&HFEFF)))
    End Sub

    <Fact>
    Public Sub ID3V2KeepsAPictureUnderItsDescription()
        Dim image As Byte() = {137, 80, 78, 71}
        Dim body = {CByte(0)}.Concat(Latin("image/png")).Concat({CByte(0), CByte(3)}).Concat(Latin("Cover")).Concat({CByte(0)}).Concat(image).ToArray()
        Dim id3 As New ID3V2(Save(Tag(3, 10, Frame(3, "APIC", body))))

        Assert.Equal(image, id3.BinaryProperties("Cover"))
    End Sub

    <Fact>
    Public Sub ID3V2ReadsATagThatEndsRightAfterItsLastFrame()
        Dim tagBytes = Tag(3, 0, Frame(3, "TIT2", Text("Song Two")), Frame(3, "TPE1", Text("Artist Two")))
        Dim header = {CByte(&HFF), CByte(&HFB), CByte(&H90), CByte(&H44)}.Concat(New Byte(412) {}).ToArray()
        Dim file = Save(tagBytes, header)

        Dim id3 As New ID3V2(file)
        Assert.Equal("Song Two", id3.TextProperties("Title"))
        Assert.Equal("Artist Two", id3.TextProperties("Artist"))
        Assert.True(New FileNfo.Mp3(file).IsMp3)
    End Sub

    <Fact>
    Public Sub ID3V2KeepsAUserLinkUnderItsDescription()
        Dim body = Text("Home").Concat({CByte(0)}).Concat(Latin("http://example.org/a")).ToArray()
        Dim id3 As New ID3V2(Save(Tag(3, 10, Frame(3, "WXXX", body))))

        Assert.Equal("http://example.org/a", id3.TextProperties("Home"))
    End Sub

    <Fact>
    Public Sub ID3V2KeepsCommentsUnderTheirDescription()
        Dim described = Text("eng").Concat(Latin("Desc")).Concat({CByte(0)}).Concat(Latin("Nice song")).ToArray()
        Dim plain = Text("eng").Concat({CByte(0)}).Concat(Latin("Plain comment")).ToArray()
        Dim id3 As New ID3V2(Save(Tag(3, 10, Frame(3, "COMM", described), Frame(3, "COMM", plain))))

        Assert.Equal("Nice song", id3.TextProperties("Desc"))
        Assert.Equal("Plain comment", id3.TextProperties("Comments"))
    End Sub

End Class
