Imports System.IO
Imports System.IO.Compression
Imports System.Threading
Imports Xunit

Public Class WordTemplateEditorTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh random folder under the temp path holds each test's files, and Dispose deletes it
    ''' with everything inside.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Template As String
    ''' <summary>
    ''' These are the ClosingDocument arguments from the latest Edit run. Edit clears the list
    ''' before each run, and its handler adds to it under SyncLock, since the events may arrive on
    ''' another thread.
    ''' </summary>
    Private ReadOnly Closed As New List(Of WordTemplateEditor.DocumentEditEventArgs)
    ''' <summary>
    ''' This count builds up across Edit calls in one test and is raised with Interlocked. After two
    ''' runs it should be 2.
    ''' </summary>
    Private CompleteCount As Integer

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Template = Path.Combine(Folder, "letter.dot")
        ' The AttachedTemplate setter only records the full path as an external relationship, so
        ' an empty file is enough here.
        File.WriteAllText(Template, String.Empty)
        ' Mono's CreateObject loads every assembly beside the program; in the test host, loads from
        ' several threads at once sometimes fail, so they are done once here before any edit.
        CreateObject("Word.Application")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    ' An Open XML Word document with a settings part and no template, saved under the given name.
    Private Function MakeDocument(Name As String) As String
        Dim DocumentPath As String = Path.Combine(Folder, Name)
        ' The four parts are the least Document's constructor and setter need. The content types
        ' give defaults for rels and xml, the package relationship is the officeDocument type the
        ' constructor checks for, and settings.xml exists for GetPart.
        Using Zip As ZipArchive = ZipFile.Open(DocumentPath, ZipArchiveMode.Create)
            Dim Parts As New Dictionary(Of String, String) From {
                {"[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/></Types>"},
                {"_rels/.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""word/document.xml""/></Relationships>"},
                {"word/document.xml", "<w:document xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main""><w:body/></w:document>"},
                {"word/settings.xml", "<w:settings xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main""><w:zoom w:percent=""100""/></w:settings>"}}
            For Each Part In Parts
                Using Writer As New StreamWriter(Zip.CreateEntry(Part.Key).Open())
                    Writer.Write(Part.Value)
                End Using
            Next
        End Using
        Return DocumentPath
    End Function

    ' Runs the editor as Form1 does and waits for ProcessingComplete.
    Private Sub Edit(Documents As List(Of String), TemplatePath As String)
        Dim Editor As New WordTemplateEditor
        ' Wait below times out after 30000 ms, and the assertion then fails instead of the test
        ' hanging.
        Dim Done As New ManualResetEventSlim
        AddHandler Editor.ClosingDocument, Sub(sender, e)
                                               SyncLock Closed
                                                   Closed.Add(e)
                                               End SyncLock
                                           End Sub
        AddHandler Editor.ProcessingComplete, Sub(sender, e)
                                                  Interlocked.Increment(CompleteCount)
                                                  Done.Set()
                                              End Sub
        ' Clearing before the run lets Assert.All check only this run's documents, not the earlier
        ' run's.
        Closed.Clear()
        Editor.EditTemplatesAsync(Documents, TemplatePath)
        Assert.True(Done.Wait(30000), "ProcessingComplete was not raised")
    End Sub

    Private Function AttachedTemplateOf(DocumentPath As String) As String
        Using Zip As ZipArchive = ZipFile.OpenRead(DocumentPath)
            ' If settings.xml has no attachedTemplate element, this returns Nothing. Otherwise it
            ' returns the text of the settings relationships part, which the callers search for
            ' the template URI.
            Dim Settings As String = New StreamReader(Zip.GetEntry("word/settings.xml").Open()).ReadToEnd()
            Dim Relationships As ZipArchiveEntry = Zip.GetEntry("word/_rels/settings.xml.rels")
            If Not Settings.Contains("attachedTemplate") Then Return Nothing
            Return New StreamReader(Relationships.Open()).ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub SetThenRemoveTemplateOnEachDocument()
        Dim Documents As New List(Of String) From {MakeDocument("a.doc"), MakeDocument("b.doc")}

        Edit(Documents, Template)
        For Each DocumentPath In Documents
            ' The setter builds its Uri from Path.GetFullPath, so the absolute file URI of
            ' Template must appear in the relationships text.
            Assert.Contains(New Uri(Template).AbsoluteUri, AttachedTemplateOf(DocumentPath))
        Next
        Assert.All(Closed, Sub(e) Assert.Equal("Template set to " & Template, e.AdditionalInformation))

        ' An empty path removes the element and the relationship, so AttachedTemplateOf then
        ' returns Nothing.
        Edit(Documents, String.Empty)
        For Each DocumentPath In Documents
            Assert.Null(AttachedTemplateOf(DocumentPath))
        Next
        Assert.All(Closed, Sub(e) Assert.Equal("Template removed", e.AdditionalInformation))
        ' Each Edit call should raise ProcessingComplete exactly once, giving 1 after the first
        ' run and 2 after the second.
        Assert.Equal(2, CompleteCount)
    End Sub

    <Fact>
    Public Sub UnreadableDocumentIsReportedAndOthersAreStillEdited()
        Dim Unreadable As String = Path.Combine(Folder, "notes.doc")
        ' This file is not a zip package, so opening it as a Document throws.
        File.WriteAllText(Unreadable, "plain text")
        Dim Readable As String = MakeDocument("a.doc")

        Edit(New List(Of String) From {Unreadable, Readable}, Template)

        Assert.Equal(2, Closed.Count)
        ' The failure is reported through that document's own ClosingDocument event, with the
        ' message prefixed by "Error: ".
        Assert.StartsWith("Error: Word cannot read " & Unreadable, Closed.Single(Function(e) e.DocumentPath = Unreadable).AdditionalInformation)
        ' The readable document listed after the failing one is still given the template.
        Assert.NotNull(AttachedTemplateOf(Readable))
        ' ProcessingComplete is still raised only once for the whole list, even though one
        ' document failed.
        Assert.Equal(1, CompleteCount)
    End Sub
End Class
