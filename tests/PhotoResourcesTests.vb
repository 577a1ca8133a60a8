Imports System.IO
Imports System.Reflection
Imports System.Reflection.Metadata
Imports System.Reflection.PortableExecutable
Imports System.Resources
Imports System.Xml.Linq
Imports Xunit

''' <summary>
''' Checks, without loading the exe, that each 画像名 in the Photo.xml beside it has a matching key in
''' its embedded WPF resources, by reading the exe's metadata, listing the .g.resources keys and
''' comparing them with the names.
''' </summary>
Public Class PhotoResourcesTests

    ''' <summary>
    ''' ListBox1_SelectionChanged loads "Images/" + each 画像名 of the Photo.xml beside the exe as a
    ''' WPF resource, which the build stores lower-cased in the exe's .g.resources.
    ''' </summary>
    <Fact>
    Public Sub EachPhotoOfPhotoXmlIsBuiltIntoTheProgram()
        ' Single throws if the test assembly lacks exactly one "AppDir" metadata entry.
        Dim appDir = GetType(PhotoResourcesTests).Assembly.GetCustomAttributes(Of AssemblyMetadataAttribute)().Single(Function(a) a.Key = "AppDir").Value
        Dim names = XElement.Load(Path.Combine(appDir, "Photo.xml")).Descendants("画像名").Select(Function(e) e.Value).ToList()
        Dim keys As New List(Of String)
        Using pe As New PEReader(File.OpenRead(Path.Combine(appDir, "SlideInTransitionLeapMotion.exe")))
            Dim metadata = pe.GetMetadataReader()
            Dim resource = metadata.ManifestResources.Select(Function(h) metadata.GetManifestResource(h)).Single(Function(r) metadata.GetString(r.Name) = "SlideInTransitionLeapMotion.g.resources")
            ' The manifest resource offset counts from the CLI resources directory, where each
            ' blob starts with a 4-byte length read next.
            Dim reader = pe.GetSectionData(pe.PEHeaders.CorHeader.ResourcesDirectory.RelativeVirtualAddress + CInt(resource.Offset)).GetReader()
            Using resources As New ResourceReader(New MemoryStream(reader.ReadBytes(reader.ReadInt32())))
                For Each entry As DictionaryEntry In resources
                    keys.Add(entry.Key)
                Next
            End Using
        End Using
        ' Without this, an empty list would pass Assert.All vacuously.
        Assert.NotEmpty(names)
        ' For example, "Cat.JPG" must appear as "images/cat.jpg".
        Assert.All(names, Sub(name) Assert.Contains("images/" & name.ToLowerInvariant(), keys))
    End Sub

End Class
