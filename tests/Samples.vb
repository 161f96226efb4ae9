Imports System.IO.Packaging
Imports System.Text
Imports TagLib.IFD.Entries

''' <summary>Files the tests catalogue, made here with the libraries that write those formats.</summary>
Public Module Samples
    ''' <summary>A .docx whose core and extended properties hold a title, authors, company, counts.</summary>
    Public Sub Docx(ByVal file As String)
        Using package = System.IO.Packaging.Package.Open(file, FileMode.Create)
            Dim app = package.CreatePart(New Uri("/docProps/app.xml", UriKind.Relative), "application/vnd.openxmlformats-officedocument.extended-properties+xml")
            Using writer As New StreamWriter(app.GetStream())
                writer.Write("<Properties xmlns=""http://schemas.openxmlformats.org/officeDocument/2006/extended-properties""><Pages>3</Pages><Words>512</Words><Company>Acme Ltd</Company><TotalTime>42</TotalTime></Properties>")
            End Using
            package.CreateRelationship(app.Uri, TargetMode.Internal, "http://schemas.openxmlformats.org/officeDocument/2006/relationships/extended-properties")
            With package.PackageProperties
                .Title = "Quarterly Report" : .Creator = "Ann Smith; Bob Jones" : .Keywords = "finance; budget" : .Description = "Draft for review"
            End With
        End Using
    End Sub

    ''' <summary>A 64x48 JPEG with EXIF camera, exposure and GPS tags, and a PNG of the same size with none.</summary>
    Public Sub JpegAndPng(ByVal folder As String)
        Using picture As New Bitmap(64, 48)
            picture.Save(Path.Combine(folder, "plain.png"), Imaging.ImageFormat.Png)
            picture.Save(Path.Combine(folder, "photo.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        Using photo = TagLib.File.Create(Path.Combine(folder, "photo.jpg"))
            Dim exif As TagLib.IFD.IFDTag = photo.GetTag(TagLib.TagTypes.TiffIFD, True)
            exif.Make = "Canon" : exif.Model = "EOS 5D" : exif.ISOSpeedRatings = 400
            exif.Latitude = -33.8688 : exif.Longitude = 151.2093
            ' The GPS version as the four bytes cameras and exiftool write (TagLib writes it as text).
            exif.GPSIFD.SetEntry(0, New ByteVectorIFDEntry(0, New TagLib.ByteVector(New Byte() {2, 3, 0, 0})))
            exif.ExifIFD.SetEntry(0, New RationalIFDEntry(&H829D, New Rational(28, 10)))
            photo.Save()
        End Using
    End Sub

    ''' <summary>One second of 16-bit stereo PCM with ID3 tags, and an AVI whose headers give a 320x240 XVID stream.</summary>
    Public Sub WavAndAvi(ByVal folder As String)
        Dim format = Bytes(Sub(w)
                               w.Write(1S) : w.Write(2S) : w.Write(44100) : w.Write(44100 * 4) : w.Write(4S) : w.Write(16S)
                           End Sub)
        Dim wav = Path.Combine(folder, "song.wav")
        File.WriteAllBytes(wav, List("RIFF", "WAVE", Chunk("fmt ", format), Chunk("data", New Byte(44100 * 4 - 1) {})))
        Using song = TagLib.File.Create(wav)
            song.Tag.Title = "Test Song" : song.Tag.Performers = {"Ann Artist", "Bob Artist"} : song.Tag.Album = "Test Album" : song.Tag.AlbumArtists = {"Various"}
            song.Tag.Genres = {"Jazz"} : song.Tag.Track = 3 : song.Tag.Year = 2021
            song.Save()
        End Using
        Dim mainHeader = Bytes(Sub(w)
                                   For Each value In {40000, 0, 0, &H10, 50, 0, 1, 0, 320, 240, 0, 0, 0, 0} : w.Write(value) : Next
                               End Sub)
        Dim streamHeader = Bytes(Sub(w)
                                     w.Write(Encoding.ASCII.GetBytes("vidsXVID"))
                                     For Each value In {0, 0, 0, 1, 25, 0, 50, 0, -1, 0} : w.Write(value) : Next
                                     For Each value In {0S, 0S, 320S, 240S} : w.Write(value) : Next
                                 End Sub)
        Dim streamFormat = Bytes(Sub(w)
                                     w.Write(40) : w.Write(320) : w.Write(240) : w.Write(1S) : w.Write(24S)
                                     w.Write(Encoding.ASCII.GetBytes("XVID")) : w.Write(320 * 240 * 3) : w.Write(New Byte(15) {})
                                 End Sub)
        Dim frames = Enumerable.Range(0, 50).Select(Function(i) Chunk("00dc", New Byte(99) {})).ToArray()
        File.WriteAllBytes(Path.Combine(folder, "clip.avi"), List("RIFF", "AVI ", List("LIST", "hdrl", Chunk("avih", mainHeader),
            List("LIST", "strl", Chunk("strh", streamHeader), Chunk("strf", streamFormat))), List("LIST", "movi", frames)))
    End Sub

    Private Function Chunk(ByVal id As String, ByVal data As Byte()) As Byte()
        Return Bytes(Sub(w)
                         w.Write(Encoding.ASCII.GetBytes(id)) : w.Write(data.Length) : w.Write(data)
                         If data.Length Mod 2 = 1 Then w.Write(CByte(0))
                     End Sub)
    End Function

    Private Function List(ByVal id As String, ByVal type As String, ParamArray ByVal chunks As Byte()()) As Byte()
        Return Chunk(id, Encoding.ASCII.GetBytes(type).Concat(chunks.SelectMany(Function(c) c)).ToArray())
    End Function

    Private Function Bytes(ByVal write As Action(Of BinaryWriter)) As Byte()
        Dim stream As New MemoryStream()
        write(New BinaryWriter(stream))
        Return stream.ToArray()
    End Function

    ''' <summary>An e-mail with two recipients and an attachment, and an appointment.</summary>
    Public Sub Messages(ByVal folder As String, ByVal attachment As String)
        Using mail As New MsgKit.Email(New MsgKit.Sender("alice@example.com", "Alice Sender"), "Quarterly report")
            mail.Recipients.AddTo("bob@example.com", "Bob To")
            mail.Recipients.AddCc("carol@example.com", "Carol Cc")
            mail.BodyText = "Hello Bob, the report is attached."
            mail.Attachments.Add(attachment)
            mail.Save(Path.Combine(folder, "mail.msg"))
        End Using
        Using meeting As New MsgKit.Appointment(New MsgKit.Sender("alice@example.com", "Alice Sender"), "Planning meeting")
            meeting.Recipients.AddTo("bob@example.com", "Bob To")
            meeting.Location = "Room 4"
            meeting.MeetingStart = New DateTime(2024, 3, 5, 14, 0, 0, DateTimeKind.Utc)
            meeting.MeetingEnd = New DateTime(2024, 3, 5, 15, 30, 0, DateTimeKind.Utc)
            meeting.Save(Path.Combine(folder, "meeting.msg"))
        End Using
    End Sub
End Module
