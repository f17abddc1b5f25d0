' Reads the 128-byte ID3v1 trailer at the end of an audio file and exposes its fields as a
' dictionary that maps names to text. Each constructor stores a stream in a field and runs Process
' once. Process reads the last 128 bytes and splits them by fixed offsets. It fills the dictionary
' only when the first three bytes spell TAG, and GetGenreFromID turns the final byte into a genre
' name. FileName, Properties and HasTag only report what Process left behind.
Imports System
Imports System.IO

Namespace FileNfo
Public Class ID3V1

    ''' <summary>
    ''' Filled only by Process, in offset order: Tag, Title, Artist, Album, Year, Comment, Genre. A
    ''' field whose text is empty after trimming is left out rather than stored with "".
    ''' </summary>
    Private vProps As New Dictionary(Of String, String)
    ''' <summary>
    ''' Stays False until Process finds a tag, and it is the value HasTag reports.
    ''' </summary>
    Private vTested As Boolean = False
    Private vFileName As String
    ''' <summary>
    ''' Shared by both constructors and Process. With the path constructor it refers to a stream
    ''' that is already closed by the time the constructor returns.
    ''' </summary>
    Private fs As FileStream

    Public ReadOnly Property FileName() As String
        Get
            Return vFileName
        End Get
    End Property

    Public ReadOnly Property Properties() As Dictionary(Of String, String)
        Get
            ' Returns the field itself, so callers see, and can change, the same dictionary the
            ' object holds.
            Return vProps
        End Get
    End Property

    Public ReadOnly Property HasTag() As Boolean
        Get
            ' True only when the file was at least 128 bytes long and its trailer began with TAG;
            ' in that case Properties holds at least Tag and Genre.
            Return vTested
        End Get
    End Property

    ''' <summary>
    ''' Opens the file read-only but lets other handles read and write it, and closes it once read.
    ''' Any error from opening the file is raised from this constructor.
    ''' </summary>
    Public Sub New(ByVal FileName As String)
        vFileName = FileName
        ' The last argument, 128, is the stream's buffer size in bytes, which matches the single
        ' block Process reads.
        fs = New FileStream(vFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 128)
        ' Using disposes the stream right after Process, so the object does not keep the file
        ' handle open.
        Using fs
            Process()
        End Using
    End Sub

    ''' <summary>
    ''' Takes a stream that is already open and stays owned by the caller: it is neither closed nor
    ''' rewound here, and after a full read its position is left at the end of the file. The stream
    ''' must support Length and setting Position, since Process uses both.
    ''' </summary>
    Public Sub New(ByRef FileObject As FileStream)
        fs = FileObject
        ' FileStream.Name gives the path the stream was opened with.
        vFileName = fs.Name
        Process()
    End Sub

    ''' <summary>
    ''' Returns True when a tag was found and also stores that result in vTested. The constructors
    ''' ignore the return value, so callers read HasTag instead.
    ''' </summary>
    Private Function Process() As Boolean
        ' Index 0 collects the marker, 1 to 5 the text fields, and 6 the genre byte. Entries that
        ' receive no bytes stay Nothing.
        Dim sv(6) As String
        Dim buffer(127) As Byte
        ' A file shorter than the trailer cannot hold a tag, so nothing is read and HasTag stays
        ' False.
        If fs.Length < 128 Then
            Process = False  'Only tested by constructors (usefull in batch mode)
        Else
            ' For a 5000-byte file this seeks to 4872, and the read covers bytes 4872 to 4999.
            fs.Position = fs.Length - 128 'search marker in the last 128 bytes...!
            fs.Read(buffer, 0, buffer.Length)
            ' Each byte goes to a field by its offset: 0–2 marker, 3–32 title, 33–62 artist, 63–92
            ' album, 93–96 year, 97–126 comment, 127 genre. Zero bytes are skipped wherever they
            ' fall, so zero padding disappears and a zero in mid-text joins its neighbours.
            For m = 0 To 127    'to make sure there is no misunderstandig about marker's position
                If buffer(m) <> 0 Then
                    If (m = 127) Then
                        ' The genre byte is collected as text only so that it can pass the length
                        ' test; the genre value itself is taken from the raw byte further down.
                        sv(6) += Chr(buffer(m))
                    ElseIf (m > 96) Then
                        sv(5) += Chr(buffer(m))
                    ElseIf (m > 92) Then
                        sv(4) += Chr(buffer(m))
                    ElseIf (m > 62) Then
                        sv(3) += Chr(buffer(m))
                    ElseIf (m > 32) Then
                        sv(2) += Chr(buffer(m))
                    ElseIf (m > 2) Then
                        sv(1) += Chr(buffer(m))
                    Else
                        ' Chr maps values above 127 through the system's ANSI code page, so
                        ' non-ASCII text depends on the machine's settings.
                        sv(0) += Chr(buffer(m))
                    End If
                End If
            Next
            ' A trailer whose first three non-zero bytes do not form exactly TAG adds nothing to
            ' the dictionary.
            If sv(0) = "TAG" Then
                For m = 0 To 6
                    ' RTrim strips trailing space padding, so a field made only of spaces is left
                    ' out. The genre is always added, as its byte is a number, not text.
                    sv(m) = RTrim(sv(m))
                    ' RTrim turns Nothing into "", so a field made only of zero bytes is skipped
                    ' here as well.
                    If sv(m).Length > 0 Or m = 6 Then
                        Dim sp As String = ""
                        Dim sd As String = ""
                        Select Case m
                            Case 1
                                sp = "Title"
                            Case 2
                                sp = "Artist"
                            Case 3
                                sp = "Album"
                            Case 4
                                sp = "Year"
                            Case 5
                                sp = "Comment"
                            Case 6
                                sp = "Genre"
                                ' The genre name comes from the raw byte, so an unlisted byte
                                ' adds Genre with "".
                                sd = GetGenreFromID(buffer(127)) 'Genre_Int is optional and not used here
                            Case 0
                                sp = "Tag"
                                sd = "ID3V1"
                        End Select
                        ' Tag and Genre take their fixed or looked-up value from sd; every other
                        ' field stores its trimmed text.
                        If m = 0 Or m = 6 Then
                            ' Dictionary.Add throws on a key that is already present. Within one
                            ' Process call each key is added at most once, since m visits each
                            ' index once.
                            vProps.Add(sp, sd)
                        Else
                            vProps.Add(sp, sv(m))
                        End If
                    End If
                Next
                ' Once the marker has matched, Tag and Genre are always added, so this is always
                ' True on this path.
                Process = (vProps.Count > 0)
            Else
                ' Without the marker the dictionary stays empty.
                Process = False
            End If
        End If
        vTested = Process
        Return vTested
    End Function

    ''' <summary>
    ''' Maps byte values 0 to 125 to names from a fixed list by comparing one value at a time; for
    ''' example, 17 gives "Rock" and 80 gives "Folk". Values 126 to 255 fall through to the final
    ''' branch.
    ''' </summary>
    Private Function GetGenreFromID(ByVal strListGenre As Byte) As String

        If strListGenre = 0 Then : Return "Blues"
        ElseIf strListGenre = 1 Then : Return "Classic Rock"
        ElseIf strListGenre = 2 Then : Return "Country"
        ElseIf strListGenre = 3 Then : Return "Dance"
        ElseIf strListGenre = 4 Then : Return "Disco"
        ElseIf strListGenre = 5 Then : Return "Funk"
        ElseIf strListGenre = 6 Then : Return "Grunge"
        ElseIf strListGenre = 7 Then : Return "Hip-Hop"
        ElseIf strListGenre = 8 Then : Return "Jazz"
        ElseIf strListGenre = 9 Then : Return "Metal"
        ElseIf strListGenre = 10 Then : Return "New Age"
        ElseIf strListGenre = 11 Then : Return "Oldies"
        ElseIf strListGenre = 12 Then : Return "Other"
        ElseIf strListGenre = 13 Then : Return "Pop"
        ElseIf strListGenre = 14 Then : Return "R&B"
        ElseIf strListGenre = 15 Then : Return "Rap"
        ElseIf strListGenre = 16 Then : Return "Reggae"
        ElseIf strListGenre = 17 Then : Return "Rock"
        ElseIf strListGenre = 18 Then : Return "Techno"
        ElseIf strListGenre = 19 Then : Return "Industrial"
        ElseIf strListGenre = 20 Then : Return "Alternative"
        ElseIf strListGenre = 21 Then : Return "Ska"
        ElseIf strListGenre = 22 Then : Return "Death Metal"
        ElseIf strListGenre = 23 Then : Return "Pranks"
        ElseIf strListGenre = 24 Then : Return "Soundtrack"
        ElseIf strListGenre = 25 Then : Return "Euro-Techno"
        ElseIf strListGenre = 26 Then : Return "Ambient"
        ElseIf strListGenre = 27 Then : Return "Trip-Hop"
        ElseIf strListGenre = 28 Then : Return "Vocal"
        ElseIf strListGenre = 29 Then : Return "Jazz+Funk"
        ElseIf strListGenre = 30 Then : Return "Fusion"
        ElseIf strListGenre = 31 Then : Return "Trance"
        ElseIf strListGenre = 32 Then : Return "Classical"
        ElseIf strListGenre = 33 Then : Return "Instrumental"
        ElseIf strListGenre = 34 Then : Return "Acid"
        ElseIf strListGenre = 35 Then : Return "House"
        ElseIf strListGenre = 36 Then : Return "Game"
        ElseIf strListGenre = 37 Then : Return "Sound Clip"
        ElseIf strListGenre = 38 Then : Return "Gospel"
        ElseIf strListGenre = 39 Then : Return "Noise"
        ElseIf strListGenre = 40 Then : Return "AlternRock"
        ElseIf strListGenre = 41 Then : Return "Bass"
        ElseIf strListGenre = 42 Then : Return "Soul"
        ElseIf strListGenre = 43 Then : Return "Punk"
        ElseIf strListGenre = 44 Then : Return "Space"
        ElseIf strListGenre = 45 Then : Return "Meditative"
        ElseIf strListGenre = 46 Then : Return "Instrumental Pop"
        ElseIf strListGenre = 47 Then : Return "Instrumental Rock"
        ElseIf strListGenre = 48 Then : Return "Ethnic"
        ElseIf strListGenre = 49 Then : Return "Gothic"
        ElseIf strListGenre = 50 Then : Return "Darkwave"
        ElseIf strListGenre = 51 Then : Return "Techno-Indistrial"
        ElseIf strListGenre = 52 Then : Return "Electronic"
        ElseIf strListGenre = 53 Then : Return "Pop-Folk"
        ElseIf strListGenre = 54 Then : Return "Eurodance"
        ElseIf strListGenre = 55 Then : Return "Dream"
        ElseIf strListGenre = 56 Then : Return "Southern Rock"
        ElseIf strListGenre = 57 Then : Return "Comedy"
        ElseIf strListGenre = 58 Then : Return "Cult"
        ElseIf strListGenre = 59 Then : Return "Gansta"
        ElseIf strListGenre = 60 Then : Return "Top 40"
        ElseIf strListGenre = 61 Then : Return "Christian Rap"
        ElseIf strListGenre = 62 Then : Return "Pop/Funk"
        ElseIf strListGenre = 63 Then : Return "Jungle"
        ElseIf strListGenre = 64 Then : Return "Native American"
        ElseIf strListGenre = 65 Then : Return "Cabaret"
        ElseIf strListGenre = 66 Then : Return "New Wave"
        ElseIf strListGenre = 67 Then : Return "Psychaledic"
        ElseIf strListGenre = 68 Then : Return "Rave"
        ElseIf strListGenre = 69 Then : Return "Showtunes"
        ElseIf strListGenre = 70 Then : Return "Trailer"
        ElseIf strListGenre = 71 Then : Return "Lo-Fi"
        ElseIf strListGenre = 72 Then : Return "Tribal"
        ElseIf strListGenre = 73 Then : Return "Acid Punk"
        ElseIf strListGenre = 74 Then : Return "Acid Jazz"
        ElseIf strListGenre = 75 Then : Return "Polka"
        ElseIf strListGenre = 76 Then : Return "Retro"
        ElseIf strListGenre = 77 Then : Return "Musical"
        ElseIf strListGenre = 78 Then : Return "Rock & Roll"
        ElseIf strListGenre = 79 Then : Return "Hard Rock"
        ElseIf strListGenre = 80 Then : Return "Folk"
        ElseIf strListGenre = 81 Then : Return "Folk-Rock"
        ElseIf strListGenre = 82 Then : Return "National Folk"
        ElseIf strListGenre = 83 Then : Return "Swing"
        ElseIf strListGenre = 84 Then : Return "Fast Fusion"
        ElseIf strListGenre = 85 Then : Return "Bebop"
        ElseIf strListGenre = 86 Then : Return "Latin"
        ElseIf strListGenre = 87 Then : Return "Revival"
        ElseIf strListGenre = 88 Then : Return "Celtic"
        ElseIf strListGenre = 89 Then : Return "Bluegrass"
        ElseIf strListGenre = 90 Then : Return "Avantgarde"
        ElseIf strListGenre = 91 Then : Return "Gothic Rock"
        ElseIf strListGenre = 92 Then : Return "Progressive Rock"
        ElseIf strListGenre = 93 Then : Return "Psychadelic Rock"
        ElseIf strListGenre = 94 Then : Return "Symphonic Rock"
        ElseIf strListGenre = 95 Then : Return "Slow Rock"
        ElseIf strListGenre = 96 Then : Return "Big Band"
        ElseIf strListGenre = 97 Then : Return "Chorus"
        ElseIf strListGenre = 98 Then : Return "Easy Listening"
        ElseIf strListGenre = 99 Then : Return "Acoustic"
        ElseIf strListGenre = 100 Then : Return "Humour"
        ElseIf strListGenre = 101 Then : Return "Speech"
        ElseIf strListGenre = 102 Then : Return "Chanson"
        ElseIf strListGenre = 103 Then : Return "Opera"
        ElseIf strListGenre = 104 Then : Return "Chamber Music"
        ElseIf strListGenre = 105 Then : Return "Sonata"
        ElseIf strListGenre = 106 Then : Return "Symphony"
        ElseIf strListGenre = 107 Then : Return "Booty Bass"
        ElseIf strListGenre = 108 Then : Return "Primus"
        ElseIf strListGenre = 109 Then : Return "Porn Groove"
        ElseIf strListGenre = 110 Then : Return "Satire"
        ElseIf strListGenre = 111 Then : Return "Slow Jam"
        ElseIf strListGenre = 112 Then : Return "Club"
        ElseIf strListGenre = 113 Then : Return "Tango"
        ElseIf strListGenre = 114 Then : Return "Samba"
        ElseIf strListGenre = 115 Then : Return "Folklore"
        ElseIf strListGenre = 116 Then : Return "Ballad"
        ElseIf strListGenre = 117 Then : Return "Power Ballad"
        ElseIf strListGenre = 118 Then : Return "Rhythmic Soul"
        ElseIf strListGenre = 119 Then : Return "Freestyle"
        ElseIf strListGenre = 120 Then : Return "Duet"
        ElseIf strListGenre = 121 Then : Return "Punk Rock"
        ElseIf strListGenre = 122 Then : Return "Drum Solo"
        ElseIf strListGenre = 123 Then : Return "A Capella"
        ElseIf strListGenre = 124 Then : Return "Euro-House"
        ElseIf strListGenre = 125 Then : Return "Dance Hall"
        Else
            ' Reached for every byte from 126 to 255, which is 130 of the 256 possible values.
            Return ""
        End If

    End Function

End Class
End Namespace
