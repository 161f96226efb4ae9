Imports System.Text.RegularExpressions

''' <summary>Each job of the program, from its start, on input made here.</summary>
Public Class JobTests

    ''' <summary>A tree two levels deep: a.txt and b.csv at the root, c.txt in sub1, d.log in sub1/sub2.</summary>
    Private Shared Function Tree() As String
        Dim root = Dirs.Make()
        Directory.CreateDirectory(Path.Combine(root, "sub1", "sub2"))
        File.WriteAllText(Path.Combine(root, "a.txt"), "hello")
        File.WriteAllText(Path.Combine(root, "b.csv"), "1,2")
        File.WriteAllText(Path.Combine(root, "sub1", "c.txt"), "c")
        File.WriteAllText(Path.Combine(root, "sub1", "sub2", "d.log"), "dd")
        Return root
    End Function

    ''' <summary>Twenty folders of 500 files each, enough for a run that lasts well past the tests' waits.</summary>
    Private Shared Function BigTree() As String
        Dim root = Dirs.Make()
        For folder = 1 To 20
            Directory.CreateDirectory(Path.Combine(root, "d" & folder))
            For file = 1 To 500
                IO.File.WriteAllText(Path.Combine(root, "d" & folder, "f" & file & ".txt"), "x")
            Next
        Next
        Return root
    End Function

    Private Shared Function Title(ByVal run As Run) As String
        Return run.Saved()("Catalogue")(0)(0)
    End Function

    Private Shared Function FileRows(ByVal run As Run) As Integer
        Return run.Saved()("Catalogue").Skip(4).Count(Function(r) r.Length > 3 AndAlso r(3) = ".txt")
    End Function

    <Fact>
    Public Sub NoFolderGivesTheThankYouMessageThenEnds()
        Dim run As New Run("")
        run.AnswerMessage()
        Assert.True(run.Ended(30))
        Assert.False(run.HasSaved)
    End Sub

    <Fact>
    Public Sub CataloguesEveryFolderAndFile()
        Dim root = Tree()
        Dim run As New Run("""" & root & """")
        Assert.True(run.Ended())
        Dim rows = run.Saved()("Catalogue")
        Assert.Equal("Catalogue of " & root, Title(run))
        Assert.Equal({"1", "2", "3", "4", "5", "6", "7"}, rows.Skip(4).Take(7).Select(Function(r) r(0)))
        Assert.Equal({"\", "a.txt", "b.csv", "\sub1", "c.txt", "\sub1/sub2", "d.log"}, rows.Skip(4).Take(7).Select(Function(r) r(1)))
        Dim file = run.Row("c.txt")
        Assert.Equal({".txt", Path.Combine(root, "sub1", "c.txt"), "1", "2"}, {file("File Type"), file("Folder and File Name"), file("Size"), file("Indent")})
        Assert.All({file("Open"), file("Folder")}, Sub(link) Assert.StartsWith("=iferror(hyperlink(substitute(g$1 & substitute(g", link))
        Assert.Equal("Folder", run.Row("\sub1")("File Type"))
        Dim input = run.Saved()("Input")
        Assert.Equal(root, input(2)(1))
        Assert.Equal({"4", "3"}, {input(8)(1), input(9)(1)})
        Assert.Equal("Yes", input.First(Function(r) r(0) = "Common")(1))
    End Sub

    <Fact>
    Public Sub WindowShowsPathCountsTimeAndRate()
        Dim root = BigTree()
        Dim run As New Run(root)
        Run.WindowOf("^Cataloguing")
        Threading.Thread.Sleep(3000)
        Dim titles = String.Join(ControlChars.Lf, Run.WindowTitles())
        Assert.True(run.Ended())
        Assert.Matches("Now cataloguing " & Regex.Escape(root) & "/d\d+", titles)
        Assert.Matches("Number of files examined: [1-9]\d*", titles)
        Assert.Matches("Number of folders examined: [1-9]", titles)
        Assert.Matches("Time taken: 0:00:0[1-9]", titles)
        Assert.Matches("Files catalogued per second: [1-9]", titles)
    End Sub

    <Fact>
    Public Sub CancelStopsTheWalkAndMarksTheTitle()
        Dim root = BigTree()
        Dim run As New Run(root)
        Run.WindowOf("^Cataloguing")
        Threading.Thread.Sleep(2000)
        run.PressCancel()
        Assert.True(run.Ended())
        Assert.Equal("Catalogue of " & root & "*", Title(run))
        Assert.InRange(FileRows(run), 1, 9999)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowFinishesTheWorkbook()
        Dim root = BigTree()
        Dim run As New Run(root)
        Run.WindowOf("^Cataloguing")
        Threading.Thread.Sleep(2000)
        run.CloseWindow()
        Assert.True(run.Ended())
        Assert.Equal("Catalogue of " & root & "*", Title(run))
        Assert.InRange(FileRows(run), 1, 9999)
    End Sub

    <Fact>
    Public Sub DocumentsLibraryCataloguesTheHomeFolder()
        Dim home = Dirs.Make()
        File.WriteAllText(Path.Combine(home, "letter.txt"), "dear")
        Dim run As New Run("""::{031E4825-7B94-4dc3-B131-E946B44C8DD5}\Documents.library-ms""", New Dictionary(Of String, String) From {{"HOME", home}})
        Assert.True(run.Ended())
        Assert.Equal("Catalogue of " & home, Title(run))
        Assert.Equal("4", run.Row("letter.txt")("Size"))
    End Sub

    <Fact>
    Public Sub StandardAndDocumentMetadataComeFromTheFiles()
        Dim root = Dirs.Make()
        Samples.Docx(Path.Combine(root, "report.docx"))
        File.WriteAllText(Path.Combine(root, "notes.txt"), "hello")
        Dim run As New Run(root)
        Assert.True(run.Ended())
        Dim report = run.Row("report.docx")
        Assert.Equal({"Quarterly Report", "Acme Ltd", "Ann Smith; Bob Jones", "finance; budget", "Draft for review", "Document"},
                     {report("Title"), report("Company"), report("Authors"), report("Keywords"), report("Comments"), report("Perceived Type")})
        Assert.Equal({"3", "512"}, {report("Page Count"), report("Word Count")})
        Assert.Equal(42 / 60 / 24, Double.Parse(report("Total Editing Time"), Globalization.CultureInfo.InvariantCulture), 9)
        Dim notes = run.Row("notes.txt")
        Assert.Equal({"Text", "Text Document", ""}, {notes("Perceived Type"), notes("Item Type Text"), notes("Page Count")})
    End Sub

    <Fact>
    Public Sub PhotoGpsAndImageMetadataUnderImportedHeadings()
        Dim root = Dirs.Make()
        Samples.JpegAndPng(root)
        Dim run As New Run(root)
        Assert.True(run.Ended())
        Dim photo = run.Row("photo.jpg")
        Assert.Equal({"Canon", "EOS 5D", "400", "2.8", "64", "48", "2; 3; 0; 0"},
                     {photo("Camera Manufacturer"), photo("Camera Model"), photo("ISO Speed"), photo("F Number"), photo("Horizontal Size"), photo("Vertical Size"), photo("Version ID")})
        Assert.Equal(-33.8688, Double.Parse(photo("Decimal Latitude"), Globalization.CultureInfo.InvariantCulture), 4)
        Assert.Equal(151.2093, Double.Parse(photo("Decimal Longitude"), Globalization.CultureInfo.InvariantCulture), 4)
        Assert.Matches("^-33\.868\d*,151\.209\d*$", photo("Google GPS"))
        Assert.StartsWith("=IF(", photo("Open in Google Maps"))
        Dim png = run.Row("plain.png")
        Assert.Equal({"64", "48", ""}, {png("Horizontal Size"), png("Vertical Size"), png("Camera Manufacturer")})
        ' The heading takes the shell's display name; a column no file filled is hidden as Blank###.
        Dim headings = run.Saved()("Catalogue")(3)
        Assert.DoesNotContain("I S O Speed", headings)
        Assert.Contains("Blank001", headings)
        Assert.Equal("http://maps.google.com/?q=", run.Saved()("Catalogue")(0)(Array.IndexOf(headings, "Open in Google Maps")))
    End Sub

    <Fact>
    Public Sub MediaMetadataComesFromAudioAndVideoFiles()
        Dim root = Dirs.Make()
        Samples.WavAndAvi(root)
        Dim run As New Run(root)
        Assert.True(run.Ended())
        Dim song = run.Row("song.wav")
        Assert.Equal({"Ann Artist; Bob Artist", "Test Album", "Various", "Jazz", "3", "2021", "2", "44100", "1411200"},
                     {song("Artist"), song("Album Title"), song("Album Artist"), song("Genre"), song("Track Number"), song("Year"), song("Channel Count"), song("Sample Rate"), song("Encoding Bitrate")})
        Assert.Equal(1 / 86400, Double.Parse(song("Duration"), Globalization.CultureInfo.InvariantCulture), 9)
        Dim clip = run.Row("clip.avi")
        Assert.Equal({"320", "240"}, {clip("Frame Width"), clip("Frame Height")})
        Assert.Contains("XviD Video", run.Saved()("Catalogue").First(Function(r) r.Length > 1 AndAlso r(1) = "clip.avi"))
    End Sub

    <Fact>
    Public Sub OutlookMessagesFillTheOutlookColumns()
        Dim root = Dirs.Make()
        Dim attachment = Path.Combine(Dirs.Make(), "note.txt")
        File.WriteAllText(attachment, "attached text")
        Samples.Messages(root, attachment)
        File.WriteAllText(Path.Combine(root, "other.txt"), "plain")
        Dim run As New Run(root)
        Assert.True(run.Ended())
        Dim mail = run.Row("mail.msg")
        Assert.Equal({"IPM.Note", "Quarterly report", "Alice Sender", "1", "Bob To [bob@example.com]; Carol Cc [carol@example.com]"},
                     {mail("Message Class"), mail("Subject"), mail("Sender Name"), mail("Number of Attachments"), mail("Recipients")})
        Assert.StartsWith("note.txt (", mail("Attachments' Names"))
        Assert.StartsWith("Hello Bob, the report is attached.", mail("Body"))
        Dim meeting = run.Row("meeting.msg")
        Assert.Equal({"IPM.Appointment", "Room 4"}, {meeting("Message Class"), meeting("Location")})
        Assert.NotEqual("", meeting("Appointment Start Time"))
        Assert.Equal({"", ""}, {run.Row("other.txt")("Message Class"), run.Row("other.txt")("Subject")})
    End Sub

    <Fact>
    Public Sub UnreadableFolderAndFileKeepTheirRows()
        Dim root = Dirs.Make()
        Directory.CreateDirectory(Path.Combine(root, "locked", "inner"))
        Dim deep = root
        For level = 1 To 20
            deep = Path.Combine(deep, New String("d"c, 200))
        Next
        Directory.CreateDirectory(deep)
        ' A file whose full path is longer than the system allows, made from inside its folder.
        Process.Start(New ProcessStartInfo("sh", "-c ""cd " & deep & " && echo hi > " & New String("f"c, 200) & ".txt""") With {.UseShellExecute = False}).WaitForExit()
        Process.Start("chmod", "000 " & Path.Combine(root, "locked")).WaitForExit()
        ' As root, the start drops the right to read what permissions forbid.
        Dim run As New Run(root, prefix:="setpriv --bounding-set=-dac_override,-dac_read_search")
        Assert.True(run.Ended())
        Dim rows = run.Saved()("Catalogue")
        Assert.Contains(rows, Function(r) r.Length > 1 AndAlso r(1) = "\locked")
        Assert.DoesNotContain(rows, Function(r) r.Length > 1 AndAlso r(1).EndsWith("inner"))
        Dim longFile = run.Row(New String("f"c, 200) & ".txt")
        Assert.Equal({"File path too long", "-1"}, {longFile("Attributes"), longFile("Size")})
    End Sub

    <Fact>
    Public Sub OldExcelWithTooManyColumnsGivesTheMessageAndNoWorkbook()
        Dim run As New Run(Tree(), New Dictionary(Of String, String) From {{"EXCEL_STUB_VERSION", "11.0"}})
        run.AnswerMessage()
        Assert.True(run.Ended(30))
        Assert.False(run.HasSaved)
    End Sub

    <Fact>
    Public Sub NoExcelGivesTheMessageAndEnds()
        Dim program = Dirs.Make()
        For Each file In Directory.GetFiles(Path.GetDirectoryName(Run.Exe)).Where(Function(f) Path.GetFileName(f) <> "Excel.dll")
            IO.File.Copy(file, Path.Combine(program, Path.GetFileName(file)))
        Next
        Dim started As New Run(Tree(), exePath:=Path.Combine(program, "ZenmeZo.exe"))
        started.AnswerMessage()
        Assert.True(started.Ended(30))
        Assert.False(started.HasSaved)
    End Sub
End Class
