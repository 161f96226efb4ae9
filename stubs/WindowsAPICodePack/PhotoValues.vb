' Stand-in for the photo, GPS and image properties of Microsoft.WindowsAPICodePack.Shell's property system, which no
' registry serves (a small working replacement): reads the EXIF tags and the headers of images (JPEG, TIFF, PNG, GIF,
' BMP and the other kinds MetadataExtractor knows) through MetadataExtractor.
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Bmp
Imports MetadataExtractor.Formats.Exif
Imports MetadataExtractor.Formats.Gif
Imports MetadataExtractor.Formats.Ico
Imports MetadataExtractor.Formats.Jpeg
Imports MetadataExtractor.Formats.Png
Imports MetadataExtractor.Formats.WebP

Namespace Microsoft.WindowsAPICodePack.Shell

    Friend Module PhotoValues
        Private ReadOnly Ifd0 As Type = GetType(ExifIfd0Directory)
        Private ReadOnly SubIfd As Type = GetType(ExifSubIfdDirectory)
        Private ReadOnly Gps As Type = GetType(GpsDirectory)

        ' Key, directory, tag, kind. Kinds: V the value (a rational as a Double, a list of rationals as Double()),
        ' R the same plus its Numerator and Denominator (arrays for a list), T the tag's description, VT the value plus
        ' its Text (the description), D a date. Where a key has several rows, the first the file has wins.
        Private ReadOnly Tags As Object(,) = {
            {"Photo.Aperture", SubIfd, ExifDirectoryBase.TagAperture, "R"},
            {"Photo.Brightness", SubIfd, ExifDirectoryBase.TagBrightnessValue, "R"},
            {"Photo.CameraManufacturer", Ifd0, ExifDirectoryBase.TagMake, "V"},
            {"Photo.CameraModel", Ifd0, ExifDirectoryBase.TagModel, "V"},
            {"Photo.CameraSerialNumber", SubIfd, ExifDirectoryBase.TagBodySerialNumber, "V"},
            {"Photo.Contrast", SubIfd, ExifDirectoryBase.TagContrast, "VT"},
            {"Photo.DateTaken", SubIfd, ExifDirectoryBase.TagDateTimeOriginal, "D"},
            {"Photo.DateTaken", SubIfd, ExifDirectoryBase.TagDateTimeDigitized, "D"},
            {"Photo.DateTaken", Ifd0, ExifDirectoryBase.TagDateTime, "D"},
            {"Photo.DigitalZoom", SubIfd, ExifDirectoryBase.TagDigitalZoomRatio, "R"},
            {"Photo.EXIFVersion", SubIfd, ExifDirectoryBase.TagExifVersion, "T"},
            {"Photo.ExposureBias", SubIfd, ExifDirectoryBase.TagExposureBias, "R"},
            {"Photo.ExposureIndex", SubIfd, ExifDirectoryBase.TagExposureIndex, "R"},
            {"Photo.ExposureProgram", SubIfd, ExifDirectoryBase.TagExposureProgram, "VT"},
            {"Photo.ExposureTime", SubIfd, ExifDirectoryBase.TagExposureTime, "R"},
            {"Photo.Flash", SubIfd, ExifDirectoryBase.TagFlash, "VT"},
            {"Photo.FlashEnergy", SubIfd, ExifDirectoryBase.TagFlashEnergy, "R"},
            {"Photo.FNumber", SubIfd, ExifDirectoryBase.TagFNumber, "R"},
            {"Photo.FocalLength", SubIfd, ExifDirectoryBase.TagFocalLength, "R"},
            {"Photo.FocalLengthInFilm", SubIfd, ExifDirectoryBase.Tag35MMFilmEquivFocalLength, "V"},
            {"Photo.FocalPlaneXResolution", SubIfd, ExifDirectoryBase.TagFocalPlaneXResolution, "R"},
            {"Photo.FocalPlaneYResolution", SubIfd, ExifDirectoryBase.TagFocalPlaneYResolution, "R"},
            {"Photo.GainControl", SubIfd, ExifDirectoryBase.TagGainControl, "VT"},
            {"Photo.ISOSpeed", SubIfd, ExifDirectoryBase.TagIsoEquivalent, "V"},
            {"Photo.LensManufacturer", SubIfd, ExifDirectoryBase.TagLensMake, "V"},
            {"Photo.LensModel", SubIfd, ExifDirectoryBase.TagLensModel, "V"},
            {"Photo.LightSource", SubIfd, ExifDirectoryBase.TagWhiteBalance, "V"},
            {"Photo.MakerNote", SubIfd, ExifDirectoryBase.TagMakernote, "V"},
            {"Photo.MaxAperture", SubIfd, ExifDirectoryBase.TagMaxAperture, "R"},
            {"Photo.MeteringMode", SubIfd, ExifDirectoryBase.TagMeteringMode, "VT"},
            {"Photo.Orientation", Ifd0, ExifDirectoryBase.TagOrientation, "VT"},
            {"Photo.PhotometricInterpretation", Ifd0, ExifDirectoryBase.TagPhotometricInterpretation, "VT"},
            {"Photo.ProgramMode", SubIfd, ExifDirectoryBase.TagExposureProgram, "VT"},
            {"Photo.RelatedSoundFile", SubIfd, ExifDirectoryBase.TagRelatedSoundFile, "V"},
            {"Photo.Saturation", SubIfd, ExifDirectoryBase.TagSaturation, "VT"},
            {"Photo.Sharpness", SubIfd, ExifDirectoryBase.TagSharpness, "VT"},
            {"Photo.ShutterSpeed", SubIfd, ExifDirectoryBase.TagShutterSpeed, "R"},
            {"Photo.SubjectDistance", SubIfd, ExifDirectoryBase.TagSubjectDistance, "R"},
            {"Photo.WhiteBalance", SubIfd, ExifDirectoryBase.TagWhiteBalanceMode, "VT"},
            {"GPS.Altitude", Gps, GpsDirectory.TagAltitude, "R"},
            {"GPS.AltitudeRef", Gps, GpsDirectory.TagAltitudeRef, "V"},
            {"GPS.AreaInformation", Gps, GpsDirectory.TagAreaInformation, "T"},
            {"GPS.DestBearing", Gps, GpsDirectory.TagDestBearing, "R"},
            {"GPS.DestBearingRef", Gps, GpsDirectory.TagDestBearingRef, "V"},
            {"GPS.DestDistance", Gps, GpsDirectory.TagDestDistance, "R"},
            {"GPS.DestDistanceRef", Gps, GpsDirectory.TagDestDistanceRef, "V"},
            {"GPS.DestLatitude", Gps, GpsDirectory.TagDestLatitude, "R"},
            {"GPS.DestLatitudeRef", Gps, GpsDirectory.TagDestLatitudeRef, "V"},
            {"GPS.DestLongitude", Gps, GpsDirectory.TagDestLongitude, "R"},
            {"GPS.DestLongitudeRef", Gps, GpsDirectory.TagDestLongitudeRef, "V"},
            {"GPS.Differential", Gps, GpsDirectory.TagDifferential, "V"},
            {"GPS.DOP", Gps, GpsDirectory.TagDop, "R"},
            {"GPS.ImgDirection", Gps, GpsDirectory.TagImgDirection, "R"},
            {"GPS.ImgDirectionRef", Gps, GpsDirectory.TagImgDirectionRef, "V"},
            {"GPS.Latitude", Gps, GpsDirectory.TagLatitude, "R"},
            {"GPS.LatitudeRef", Gps, GpsDirectory.TagLatitudeRef, "V"},
            {"GPS.Longitude", Gps, GpsDirectory.TagLongitude, "R"},
            {"GPS.LongitudeRef", Gps, GpsDirectory.TagLongitudeRef, "V"},
            {"GPS.MapDatum", Gps, GpsDirectory.TagMapDatum, "V"},
            {"GPS.MeasureMode", Gps, GpsDirectory.TagMeasureMode, "V"},
            {"GPS.ProcessingMethod", Gps, GpsDirectory.TagProcessingMethod, "T"},
            {"GPS.Satellites", Gps, GpsDirectory.TagSatellites, "V"},
            {"GPS.Speed", Gps, GpsDirectory.TagSpeed, "R"},
            {"GPS.SpeedRef", Gps, GpsDirectory.TagSpeedRef, "V"},
            {"GPS.Status", Gps, GpsDirectory.TagStatus, "V"},
            {"GPS.Track", Gps, GpsDirectory.TagTrack, "R"},
            {"GPS.TrackRef", Gps, GpsDirectory.TagTrackRef, "V"},
            {"GPS.VersionID", Gps, GpsDirectory.TagVersionId, "V"},
            {"Image.BitDepth", GetType(BmpHeaderDirectory), BmpHeaderDirectory.TagBitsPerPixel, "V"},
            {"Image.BitDepth", GetType(GifHeaderDirectory), GifHeaderDirectory.TagBitsPerPixel, "V"},
            {"Image.BitDepth", GetType(IcoDirectory), IcoDirectory.TagBitsPerPixel, "V"},
            {"Image.ColorSpace", SubIfd, ExifDirectoryBase.TagColorSpace, "V"},
            {"Image.CompressedBitsPerPixel", SubIfd, ExifDirectoryBase.TagCompressedAverageBitsPerPixel, "R"},
            {"Image.Compression", Ifd0, ExifDirectoryBase.TagCompression, "V"},
            {"Image.CompressionText", Ifd0, ExifDirectoryBase.TagCompression, "T"},
            {"Image.HorizontalResolution", Ifd0, ExifDirectoryBase.TagXResolution, "V"},
            {"Image.VerticalResolution", Ifd0, ExifDirectoryBase.TagYResolution, "V"},
            {"Image.ResolutionUnit", Ifd0, ExifDirectoryBase.TagResolutionUnit, "V"},
            {"Image.ImageID", SubIfd, ExifDirectoryBase.TagImageUniqueId, "V"},
            {"Image.HorizontalSize", GetType(JpegDirectory), JpegDirectory.TagImageWidth, "V"},
            {"Image.HorizontalSize", GetType(PngDirectory), PngDirectory.TagImageWidth, "V"},
            {"Image.HorizontalSize", GetType(GifHeaderDirectory), GifHeaderDirectory.TagImageWidth, "V"},
            {"Image.HorizontalSize", GetType(BmpHeaderDirectory), BmpHeaderDirectory.TagImageWidth, "V"},
            {"Image.HorizontalSize", GetType(WebPDirectory), WebPDirectory.TagImageWidth, "V"},
            {"Image.HorizontalSize", GetType(IcoDirectory), IcoDirectory.TagImageWidth, "V"},
            {"Image.HorizontalSize", Ifd0, ExifDirectoryBase.TagImageWidth, "V"},
            {"Image.HorizontalSize", SubIfd, ExifDirectoryBase.TagExifImageWidth, "V"},
            {"Image.VerticalSize", GetType(JpegDirectory), JpegDirectory.TagImageHeight, "V"},
            {"Image.VerticalSize", GetType(PngDirectory), PngDirectory.TagImageHeight, "V"},
            {"Image.VerticalSize", GetType(GifHeaderDirectory), GifHeaderDirectory.TagImageHeight, "V"},
            {"Image.VerticalSize", GetType(BmpHeaderDirectory), BmpHeaderDirectory.TagImageHeight, "V"},
            {"Image.VerticalSize", GetType(WebPDirectory), WebPDirectory.TagImageHeight, "V"},
            {"Image.VerticalSize", GetType(IcoDirectory), IcoDirectory.TagImageHeight, "V"},
            {"Image.VerticalSize", Ifd0, ExifDirectoryBase.TagImageHeight, "V"},
            {"Image.VerticalSize", SubIfd, ExifDirectoryBase.TagExifImageHeight, "V"}
        }

        ' Samples per pixel of each PNG colour type (0 grey, 2 RGB, 3 palette, 4 grey and alpha, 6 RGB and alpha).
        Private ReadOnly PngSamples As Integer() = {1, 0, 3, 1, 2, 0, 4}

        Public Sub Read(ByVal path As String, ByVal values As IDictionary(Of String, Object))
            Dim directories As IReadOnlyList(Of MetadataExtractor.Directory)
            Try
                directories = ImageMetadataReader.ReadMetadata(path)
            Catch ex As Exception
                Return ' not an image MetadataExtractor reads
            End Try

            For i As Integer = 0 To Tags.GetUpperBound(0)
                Dim key As String = Tags(i, 0), type As Type = Tags(i, 1), tag As Integer = Tags(i, 2), kind As String = Tags(i, 3)
                If values.ContainsKey(key) Then Continue For
                Dim directory As MetadataExtractor.Directory = directories.FirstOrDefault(Function(d) d.GetType() Is type AndAlso d.ContainsTag(tag))
                If directory Is Nothing Then Continue For
                Dim raw As Object = directory.GetObject(tag)
                Select Case kind
                    Case "T"
                        values(key) = directory.GetDescription(tag)
                    Case "D"
                        Dim taken As Date
                        If directory.TryGetDateTime(tag, taken) Then values(key) = taken
                    Case Else
                        values(key) = Value(raw)
                        If kind = "VT" Then values(key & "Text") = directory.GetDescription(tag)
                        If kind = "R" AndAlso TypeOf raw Is Rational Then
                            values(key & "Numerator") = CType(raw, Rational).Numerator
                            values(key & "Denominator") = CType(raw, Rational).Denominator
                        ElseIf kind = "R" AndAlso TypeOf raw Is Rational() Then
                            values(key & "Numerator") = CType(raw, Rational()).Select(Function(r) r.Numerator).ToArray()
                            values(key & "Denominator") = CType(raw, Rational()).Select(Function(r) r.Denominator).ToArray()
                        End If
                End Select
            Next

            ' Bit depth where the header gives bits per sample rather than per pixel.
            If Not values.ContainsKey("Image.BitDepth") Then
                Dim jpeg = directories.OfType(Of JpegDirectory)().FirstOrDefault(Function(d) d.ContainsTag(JpegDirectory.TagDataPrecision) AndAlso d.ContainsTag(JpegDirectory.TagNumberOfComponents))
                Dim png = directories.OfType(Of PngDirectory)().FirstOrDefault(Function(d) d.ContainsTag(PngDirectory.TagBitsPerSample) AndAlso d.ContainsTag(PngDirectory.TagColorType))
                Dim tiff = directories.OfType(Of ExifIfd0Directory)().FirstOrDefault(Function(d) d.ContainsTag(ExifDirectoryBase.TagBitsPerSample))
                If jpeg IsNot Nothing Then
                    values("Image.BitDepth") = jpeg.GetInt32(JpegDirectory.TagDataPrecision) * jpeg.GetInt32(JpegDirectory.TagNumberOfComponents)
                ElseIf png IsNot Nothing AndAlso png.GetInt32(PngDirectory.TagColorType) < PngSamples.Length Then
                    values("Image.BitDepth") = png.GetInt32(PngDirectory.TagBitsPerSample) * PngSamples(png.GetInt32(PngDirectory.TagColorType))
                ElseIf tiff IsNot Nothing Then
                    values("Image.BitDepth") = tiff.GetInt32Array(ExifDirectoryBase.TagBitsPerSample).Sum()
                End If
            End If

            If values.ContainsKey("Image.HorizontalSize") AndAlso values.ContainsKey("Image.VerticalSize") Then
                values("Image.Dimensions") = values("Image.HorizontalSize") & " x " & values("Image.VerticalSize")
            End If
            Dim gpsDate As Date
            Dim gpsDirectory = directories.OfType(Of GpsDirectory)().FirstOrDefault()
            If gpsDirectory IsNot Nothing AndAlso gpsDirectory.TryGetGpsDate(gpsDate) Then values("GPS.Date") = gpsDate.ToLocalTime()
            If values.ContainsKey("Photo.DateTaken") Then values("ItemDate") = values("Photo.DateTaken")
        End Sub

        ''' <summary>A tag's value: a rational as a Double, a list of rationals as Double(), text as String.</summary>
        Private Function Value(ByVal raw As Object) As Object
            If TypeOf raw Is Rational Then Return CType(raw, Rational).ToDouble()
            If TypeOf raw Is Rational() Then Return CType(raw, Rational()).Select(Function(r) r.ToDouble()).ToArray()
            If TypeOf raw Is StringValue Then Return raw.ToString().Trim(ChrW(0), " "c)
            Return raw
        End Function
    End Module

End Namespace

Namespace Microsoft.WindowsAPICodePack.Shell.PropertySystem

    Public Class PhotoProperties
        Inherits PropertyGroup

        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            MyBase.New(values, "Photo.")
        End Sub

        Public ReadOnly Property Aperture As ShellProperty = P("Aperture")
        Public ReadOnly Property Brightness As ShellProperty = P("Brightness")
        Public ReadOnly Property CameraManufacturer As ShellProperty = P("CameraManufacturer")
        Public ReadOnly Property CameraModel As ShellProperty = P("CameraModel")
        Public ReadOnly Property CameraSerialNumber As ShellProperty = P("CameraSerialNumber")
        Public ReadOnly Property DateTaken As ShellProperty = P("DateTaken")
        Public ReadOnly Property DigitalZoom As ShellProperty = P("DigitalZoom")
        Public ReadOnly Property ExposureBias As ShellProperty = P("ExposureBias")
        Public ReadOnly Property ExposureIndex As ShellProperty = P("ExposureIndex")
        Public ReadOnly Property Flash As ShellProperty = P("Flash")
        Public ReadOnly Property FNumber As ShellProperty = P("FNumber")
        Public ReadOnly Property FocalLength As ShellProperty = P("FocalLength")
        Public ReadOnly Property ApertureDenominator As ShellProperty = P("ApertureDenominator")
        Public ReadOnly Property ApertureNumerator As ShellProperty = P("ApertureNumerator")
        Public ReadOnly Property BrightnessDenominator As ShellProperty = P("BrightnessDenominator")
        Public ReadOnly Property BrightnessNumerator As ShellProperty = P("BrightnessNumerator")
        Public ReadOnly Property Contrast As ShellProperty = P("Contrast")
        Public ReadOnly Property ContrastText As ShellProperty = P("ContrastText")
        Public ReadOnly Property DigitalZoomDenominator As ShellProperty = P("DigitalZoomDenominator")
        Public ReadOnly Property DigitalZoomNumerator As ShellProperty = P("DigitalZoomNumerator")
        Public ReadOnly Property [Event] As ShellProperty = P("Event")
        Public ReadOnly Property EXIFVersion As ShellProperty = P("EXIFVersion")
        Public ReadOnly Property ExposureBiasDenominator As ShellProperty = P("ExposureBiasDenominator")
        Public ReadOnly Property ExposureBiasNumerator As ShellProperty = P("ExposureBiasNumerator")
        Public ReadOnly Property ExposureIndexDenominator As ShellProperty = P("ExposureIndexDenominator")
        Public ReadOnly Property ExposureIndexNumerator As ShellProperty = P("ExposureIndexNumerator")
        Public ReadOnly Property ExposureProgram As ShellProperty = P("ExposureProgram")
        Public ReadOnly Property ExposureProgramText As ShellProperty = P("ExposureProgramText")
        Public ReadOnly Property ExposureTime As ShellProperty = P("ExposureTime")
        Public ReadOnly Property ExposureTimeDenominator As ShellProperty = P("ExposureTimeDenominator")
        Public ReadOnly Property ExposureTimeNumerator As ShellProperty = P("ExposureTimeNumerator")
        Public ReadOnly Property FlashEnergy As ShellProperty = P("FlashEnergy")
        Public ReadOnly Property FlashEnergyDenominator As ShellProperty = P("FlashEnergyDenominator")
        Public ReadOnly Property FlashEnergyNumerator As ShellProperty = P("FlashEnergyNumerator")
        Public ReadOnly Property FlashManufacturer As ShellProperty = P("FlashManufacturer")
        Public ReadOnly Property FlashModel As ShellProperty = P("FlashModel")
        Public ReadOnly Property FlashText As ShellProperty = P("FlashText")
        Public ReadOnly Property FNumberDenominator As ShellProperty = P("FNumberDenominator")
        Public ReadOnly Property FNumberNumerator As ShellProperty = P("FNumberNumerator")
        Public ReadOnly Property FocalLengthDenominator As ShellProperty = P("FocalLengthDenominator")
        Public ReadOnly Property FocalLengthInFilm As ShellProperty = P("FocalLengthInFilm")
        Public ReadOnly Property FocalLengthNumerator As ShellProperty = P("FocalLengthNumerator")
        Public ReadOnly Property FocalPlaneXResolution As ShellProperty = P("FocalPlaneXResolution")
        Public ReadOnly Property FocalPlaneXResolutionDenominator As ShellProperty = P("FocalPlaneXResolutionDenominator")
        Public ReadOnly Property FocalPlaneXResolutionNumerator As ShellProperty = P("FocalPlaneXResolutionNumerator")
        Public ReadOnly Property FocalPlaneYResolution As ShellProperty = P("FocalPlaneYResolution")
        Public ReadOnly Property FocalPlaneYResolutionDenominator As ShellProperty = P("FocalPlaneYResolutionDenominator")
        Public ReadOnly Property FocalPlaneYResolutionNumerator As ShellProperty = P("FocalPlaneYResolutionNumerator")
        Public ReadOnly Property GainControl As ShellProperty = P("GainControl")
        Public ReadOnly Property GainControlDenominator As ShellProperty = P("GainControlDenominator")
        Public ReadOnly Property GainControlNumerator As ShellProperty = P("GainControlNumerator")
        Public ReadOnly Property GainControlText As ShellProperty = P("GainControlText")
        Public ReadOnly Property ISOSpeed As ShellProperty = P("ISOSpeed")
        Public ReadOnly Property LensManufacturer As ShellProperty = P("LensManufacturer")
        Public ReadOnly Property LensModel As ShellProperty = P("LensModel")
        Public ReadOnly Property LightSource As ShellProperty = P("LightSource")
        Public ReadOnly Property MakerNote As ShellProperty = P("MakerNote")
        Public ReadOnly Property MakerNoteOffset As ShellProperty = P("MakerNoteOffset")
        Public ReadOnly Property MaxAperture As ShellProperty = P("MaxAperture")
        Public ReadOnly Property MaxApertureDenominator As ShellProperty = P("MaxApertureDenominator")
        Public ReadOnly Property MaxApertureNumerator As ShellProperty = P("MaxApertureNumerator")
        Public ReadOnly Property MeteringMode As ShellProperty = P("MeteringMode")
        Public ReadOnly Property MeteringModeText As ShellProperty = P("MeteringModeText")
        Public ReadOnly Property Orientation As ShellProperty = P("Orientation")
        Public ReadOnly Property OrientationText As ShellProperty = P("OrientationText")
        Public ReadOnly Property PeopleNames As ShellProperty = P("PeopleNames")
        Public ReadOnly Property PhotometricInterpretation As ShellProperty = P("PhotometricInterpretation")
        Public ReadOnly Property PhotometricInterpretationText As ShellProperty = P("PhotometricInterpretationText")
        Public ReadOnly Property ProgramMode As ShellProperty = P("ProgramMode")
        Public ReadOnly Property ProgramModeText As ShellProperty = P("ProgramModeText")
        Public ReadOnly Property RelatedSoundFile As ShellProperty = P("RelatedSoundFile")
        Public ReadOnly Property Saturation As ShellProperty = P("Saturation")
        Public ReadOnly Property SaturationText As ShellProperty = P("SaturationText")
        Public ReadOnly Property Sharpness As ShellProperty = P("Sharpness")
        Public ReadOnly Property SharpnessText As ShellProperty = P("SharpnessText")
        Public ReadOnly Property ShutterSpeed As ShellProperty = P("ShutterSpeed")
        Public ReadOnly Property ShutterSpeedDenominator As ShellProperty = P("ShutterSpeedDenominator")
        Public ReadOnly Property ShutterSpeedNumerator As ShellProperty = P("ShutterSpeedNumerator")
        Public ReadOnly Property SubjectDistance As ShellProperty = P("SubjectDistance")
        Public ReadOnly Property SubjectDistanceDenominator As ShellProperty = P("SubjectDistanceDenominator")
        Public ReadOnly Property SubjectDistanceNumerator As ShellProperty = P("SubjectDistanceNumerator")
        Public ReadOnly Property TagViewAggregate As ShellProperty = P("TagViewAggregate")
        Public ReadOnly Property TranscodedForSync As ShellProperty = P("TranscodedForSync")
        Public ReadOnly Property WhiteBalance As ShellProperty = P("WhiteBalance")
        Public ReadOnly Property WhiteBalanceText As ShellProperty = P("WhiteBalanceText")
    End Class

    Public Class GPSProperties
        Inherits PropertyGroup

        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            MyBase.New(values, "GPS.")
        End Sub

        Public ReadOnly Property Latitude As ShellProperty = P("Latitude")
        Public ReadOnly Property LatitudeRef As ShellProperty = P("LatitudeRef")
        Public ReadOnly Property Longitude As ShellProperty = P("Longitude")
        Public ReadOnly Property LongitudeRef As ShellProperty = P("LongitudeRef")
        Public ReadOnly Property Altitude As ShellProperty = P("Altitude")
        Public ReadOnly Property AltitudeDenominator As ShellProperty = P("AltitudeDenominator")
        Public ReadOnly Property AltitudeNumerator As ShellProperty = P("AltitudeNumerator")
        Public ReadOnly Property AltitudeRef As ShellProperty = P("AltitudeRef")
        Public ReadOnly Property AreaInformation As ShellProperty = P("AreaInformation")
        Public ReadOnly Property [Date] As ShellProperty = P("Date")
        Public ReadOnly Property DestBearing As ShellProperty = P("DestBearing")
        Public ReadOnly Property DestBearingDenominator As ShellProperty = P("DestBearingDenominator")
        Public ReadOnly Property DestBearingNumerator As ShellProperty = P("DestBearingNumerator")
        Public ReadOnly Property DestBearingRef As ShellProperty = P("DestBearingRef")
        Public ReadOnly Property DestDistance As ShellProperty = P("DestDistance")
        Public ReadOnly Property DestDistanceDenominator As ShellProperty = P("DestDistanceDenominator")
        Public ReadOnly Property DestDistanceNumerator As ShellProperty = P("DestDistanceNumerator")
        Public ReadOnly Property DestDistanceRef As ShellProperty = P("DestDistanceRef")
        Public ReadOnly Property DestLatitude As ShellProperty = P("DestLatitude")
        Public ReadOnly Property DestLatitudeDenominator As ShellProperty = P("DestLatitudeDenominator")
        Public ReadOnly Property DestLatitudeNumerator As ShellProperty = P("DestLatitudeNumerator")
        Public ReadOnly Property DestLatitudeRef As ShellProperty = P("DestLatitudeRef")
        Public ReadOnly Property DestLongitude As ShellProperty = P("DestLongitude")
        Public ReadOnly Property DestLongitudeDenominator As ShellProperty = P("DestLongitudeDenominator")
        Public ReadOnly Property DestLongitudeNumerator As ShellProperty = P("DestLongitudeNumerator")
        Public ReadOnly Property DestLongitudeRef As ShellProperty = P("DestLongitudeRef")
        Public ReadOnly Property Differential As ShellProperty = P("Differential")
        Public ReadOnly Property DOP As ShellProperty = P("DOP")
        Public ReadOnly Property DOPDenominator As ShellProperty = P("DOPDenominator")
        Public ReadOnly Property DOPNumerator As ShellProperty = P("DOPNumerator")
        Public ReadOnly Property ImgDirection As ShellProperty = P("ImgDirection")
        Public ReadOnly Property ImgDirectionDenominator As ShellProperty = P("ImgDirectionDenominator")
        Public ReadOnly Property ImgDirectionNumerator As ShellProperty = P("ImgDirectionNumerator")
        Public ReadOnly Property ImgDirectionRef As ShellProperty = P("ImgDirectionRef")
        Public ReadOnly Property LatitudeDenominator As ShellProperty = P("LatitudeDenominator")
        Public ReadOnly Property LatitudeNumerator As ShellProperty = P("LatitudeNumerator")
        Public ReadOnly Property LongitudeDenominator As ShellProperty = P("LongitudeDenominator")
        Public ReadOnly Property LongitudeNumerator As ShellProperty = P("LongitudeNumerator")
        Public ReadOnly Property MapDatum As ShellProperty = P("MapDatum")
        Public ReadOnly Property MeasureMode As ShellProperty = P("MeasureMode")
        Public ReadOnly Property ProcessingMethod As ShellProperty = P("ProcessingMethod")
        Public ReadOnly Property Satellites As ShellProperty = P("Satellites")
        Public ReadOnly Property Speed As ShellProperty = P("Speed")
        Public ReadOnly Property SpeedDenominator As ShellProperty = P("SpeedDenominator")
        Public ReadOnly Property SpeedNumerator As ShellProperty = P("SpeedNumerator")
        Public ReadOnly Property SpeedRef As ShellProperty = P("SpeedRef")
        Public ReadOnly Property Status As ShellProperty = P("Status")
        Public ReadOnly Property Track As ShellProperty = P("Track")
        Public ReadOnly Property TrackDenominator As ShellProperty = P("TrackDenominator")
        Public ReadOnly Property TrackNumerator As ShellProperty = P("TrackNumerator")
        Public ReadOnly Property TrackRef As ShellProperty = P("TrackRef")
        Public ReadOnly Property VersionID As ShellProperty = P("VersionID")
    End Class

    Public Class ImageProperties
        Inherits PropertyGroup

        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            MyBase.New(values, "Image.")
        End Sub

        Public ReadOnly Property BitDepth As ShellProperty = P("BitDepth")
        Public ReadOnly Property ColorSpace As ShellProperty = P("ColorSpace")
        Public ReadOnly Property CompressedBitsPerPixel As ShellProperty = P("CompressedBitsPerPixel")
        Public ReadOnly Property CompressedBitsPerPixelDenominator As ShellProperty = P("CompressedBitsPerPixelDenominator")
        Public ReadOnly Property CompressedBitsPerPixelNumerator As ShellProperty = P("CompressedBitsPerPixelNumerator")
        Public ReadOnly Property Compression As ShellProperty = P("Compression")
        Public ReadOnly Property CompressionText As ShellProperty = P("CompressionText")
        Public ReadOnly Property Dimensions As ShellProperty = P("Dimensions")
        Public ReadOnly Property HorizontalResolution As ShellProperty = P("HorizontalResolution")
        Public ReadOnly Property HorizontalSize As ShellProperty = P("HorizontalSize")
        Public ReadOnly Property ImageID As ShellProperty = P("ImageID")
        Public ReadOnly Property ResolutionUnit As ShellProperty = P("ResolutionUnit")
        Public ReadOnly Property VerticalResolution As ShellProperty = P("VerticalResolution")
        Public ReadOnly Property VerticalSize As ShellProperty = P("VerticalSize")
    End Class

End Namespace
