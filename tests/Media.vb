Imports System.IO
Imports System.Text

''' <summary>
''' Small media files made for the tests.
''' </summary>
Module Media

    ''' <summary>
    ''' MPEG-1 Layer III frames at 128 kbps and 44100 Hz, about 0.026 s each, with an ID3v1 block at
    ''' the end unless title is Nothing.
    ''' </summary>
    Public Function Mp3(ByVal path As String, ByVal frames As Integer, Optional ByVal title As String = Nothing, Optional ByVal artist As String = "") As String
        Dim bytes As New List(Of Byte)
        For i = 1 To frames
            Dim frame(416) As Byte
            frame(0) = &HFF : frame(1) = &HFB : frame(2) = &H90 : frame(3) = &H44
            bytes.AddRange(frame)
        Next
        If title IsNot Nothing Then bytes.AddRange(ID3V1(title, artist, "", "", "", 0))
        File.WriteAllBytes(path, bytes.ToArray())
        Return path
    End Function

    Public Function ID3V1(ByVal title As String, ByVal artist As String, ByVal album As String, ByVal year As String, ByVal comment As String, ByVal genre As Byte) As Byte()
        Dim tag(127) As Byte
        Dim ascii = Encoding.ASCII
        ascii.GetBytes("TAG").CopyTo(tag, 0)
        ascii.GetBytes(title).CopyTo(tag, 3)
        ascii.GetBytes(artist).CopyTo(tag, 33)
        ascii.GetBytes(album).CopyTo(tag, 63)
        ascii.GetBytes(year).CopyTo(tag, 93)
        ascii.GetBytes(comment).CopyTo(tag, 97)
        tag(127) = genre
        Return tag
    End Function

    ''' <summary>
    ''' An AVI header for a video of frames at 25 per second, with one video stream and no data.
    ''' </summary>
    Public Function Avi(ByVal path As String, ByVal frames As Integer) As String
        Dim avih(55) As Byte
        BitConverter.GetBytes(40000).CopyTo(avih, 0)
        BitConverter.GetBytes(frames).CopyTo(avih, 16)
        Dim strh(55) As Byte
        Encoding.ASCII.GetBytes("vids").CopyTo(strh, 0)
        Dim strf(39) As Byte
        strf(0) = 40
        Dim stream As New MemoryStream
        Dim w As New BinaryWriter(stream, Encoding.ASCII)
        w.Write("RIFF".ToCharArray) : w.Write(4 + 12 + 64 + 12 + 64 + 48) : w.Write("AVI ".ToCharArray)
        w.Write("LIST".ToCharArray) : w.Write(4 + 64 + 12 + 64 + 48) : w.Write("hdrl".ToCharArray)
        w.Write("avih".ToCharArray) : w.Write(56) : w.Write(avih)
        w.Write("LIST".ToCharArray) : w.Write(4 + 64 + 48) : w.Write("strl".ToCharArray)
        w.Write("strh".ToCharArray) : w.Write(56) : w.Write(strh)
        w.Write("strf".ToCharArray) : w.Write(40) : w.Write(strf)
        File.WriteAllBytes(path, stream.ToArray())
        Return path
    End Function

End Module
