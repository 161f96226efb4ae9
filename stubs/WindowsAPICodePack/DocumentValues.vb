' Stand-in for the document properties of Microsoft.WindowsAPICodePack.Shell's property system, which no registry
' serves (a small working replacement): reads the core properties of Office Open XML files (.docx, .xlsx, .pptx and
' their macro and template kinds) through System.IO.Packaging, and their extended properties (docProps/app.xml)
' through System.Xml.
Imports System.IO.Packaging
Imports System.Xml

Namespace Microsoft.WindowsAPICodePack.Shell

    Friend Module DocumentValues
        Private ReadOnly Extensions As String() = {".docx", ".docm", ".dotx", ".dotm", ".xlsx", ".xlsm", ".xltx", ".xltm",
                                                   ".pptx", ".pptm", ".potx", ".potm", ".ppsx", ".ppsm"}
        Private Const ExtendedProperties As String =
            "http://schemas.openxmlformats.org/officeDocument/2006/relationships/extended-properties"
        ' Element of docProps/app.xml and the key its number goes under.
        Private ReadOnly AppCounts As String(,) = {
            {"Pages", "Document.PageCount"}, {"Words", "Document.WordCount"}, {"Characters", "Document.CharacterCount"},
            {"Lines", "Document.LineCount"}, {"Paragraphs", "Document.ParagraphCount"}, {"Slides", "Document.SlideCount"},
            {"Notes", "Document.NoteCount"}, {"HiddenSlides", "Document.HiddenSlideCount"},
            {"MMClips", "Document.MultimediaClipCount"}, {"DocSecurity", "Document.Security"}}
        ' Element of docProps/app.xml and the key its text goes under.
        Private ReadOnly AppTexts As String(,) = {
            {"PresentationFormat", "Document.PresentationFormat"}, {"Company", "Company"}, {"Manager", "Document.Manager"},
            {"Template", "Document.Template"}, {"AppVersion", "Document.Version"}}

        Public Sub Read(ByVal path As String, ByVal values As IDictionary(Of String, Object))
            If Not Extensions.Contains(IO.Path.GetExtension(path).ToLowerInvariant()) Then Return
            Try
                Using package As Package = Package.Open(path, FileMode.Open, FileAccess.Read)
                    With package.PackageProperties
                        Add(values, "Title", .Title)
                        Add(values, "Author", List(.Creator, ";"))
                        Add(values, "ItemAuthors", List(.Creator, ";"))
                        Add(values, "Category", List(.Category, ";"))
                        Add(values, "Comment", .Description)
                        Add(values, "Keywords", List(.Keywords, ";", ","))
                        Add(values, "ItemDate", .Created)
                        Add(values, "Document.DateCreated", .Created)
                        Add(values, "Document.DateSaved", .Modified)
                        Add(values, "Document.DatePrinted", .LastPrinted)
                        Add(values, "Document.LastAuthor", .LastModifiedBy)
                        Add(values, "Document.RevisionNumber", .Revision)
                        Add(values, "Document.DocumentID", .Identifier)
                        Add(values, "Document.Version", .Version)
                    End With
                    For Each relationship As PackageRelationship In package.GetRelationshipsByType(ExtendedProperties)
                        Dim part As PackagePart = package.GetPart(PackUriHelper.ResolvePartUri(New Uri("/", UriKind.Relative), relationship.TargetUri))
                        Dim app As New XmlDocument()
                        Using stream As Stream = part.GetStream(FileMode.Open, FileAccess.Read)
                            app.Load(stream)
                        End Using
                        For Each element As XmlNode In app.DocumentElement.ChildNodes
                            For i As Integer = 0 To AppCounts.GetUpperBound(0)
                                If element.LocalName = AppCounts(i, 0) Then Add(values, AppCounts(i, 1), CInt(element.InnerText))
                            Next
                            For i As Integer = 0 To AppTexts.GetUpperBound(0)
                                If element.LocalName = AppTexts(i, 0) Then Add(values, AppTexts(i, 1), element.InnerText)
                            Next
                            ' TotalTime is in minutes; the shell gives editing time in 100-ns units.
                            If element.LocalName = "TotalTime" Then Add(values, "Document.TotalEditingTime", CLng(element.InnerText) * 600000000L)
                        Next
                    Next
                End Using
            Catch ex As Exception
                ' Not an Office Open XML package: no document values.
            End Try
        End Sub

        ''' <summary>Puts the value under the key unless it is empty; a date is given in local time, as the shell does.</summary>
        Private Sub Add(ByVal values As IDictionary(Of String, Object), ByVal key As String, ByVal value As Object)
            If value Is Nothing OrElse (TypeOf value Is String AndAlso value = "") OrElse (TypeOf value Is String() AndAlso value.Length = 0) Then Return
            If TypeOf value Is Date Then value = CDate(value).ToLocalTime()
            values(key) = value
        End Sub

        ''' <summary>The text's items, split on the separators and trimmed.</summary>
        Private Function List(ByVal text As String, ByVal ParamArray separators As String()) As String()
            If text Is Nothing Then Return Nothing
            Return text.Split(separators, StringSplitOptions.RemoveEmptyEntries).Select(Function(item) item.Trim()).Where(Function(item) item <> "").ToArray()
        End Function
    End Module

End Namespace

Namespace Microsoft.WindowsAPICodePack.Shell.PropertySystem

    Public Class DocumentProperties
        Inherits PropertyGroup

        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            MyBase.New(values, "Document.")
        End Sub

        Public ReadOnly Property ByteCount As ShellProperty = P("ByteCount")
        Public ReadOnly Property CharacterCount As ShellProperty = P("CharacterCount")
        Public ReadOnly Property DateCreated As ShellProperty = P("DateCreated")
        Public ReadOnly Property DatePrinted As ShellProperty = P("DatePrinted")
        Public ReadOnly Property DateSaved As ShellProperty = P("DateSaved")
        Public ReadOnly Property LastAuthor As ShellProperty = P("LastAuthor")
        Public ReadOnly Property LineCount As ShellProperty = P("LineCount")
        Public ReadOnly Property PageCount As ShellProperty = P("PageCount")
        Public ReadOnly Property ParagraphCount As ShellProperty = P("ParagraphCount")
        Public ReadOnly Property WordCount As ShellProperty = P("WordCount")
        Public ReadOnly Property ClientID As ShellProperty = P("ClientID")
        Public ReadOnly Property Contributor As ShellProperty = P("Contributor")
        Public ReadOnly Property Division As ShellProperty = P("Division")
        Public ReadOnly Property DocumentID As ShellProperty = P("DocumentID")
        Public ReadOnly Property HiddenSlideCount As ShellProperty = P("HiddenSlideCount")
        Public ReadOnly Property Manager As ShellProperty = P("Manager")
        Public ReadOnly Property MultimediaClipCount As ShellProperty = P("MultimediaClipCount")
        Public ReadOnly Property NoteCount As ShellProperty = P("NoteCount")
        Public ReadOnly Property PresentationFormat As ShellProperty = P("PresentationFormat")
        Public ReadOnly Property RevisionNumber As ShellProperty = P("RevisionNumber")
        Public ReadOnly Property Security As ShellProperty = P("Security")
        Public ReadOnly Property SlideCount As ShellProperty = P("SlideCount")
        Public ReadOnly Property Template As ShellProperty = P("Template")
        Public ReadOnly Property TotalEditingTime As ShellProperty = P("TotalEditingTime")
        Public ReadOnly Property Version As ShellProperty = P("Version")
    End Class

End Namespace
