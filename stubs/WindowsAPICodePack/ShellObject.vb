' Stand-in for Microsoft.WindowsAPICodePack.Shell (ShellObject and the shell property system), which no
' registry serves. It gives the members the catalogue calls, with values read from the file itself.
Imports System.Text.RegularExpressions
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem

Namespace Microsoft.WindowsAPICodePack.Shell

    Public Class ShellObject
        Public ReadOnly Property Properties As ShellProperties

        Private Sub New(ByVal values As IDictionary(Of String, Object))
            Properties = New ShellProperties(values)
        End Sub

        ''' <summary>Reads the file's properties; throws where the path names no file or folder.</summary>
        Public Shared Function FromParsingName(ByVal parsingName As String) As ShellObject
            If Not File.Exists(parsingName) AndAlso Not Directory.Exists(parsingName) Then
                Throw New FileNotFoundException("No such file or folder", parsingName)
            End If
            Dim values As New Dictionary(Of String, Object)
            StandardValues.Read(parsingName, values)
            DocumentValues.Read(parsingName, values)
            PhotoValues.Read(parsingName, values)
            MediaValues.Read(parsingName, values)
            Return New ShellObject(values)
        End Function
    End Class

    Public Class ShellProperties
        Public ReadOnly Property System As SystemProperties

        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            System = New SystemProperties(values)
        End Sub
    End Class

End Namespace

Namespace Microsoft.WindowsAPICodePack.Shell.PropertySystem

    Public Class ShellProperty
        Public ReadOnly Property Value As Object
        Public ReadOnly Property Description As ShellPropertyDescription

        Friend Sub New(ByVal name As String, ByVal value As Object)
            Me.Value = value
            Description = New ShellPropertyDescription(name)
        End Sub

        Public ReadOnly Property ValueAsObject As Object
            Get
                Return Value
            End Get
        End Property
    End Class

    Public Class ShellPropertyDescription
        Public ReadOnly Property DisplayName As String

        ''' <summary>The display name is the property name's words: FNumberDenominator is "F Number Denominator".</summary>
        Friend Sub New(ByVal name As String)
            DisplayName = Regex.Replace(name, "(?<=[a-z0-9])(?=[A-Z])|(?<=[A-Z])(?=[A-Z][a-z])", " ")
        End Sub
    End Class

    ''' <summary>A group of properties; each reads its value from the file's values under the group's prefix.</summary>
    Public MustInherit Class PropertyGroup
        Private ReadOnly values As IDictionary(Of String, Object)
        Private ReadOnly prefix As String

        Protected Sub New(ByVal values As IDictionary(Of String, Object), ByVal prefix As String)
            Me.values = values
            Me.prefix = prefix
        End Sub

        Protected Function P(ByVal name As String) As ShellProperty
            Dim value As Object = Nothing
            values.TryGetValue(prefix & name, value)
            Return New ShellProperty(name, value)
        End Function
    End Class

    Public Class SystemProperties
        Inherits PropertyGroup

        Friend Sub New(ByVal values As IDictionary(Of String, Object))
            MyBase.New(values, "")
            Document = New DocumentProperties(values)
            Photo = New PhotoProperties(values)
            GPS = New GPSProperties(values)
            Image = New ImageProperties(values)
            Media = New MediaProperties(values)
            Audio = New AudioProperties(values)
            Music = New MusicProperties(values)
            Video = New VideoProperties(values)
            RecordedTV = New RecordedTVProperties(values)
        End Sub

        Public ReadOnly Property Document As DocumentProperties
        Public ReadOnly Property Photo As PhotoProperties
        Public ReadOnly Property GPS As GPSProperties
        Public ReadOnly Property Image As ImageProperties
        Public ReadOnly Property Media As MediaProperties
        Public ReadOnly Property Audio As AudioProperties
        Public ReadOnly Property Music As MusicProperties
        Public ReadOnly Property Video As VideoProperties
        Public ReadOnly Property RecordedTV As RecordedTVProperties

        Public ReadOnly Property KindText As ShellProperty = P("KindText")
        Public ReadOnly Property PerceivedType As ShellProperty = P("PerceivedType")
        Public ReadOnly Property ItemTypeText As ShellProperty = P("ItemTypeText")
        Public ReadOnly Property DateAccessed As ShellProperty = P("DateAccessed")
        Public ReadOnly Property DateCreated As ShellProperty = P("DateCreated")
        Public ReadOnly Property DateModified As ShellProperty = P("DateModified")
        Public ReadOnly Property ItemDate As ShellProperty = P("ItemDate")
        Public ReadOnly Property Company As ShellProperty = P("Company")
        Public ReadOnly Property Title As ShellProperty = P("Title")
        Public ReadOnly Property Author As ShellProperty = P("Author")
        Public ReadOnly Property Category As ShellProperty = P("Category")
        Public ReadOnly Property Comment As ShellProperty = P("Comment")
        Public ReadOnly Property Keywords As ShellProperty = P("Keywords")
        Public ReadOnly Property ItemAuthors As ShellProperty = P("ItemAuthors")
        Public ReadOnly Property ItemParticipants As ShellProperty = P("ItemParticipants")
    End Class

End Namespace
