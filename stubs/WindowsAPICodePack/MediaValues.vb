' Stand-in for Microsoft.WindowsAPICodePack.Shell's media, audio, music, video and recorded-TV properties (part of
' the small working replacement of its property system): the values are read from audio and video files through
' TagLibSharp, from the file's streams and its tags (the common tag, ID3v2 frames and ASF attributes).
Imports System.Globalization

Namespace Microsoft.WindowsAPICodePack.Shell

    Friend Module MediaValues

        ''' <summary>Adds the media values of an audio or video file TagLib reads; other files add none.</summary>
        Public Sub Read(ByVal path As String, ByVal values As IDictionary(Of String, Object))
            ' Only extensions TagLib reads as audio or video are opened, so other files cost little.
            Dim fileType As Type = Nothing
            Dim extension As String = IO.Path.GetExtension(path).TrimStart("."c).ToLowerInvariant()
            If Not TagLib.FileTypes.AvailableTypes.TryGetValue("taglib/" & extension, fileType) Then Return
            If GetType(TagLib.Image.File).IsAssignableFrom(fileType) Then Return
            Try
                Using media As TagLib.File = TagLib.File.Create(path)
                    ReadMedia(media, New FileInfo(path).Length, values)
                End Using
            Catch ex As Exception
                ' A file TagLib cannot read gives no media values.
            End Try
        End Sub

        Private Sub ReadMedia(ByVal media As TagLib.File, ByVal length As Long, ByVal values As IDictionary(Of String, Object))
            Dim props As TagLib.Properties = media.Properties
            If props Is Nothing OrElse (props.MediaTypes And (TagLib.MediaTypes.Audio Or TagLib.MediaTypes.Video)) = 0 Then Return
            Dim tag As TagLib.Tag = media.Tag
            Dim id3 = TryCast(media.GetTag(TagLib.TagTypes.Id3v2), TagLib.Id3v2.Tag)
            Dim asf = TryCast(media.GetTag(TagLib.TagTypes.Asf), TagLib.Asf.Tag)
            Dim apple = TryCast(media.GetTag(TagLib.TagTypes.Apple), TagLib.Mpeg4.AppleTag)
            Dim audio As TagLib.IAudioCodec = props.Codecs.OfType(Of TagLib.IAudioCodec)().FirstOrDefault()
            Dim video As TagLib.IVideoCodec = props.Codecs.OfType(Of TagLib.IVideoCodec)().FirstOrDefault()

            Put(values, "Title", tag.Title)
            Put(values, "Author", tag.Performers)
            Put(values, "Comment", tag.Comment)

            Put(values, "Media.AuthorUrl", Text(id3, "WOAR", asf, "WM/AuthorURL"))
            Put(values, "Media.AverageLevel", Number(asf, "AverageLevel"))
            Put(values, "Media.ContentDistributor", Text(Nothing, "", asf, "WM/ContentDistributor"))
            Put(values, "Media.CreatorApplication", Text(Nothing, "", asf, "WM/ToolName"))
            Put(values, "Media.CreatorApplicationVersion", Text(Nothing, "", asf, "WM/ToolVersion"))
            Put(values, "Media.DateEncoded", AsDate(Text(id3, "TDEN", Nothing, "")))
            Put(values, "Media.DateReleased", AsDate(Text(id3, "TDRL", asf, "WM/OriginalReleaseTime")))
            Put(values, "Media.Duration", CULng(props.Duration.Ticks))
            Put(values, "Media.DVDID", Text(Nothing, "", asf, "WM/DVDID"))
            Put(values, "Media.EncodedBy", Text(id3, "TENC", asf, "WM/EncodedBy"))
            Put(values, "Media.EncodingSettings", Text(id3, "TSSE", asf, "WM/EncodingSettings"))
            Put(values, "Media.MCDI", Text(Nothing, "", asf, "WM/MCDI"))
            Put(values, "Media.MetadataContentProvider", Text(Nothing, "", asf, "WM/Provider"))
            Put(values, "Media.Producer", If(Involved(id3, "producer"), Texts(Nothing, "", asf, "WM/Producer")))
            Put(values, "Media.PromotionUrl", Text(Nothing, "", asf, "WM/PromotionURL"))
            Put(values, "Media.ProtectionType", Text(Nothing, "", asf, "WM/ProtectionType"))
            Put(values, "Media.ProviderRating", Text(Nothing, "", asf, "WM/ProviderRating"))
            Put(values, "Media.ProviderStyle", Text(Nothing, "", asf, "WM/ProviderStyle"))
            Put(values, "Media.Publisher", tag.Publisher)
            Put(values, "Media.SubscriptionContentId", Text(Nothing, "", asf, "WM/SubscriptionContentID"))
            Put(values, "Media.SubTitle", tag.Subtitle)
            Put(values, "Media.UniqueFileIdentifier", If(Text(Nothing, "", asf, "WM/UniqueFileIdentifier"), tag.MusicBrainzTrackId))
            Put(values, "Media.UserWebUrl", Text(Nothing, "", asf, "WM/UserWebURL"))
            Put(values, "Media.Writer", Texts(id3, "TEXT", asf, "WM/Writer"))
            Put(values, "Media.Year", tag.Year)

            If audio IsNot Nothing Then
                Put(values, "Audio.ChannelCount", CUInt(props.AudioChannels))
                Put(values, "Audio.Compression", audio.Description)
                Put(values, "Audio.EncodingBitrate", If(TypeOf audio Is TagLib.Riff.WaveFormatEx, CType(audio, TagLib.Riff.WaveFormatEx).AverageBytesPerSecond * 8UI, CUInt(props.AudioBitrate) * 1000UI))
                Put(values, "Audio.Format", audio.Description)
                Put(values, "Audio.IsVariableBitRate", If(TypeOf audio Is TagLib.Mpeg.AudioHeader, CObj(CType(audio, TagLib.Mpeg.AudioHeader).XingHeader.Present OrElse CType(audio, TagLib.Mpeg.AudioHeader).VBRIHeader.Present), Flag(asf, "IsVBR")))
                Put(values, "Audio.PeakValue", Number(asf, "PeakValue"))
                Put(values, "Audio.SampleRate", CUInt(props.AudioSampleRate))
                Put(values, "Audio.SampleSize", CUInt(props.BitsPerSample))
            End If

            If video IsNot Nothing Then
                Put(values, "Video.Compression", video.Description)
                Put(values, "Video.Director", Texts(Nothing, "", asf, "WM/Director"))
                If TypeOf video Is TagLib.Riff.BitmapInfoHeader Then Put(values, "Video.FourCC", CType(video, TagLib.Riff.BitmapInfoHeader).CompressionId.ToUInt(False))
                Put(values, "Video.FrameHeight", CUInt(props.VideoHeight))
                If TypeOf video Is TagLib.Mpeg.VideoHeader Then Put(values, "Video.FrameRate", CUInt(CType(video, TagLib.Mpeg.VideoHeader).VideoFrameRate * 1000))
                Put(values, "Video.FrameWidth", CUInt(props.VideoWidth))
                If TypeOf video Is TagLib.Riff.BitmapInfoHeader Then Put(values, "Video.SampleSize", CUInt(CType(video, TagLib.Riff.BitmapInfoHeader).BitCount))
                ' The total bitrate is the file's bits over its playing time, in bits per second.
                If props.Duration.TotalSeconds > 0 Then Put(values, "Video.TotalBitrate", CUInt(length * 8 / props.Duration.TotalSeconds))
            End If

            Put(values, "Music.AlbumArtist", String.Join("; ", tag.AlbumArtists))
            Put(values, "Music.AlbumID", tag.MusicBrainzReleaseId)
            Put(values, "Music.AlbumTitle", tag.Album)
            Put(values, "Music.Artist", tag.Performers)
            Put(values, "Music.BeatsPerMinute", tag.BeatsPerMinute)
            Put(values, "Music.Composer", tag.Composers)
            Put(values, "Music.Conductor", New String() {tag.Conductor})
            Put(values, "Music.ContentGroupDescription", tag.Grouping)
            Put(values, "Music.DisplayArtist", String.Join("; ", If(tag.AlbumArtists.Length > 0, tag.AlbumArtists, tag.Performers)))
            Put(values, "Music.Genre", tag.Genres)
            Put(values, "Music.InitialKey", tag.InitialKey)
            Put(values, "Music.IsCompilation", If(id3 IsNot Nothing AndAlso id3.GetFrames("TCMP").Any(), id3.IsCompilation, If(apple IsNot Nothing AndAlso apple.DataBoxes("cpil").Any(), apple.IsCompilation, Flag(asf, "WM/IsCompilation"))))
            Put(values, "Music.Lyrics", tag.Lyrics)
            Put(values, "Music.Mood", Text(id3, "TMOO", asf, "WM/Mood"))
            If tag.Disc > 0 Then Put(values, "Music.PartOfSet", tag.Disc & If(tag.DiscCount > 0, "/" & tag.DiscCount, ""))
            Put(values, "Music.Period", Text(Nothing, "", asf, "WM/Period"))
            Put(values, "Music.TrackNumber", tag.Track)

            Put(values, "RecordedTV.ChannelNumber", Text(Nothing, "", asf, "WM/MediaOriginalChannel"))
            Put(values, "RecordedTV.Credits", Text(Nothing, "", asf, "WM/MediaCredits"))
            Put(values, "RecordedTV.IsRepeatBroadcast", Flag(asf, "WM/MediaIsRepeat"))
            Put(values, "RecordedTV.IsSAP", Flag(asf, "WM/MediaIsSAP"))
            Put(values, "RecordedTV.NetworkAffiliation", Text(Nothing, "", asf, "WM/MediaNetworkAffiliation"))
            Put(values, "RecordedTV.OriginalBroadcastDate", Text(Nothing, "", asf, "WM/MediaOriginalBroadcastDateTime"))
            Put(values, "RecordedTV.ProgramDescription", Text(Nothing, "", asf, "WM/SubTitleDescription"))
            Put(values, "RecordedTV.StationCallSign", Text(Nothing, "", asf, "WM/MediaStationCallSign"))
            Put(values, "RecordedTV.StationName", Text(Nothing, "", asf, "WM/MediaStationName"))
        End Sub

        ''' <summary>Stores a value the file gives; nothing, empty text, an empty list or a zero number stays out.</summary>
        Private Sub Put(ByVal values As IDictionary(Of String, Object), ByVal name As String, ByVal value As Object)
            If TypeOf value Is String() Then value = CType(value, String()).Where(Function(s) Not String.IsNullOrEmpty(s)).ToArray()
            If value Is Nothing OrElse (TypeOf value Is String AndAlso value = "") OrElse (TypeOf value Is String() AndAlso value.Length = 0) Then Return
            If (TypeOf value Is UInteger OrElse TypeOf value Is ULong) AndAlso value = 0 Then Return
            values(name) = value
        End Sub

        ''' <summary>The texts of the file's ID3v2 frames with that id, or else of its ASF attribute with that name.</summary>
        Private Function Texts(ByVal id3 As TagLib.Id3v2.Tag, ByVal frameId As String, ByVal asf As TagLib.Asf.Tag, ByVal name As String) As String()
            If id3 IsNot Nothing AndAlso frameId <> "" AndAlso id3.GetFrames(frameId).Any() Then Return id3.GetFrames(frameId).Select(Function(f) f.ToString()).ToArray()
            If asf IsNot Nothing AndAlso name <> "" Then Return asf.GetDescriptorStrings(name)
            Return Nothing
        End Function

        Private Function Text(ByVal id3 As TagLib.Id3v2.Tag, ByVal frameId As String, ByVal asf As TagLib.Asf.Tag, ByVal name As String) As String
            Dim found As String() = Texts(id3, frameId, asf, name)
            Return If(found Is Nothing OrElse found.Length = 0, Nothing, String.Join("; ", found))
        End Function

        ''' <summary>The people of the ID3v2 involved-people list (role, name, role, name, ...) with that role.</summary>
        Private Function Involved(ByVal id3 As TagLib.Id3v2.Tag, ByVal role As String) As String()
            If id3 Is Nothing Then Return Nothing
            Dim people As String() = id3.GetFrames(Of TagLib.Id3v2.TextInformationFrame)("TIPL").SelectMany(Function(f) f.Text).ToArray()
            Dim found As String() = Enumerable.Range(0, people.Length \ 2).Where(Function(i) String.Equals(people(2 * i), role, StringComparison.OrdinalIgnoreCase)).Select(Function(i) people(2 * i + 1)).ToArray()
            Return If(found.Length = 0, Nothing, found)
        End Function

        Private Function Flag(ByVal asf As TagLib.Asf.Tag, ByVal name As String) As Object
            If asf Is Nothing Then Return Nothing
            Return asf.GetDescriptors(name).Select(Function(d) CObj(d.ToBool())).FirstOrDefault()
        End Function

        Private Function Number(ByVal asf As TagLib.Asf.Tag, ByVal name As String) As Object
            If asf Is Nothing Then Return Nothing
            Return asf.GetDescriptors(name).Select(Function(d) CObj(d.ToDWord())).FirstOrDefault()
        End Function

        ''' <summary>A tag's date text as a Date where it reads as one (a year alone stays text).</summary>
        Private Function AsDate(ByVal text As String) As Object
            Dim value As Date
            If Date.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, value) Then Return value
            Return text
        End Function

    End Module

End Namespace

Namespace Microsoft.WindowsAPICodePack.Shell.PropertySystem

    Public Class MediaProperties
        Inherits PropertyGroup
        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            MyBase.New(values, "Media.")
        End Sub
        Public ReadOnly Property AuthorUrl As ShellProperty = P("AuthorUrl")
        Public ReadOnly Property AverageLevel As ShellProperty = P("AverageLevel")
        Public ReadOnly Property ClassPrimaryID As ShellProperty = P("ClassPrimaryID")
        Public ReadOnly Property ClassSecondaryID As ShellProperty = P("ClassSecondaryID")
        Public ReadOnly Property CollectionGroupID As ShellProperty = P("CollectionGroupID")
        Public ReadOnly Property CollectionID As ShellProperty = P("CollectionID")
        Public ReadOnly Property ContentDistributor As ShellProperty = P("ContentDistributor")
        Public ReadOnly Property ContentID As ShellProperty = P("ContentID")
        Public ReadOnly Property CreatorApplication As ShellProperty = P("CreatorApplication")
        Public ReadOnly Property CreatorApplicationVersion As ShellProperty = P("CreatorApplicationVersion")
        Public ReadOnly Property DateEncoded As ShellProperty = P("DateEncoded")
        Public ReadOnly Property DateReleased As ShellProperty = P("DateReleased")
        Public ReadOnly Property Duration As ShellProperty = P("Duration")
        Public ReadOnly Property DVDID As ShellProperty = P("DVDID")
        Public ReadOnly Property EncodedBy As ShellProperty = P("EncodedBy")
        Public ReadOnly Property EncodingSettings As ShellProperty = P("EncodingSettings")
        Public ReadOnly Property FrameCount As ShellProperty = P("FrameCount")
        Public ReadOnly Property MCDI As ShellProperty = P("MCDI")
        Public ReadOnly Property MetadataContentProvider As ShellProperty = P("MetadataContentProvider")
        Public ReadOnly Property Producer As ShellProperty = P("Producer")
        Public ReadOnly Property PromotionUrl As ShellProperty = P("PromotionUrl")
        Public ReadOnly Property ProtectionType As ShellProperty = P("ProtectionType")
        Public ReadOnly Property ProviderRating As ShellProperty = P("ProviderRating")
        Public ReadOnly Property ProviderStyle As ShellProperty = P("ProviderStyle")
        Public ReadOnly Property Publisher As ShellProperty = P("Publisher")
        Public ReadOnly Property SubscriptionContentId As ShellProperty = P("SubscriptionContentId")
        Public ReadOnly Property SubTitle As ShellProperty = P("SubTitle")
        Public ReadOnly Property UniqueFileIdentifier As ShellProperty = P("UniqueFileIdentifier")
        Public ReadOnly Property UserNoAutoInfo As ShellProperty = P("UserNoAutoInfo")
        Public ReadOnly Property UserWebUrl As ShellProperty = P("UserWebUrl")
        Public ReadOnly Property Writer As ShellProperty = P("Writer")
        Public ReadOnly Property Year As ShellProperty = P("Year")
    End Class

    Public Class AudioProperties
        Inherits PropertyGroup
        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            MyBase.New(values, "Audio.")
        End Sub
        Public ReadOnly Property ChannelCount As ShellProperty = P("ChannelCount")
        Public ReadOnly Property Compression As ShellProperty = P("Compression")
        Public ReadOnly Property EncodingBitrate As ShellProperty = P("EncodingBitrate")
        Public ReadOnly Property Format As ShellProperty = P("Format")
        Public ReadOnly Property IsVariableBitRate As ShellProperty = P("IsVariableBitRate")
        Public ReadOnly Property PeakValue As ShellProperty = P("PeakValue")
        Public ReadOnly Property SampleRate As ShellProperty = P("SampleRate")
        Public ReadOnly Property SampleSize As ShellProperty = P("SampleSize")
        Public ReadOnly Property StreamName As ShellProperty = P("StreamName")
        Public ReadOnly Property StreamNumber As ShellProperty = P("StreamNumber")
    End Class

    Public Class MusicProperties
        Inherits PropertyGroup
        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            MyBase.New(values, "Music.")
        End Sub
        Public ReadOnly Property AlbumArtist As ShellProperty = P("AlbumArtist")
        Public ReadOnly Property AlbumID As ShellProperty = P("AlbumID")
        Public ReadOnly Property AlbumTitle As ShellProperty = P("AlbumTitle")
        Public ReadOnly Property Artist As ShellProperty = P("Artist")
        Public ReadOnly Property BeatsPerMinute As ShellProperty = P("BeatsPerMinute")
        Public ReadOnly Property Composer As ShellProperty = P("Composer")
        Public ReadOnly Property Conductor As ShellProperty = P("Conductor")
        Public ReadOnly Property ContentGroupDescription As ShellProperty = P("ContentGroupDescription")
        Public ReadOnly Property DisplayArtist As ShellProperty = P("DisplayArtist")
        Public ReadOnly Property Genre As ShellProperty = P("Genre")
        Public ReadOnly Property InitialKey As ShellProperty = P("InitialKey")
        Public ReadOnly Property IsCompilation As ShellProperty = P("IsCompilation")
        Public ReadOnly Property Lyrics As ShellProperty = P("Lyrics")
        Public ReadOnly Property Mood As ShellProperty = P("Mood")
        Public ReadOnly Property PartOfSet As ShellProperty = P("PartOfSet")
        Public ReadOnly Property Period As ShellProperty = P("Period")
        Public ReadOnly Property SynchronizedLyrics As ShellProperty = P("SynchronizedLyrics")
        Public ReadOnly Property TrackNumber As ShellProperty = P("TrackNumber")
    End Class

    Public Class VideoProperties
        Inherits PropertyGroup
        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            MyBase.New(values, "Video.")
        End Sub
        Public ReadOnly Property Compression As ShellProperty = P("Compression")
        Public ReadOnly Property Director As ShellProperty = P("Director")
        Public ReadOnly Property EncodingBitrate As ShellProperty = P("EncodingBitrate")
        Public ReadOnly Property FourCC As ShellProperty = P("FourCC")
        Public ReadOnly Property FrameHeight As ShellProperty = P("FrameHeight")
        Public ReadOnly Property FrameRate As ShellProperty = P("FrameRate")
        Public ReadOnly Property FrameWidth As ShellProperty = P("FrameWidth")
        Public ReadOnly Property HorizontalAspectRatio As ShellProperty = P("HorizontalAspectRatio")
        Public ReadOnly Property SampleSize As ShellProperty = P("SampleSize")
        Public ReadOnly Property StreamName As ShellProperty = P("StreamName")
        Public ReadOnly Property StreamNumber As ShellProperty = P("StreamNumber")
        Public ReadOnly Property TotalBitrate As ShellProperty = P("TotalBitrate")
        Public ReadOnly Property TranscodedForSync As ShellProperty = P("TranscodedForSync")
        Public ReadOnly Property VerticalAspectRatio As ShellProperty = P("VerticalAspectRatio")
    End Class

    Public Class RecordedTVProperties
        Inherits PropertyGroup
        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            MyBase.New(values, "RecordedTV.")
        End Sub
        Public ReadOnly Property ChannelNumber As ShellProperty = P("ChannelNumber")
        Public ReadOnly Property Credits As ShellProperty = P("Credits")
        Public ReadOnly Property DateContentExpires As ShellProperty = P("DateContentExpires")
        Public ReadOnly Property EpisodeName As ShellProperty = P("EpisodeName")
        Public ReadOnly Property IsATSCContent As ShellProperty = P("IsATSCContent")
        Public ReadOnly Property IsClosedCaptioningAvailable As ShellProperty = P("IsClosedCaptioningAvailable")
        Public ReadOnly Property IsDTVContent As ShellProperty = P("IsDTVContent")
        Public ReadOnly Property IsHDContent As ShellProperty = P("IsHDContent")
        Public ReadOnly Property IsRepeatBroadcast As ShellProperty = P("IsRepeatBroadcast")
        Public ReadOnly Property IsSAP As ShellProperty = P("IsSAP")
        Public ReadOnly Property NetworkAffiliation As ShellProperty = P("NetworkAffiliation")
        Public ReadOnly Property OriginalBroadcastDate As ShellProperty = P("OriginalBroadcastDate")
        Public ReadOnly Property ProgramDescription As ShellProperty = P("ProgramDescription")
        Public ReadOnly Property RecordingTime As ShellProperty = P("RecordingTime")
        Public ReadOnly Property StationCallSign As ShellProperty = P("StationCallSign")
        Public ReadOnly Property StationName As ShellProperty = P("StationName")
    End Class

End Namespace
