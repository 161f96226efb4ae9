' Stand-in for the standard System properties of Microsoft.WindowsAPICodePack.Shell's property system, which no
' registry serves (a small working replacement): the dates come from the file system, the perceived type (in the
' shell's numbers), kind and item type from a table keyed by extension. ItemDate is set by the readers of the file's
' contents (DocumentValues, PhotoValues), since only they know its dates.
Namespace Microsoft.WindowsAPICodePack.Shell

    Friend Module StandardValues
        ' Extension, perceived type (1 text, 2 image, 3 audio, 4 video, 5 compressed, 6 document, 7 system,
        ' 8 application, -2 Outlook item), kind, item type.
        Private ReadOnly Types As Object(,) = {
            {".txt", 1, "text", "Text Document"},
            {".csv", 1, "text", "Microsoft Excel Comma Separated Values File"},
            {".log", 1, "text", "Text Document"},
            {".xml", 1, "text", "XML Document"},
            {".htm", 1, "text", "HTML Document"},
            {".html", 1, "text", "HTML Document"},
            {".eml", 1, "email", "E-mail Message"},
            {".jpg", 2, "picture", "JPEG image"},
            {".jpeg", 2, "picture", "JPEG image"},
            {".png", 2, "picture", "PNG image"},
            {".gif", 2, "picture", "GIF image"},
            {".bmp", 2, "picture", "Bitmap image"},
            {".tif", 2, "picture", "TIFF image"},
            {".tiff", 2, "picture", "TIFF image"},
            {".mp3", 3, "music", "MP3 Format Sound"},
            {".wav", 3, "music", "Wave Sound"},
            {".wma", 3, "music", "Windows Media Audio file"},
            {".flac", 3, "music", "FLAC File"},
            {".m4a", 3, "music", "MPEG-4 Audio"},
            {".ogg", 3, "music", "OGG File"},
            {".avi", 4, "video", "AVI File"},
            {".mp4", 4, "video", "MP4 File"},
            {".mov", 4, "video", "QuickTime Movie"},
            {".wmv", 4, "video", "Windows Media Video file"},
            {".mkv", 4, "video", "MKV File"},
            {".zip", 5, "compressed", "Compressed (zipped) Folder"},
            {".7z", 5, "compressed", "7Z File"},
            {".rar", 5, "compressed", "RAR File"},
            {".gz", 5, "compressed", "GZ File"},
            {".doc", 6, "document", "Microsoft Word 97 - 2003 Document"},
            {".docx", 6, "document", "Microsoft Word Document"},
            {".xls", 6, "document", "Microsoft Excel 97-2003 Worksheet"},
            {".xlsx", 6, "document", "Microsoft Excel Worksheet"},
            {".ppt", 6, "document", "Microsoft PowerPoint 97-2003 Presentation"},
            {".pptx", 6, "document", "Microsoft PowerPoint Presentation"},
            {".pdf", 6, "document", "Adobe Acrobat Document"},
            {".rtf", 6, "document", "Rich Text Format"},
            {".odt", 6, "document", "OpenDocument Text"},
            {".exe", 8, "program", "Application"},
            {".dll", 7, "program", "Application extension"},
            {".msi", 8, "program", "Windows Installer Package"},
            {".msg", -2, "email", "Outlook Item"}
        }

        Public Sub Read(ByVal path As String, ByVal values As IDictionary(Of String, Object))
            values("DateCreated") = File.GetCreationTime(path)
            values("DateModified") = File.GetLastWriteTime(path)
            values("DateAccessed") = File.GetLastAccessTime(path)

            Dim extension As String = IO.Path.GetExtension(path).ToLowerInvariant()
            For i As Integer = 0 To Types.GetUpperBound(0)
                If Types(i, 0) = extension Then
                    values("PerceivedType") = Types(i, 1)
                    values("KindText") = Types(i, 2)
                    values("ItemTypeText") = Types(i, 3)
                    Return
                End If
            Next
            values("PerceivedType") = 0
            values("ItemTypeText") = If(extension = "", "File", extension.Substring(1).ToUpperInvariant() & " File")
        End Sub
    End Module

End Namespace
