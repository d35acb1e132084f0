''' <summary>
''' Changes the attached Word template of a list of documents in the background, using Word
''' automation through late binding. EditTemplatesAsync records the document count and starts a
''' background thread, which queues one thread-pool work item per path. Each work item opens its own
''' Word instance, attaches the template, saves, and quits. OpeningDocument and ClosingDocument are
''' raised on pool threads, and ProcessingComplete comes from whichever item brings the shared
''' counter up to the total.
''' </summary>
Public Class WordTemplateEditor
    Public Event OpeningDocument As EventHandler(Of DocumentEditEventArgs)
    Public Event ClosingDocument As EventHandler(Of DocumentEditEventArgs)
    Public Event ProcessingComplete As EventHandler
    Public Class EditArgs
        Public Property DocumentPathList As List(Of String)
        Public Property TemplatePath As String
    End Class
    Public Class DocumentEditEventArgs
        Inherits EventArgs
        Public Property DocumentPath As String
        Public Property AdditionalInformation As String
        Public Sub New(DocPath As String, Info As String)
            _DocumentPath = DocPath
            _AdditionalInformation = Info
        End Sub
    End Class
    Private TotalDocuments As Integer = 0
    Private CompletedDocuments As Integer = 0
    Private CounterLock As New Object
    Public Sub EditTemplatesAsync(DocumentPaths As List(Of String), Template As String)
        Dim EdArgs As New EditArgs With {.DocumentPathList = DocumentPaths, .TemplatePath = Template}
        ' Both counters are reset before any work is queued. With an empty list nothing is queued,
        ' so ProcessingComplete never fires.
        TotalDocuments = EdArgs.DocumentPathList.Count
        CompletedDocuments = 0
        Dim EditThread As New Threading.Thread(AddressOf BG_EditTemplates)
        EditThread.IsBackground = True
        EditThread.Start(EdArgs)
    End Sub
    Private Sub BG_EditTemplates(editarguments As Object)
        Dim arguments As EditArgs = CType(editarguments, EditArgs)
        ' This limit applies to the whole process, at 10 worker threads and 30 I/O threads.
        Threading.ThreadPool.SetMaxThreads(10, 30)
        For Each DocumentPath As String In arguments.DocumentPathList
            ' The pair is packed as a two-element array, with the document at index 0 and the
            ' template at index 1.
            Threading.ThreadPool.QueueUserWorkItem(AddressOf EditSingleDocument, New String() {DocumentPath, arguments.TemplatePath})
        Next
    End Sub
    Private Sub EditSingleDocument(documentandtemplate As Object)
        Dim Paths As String() = CType(documentandtemplate, String())
        Dim DocumentPath As String = Paths(0)
        Dim TemplatePath As String = Paths(1)
        RaiseEvent OpeningDocument(Me, New DocumentEditEventArgs(DocumentPath, String.Empty))
        Dim Information As String
        Dim WordApp As Object = Nothing
        Try
            WordApp = CreateObject("Word.Application")
            Dim Document As Object = WordApp.Documents.Open(DocumentPath)
            ' An empty template path attaches Normal, which removes the template.
            Document.AttachedTemplate = TemplatePath
            Document.Save()
            Document.Close()
            If TemplatePath = String.Empty Then
                Information = "Template removed"
            Else
                Information = "Template set to " & TemplatePath
            End If
        Catch ex As Exception
            ' Errors become ClosingDocument text instead of propagating, so the counter below
            ' still advances.
            Information = "Error: " & ex.Message
        Finally
            ' Word is quit in Finally so that a failed open or save does not leave its process
            ' running.
            If WordApp IsNot Nothing Then WordApp.Quit()
        End Try
        RaiseEvent ClosingDocument(Me, New DocumentEditEventArgs(DocumentPath, Information))
        Dim AllDone As Boolean
        ' The increment and comparison share one lock so that only a single item can see the total
        ' reached.
        SyncLock CounterLock
            CompletedDocuments += 1
            AllDone = (CompletedDocuments = TotalDocuments)
        End SyncLock
        If AllDone Then RaiseEvent ProcessingComplete(Me, EventArgs.Empty)
    End Sub
End Class
