' Stand-in for Microsoft Word's automation server ("Word.Application"), which cannot be had here.
' It holds only the members that WordTemplateEditor.EditSingleDocument calls, and works on Word's
' Open XML format (whatever the file's extension) through System.IO.Packaging.
Imports System.IO
Imports System.IO.Packaging
Imports System.Runtime.InteropServices

<ProgId("Word.Application")>
Public Class Application
    Public ReadOnly Property Documents As New Documents

    ' Each Document works on a copy in memory, so there is nothing left to release.
    Public Sub Quit()
    End Sub
End Class

Public Class Documents
    ' Throws for a file that is not an Open XML package, as Word does for a file it cannot read.
    Public Function Open(FileName As String) As Document
        Return New Document(FileName)
    End Function
End Class

Public Class Document
    Private Shared ReadOnly W As XNamespace = "http://schemas.openxmlformats.org/wordprocessingml/2006/main"
    Private Shared ReadOnly R As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
    Private Const MainDocumentType As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"
    Private Const AttachedTemplateType As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/attachedTemplate"
    ' The elements that come before attachedTemplate in the settings part, in the schema's order.
    Private Shared ReadOnly EarlierSettings As String() = {"writeProtection", "view", "zoom", "removePersonalInformation",
        "removeDateAndTime", "doNotDisplayPageBoundaries", "displayBackgroundShape", "printPostScriptOverText",
        "printFractionalCharacterWidth", "printFormsData", "embedTrueTypeFonts", "embedSystemFonts", "saveSubsetFonts",
        "saveFormsData", "mirrorMargins", "alignBordersAndEdges", "bordersDoNotSurroundHeader", "bordersDoNotSurroundFooter",
        "gutterAtTop", "hideSpellingErrors", "hideGrammaticalErrors", "activeWritingStyle", "proofState", "formsDesign"}

    Private ReadOnly FilePath As String
    Private ReadOnly MemoryCopy As New MemoryStream
    Private ReadOnly Parts As Package

    Friend Sub New(FileName As String)
        FilePath = FileName
        Dim Bytes As Byte() = File.ReadAllBytes(FileName)
        MemoryCopy.Write(Bytes, 0, Bytes.Length)
        Parts = Package.Open(MemoryCopy, FileMode.Open, FileAccess.ReadWrite)
        If Not Parts.GetRelationshipsByType(MainDocumentType).Any() Then
            Throw New IOException("Word cannot read " & FileName & ": it is not a document in Open XML format")
        End If
    End Sub

    ' A path attaches that template; String.Empty attaches Normal, that is, none in the file.
    Public WriteOnly Property AttachedTemplate As String
        Set(value As String)
            Dim Settings As PackagePart = Parts.GetPart(New Uri("/word/settings.xml", UriKind.Relative))
            Dim Xml As XDocument
            Using Stream As Stream = Settings.GetStream(FileMode.Open, FileAccess.Read)
                Xml = XDocument.Load(Stream)
            End Using
            Xml.Root.Elements(W + "attachedTemplate").Remove()
            For Each Relationship As PackageRelationship In Settings.GetRelationshipsByType(AttachedTemplateType).ToList()
                Settings.DeleteRelationship(Relationship.Id)
            Next
            If value <> String.Empty Then
                Dim Relationship As PackageRelationship = Settings.CreateRelationship(New Uri(Path.GetFullPath(value)), TargetMode.External, AttachedTemplateType)
                Dim Element As New XElement(W + "attachedTemplate", New XAttribute(R + "id", Relationship.Id))
                Dim Before As XElement = Xml.Root.Elements().LastOrDefault(Function(E) E.Name.Namespace = W AndAlso EarlierSettings.Contains(E.Name.LocalName))
                If Before Is Nothing Then Xml.Root.AddFirst(Element) Else Before.AddAfterSelf(Element)
            End If
            Using Stream As Stream = Settings.GetStream(FileMode.Create, FileAccess.Write)
                Xml.Save(Stream)
            End Using
        End Set
    End Property

    Public Sub Save()
        Parts.Flush()
        File.WriteAllBytes(FilePath, MemoryCopy.ToArray())
    End Sub

    ' Changes that were not saved are dropped with the copy in memory.
    Public Sub Close()
        Parts.Close()
    End Sub
End Class
