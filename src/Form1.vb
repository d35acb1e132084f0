' Windows Forms front end that gathers Word documents from a chosen folder and hands them, with an
' optional template path, to a WordTemplateEditor that runs the work asynchronously. The editor's
' OpeningDocument, ClosingDocument and ProcessingComplete events drive the log box and progress
' bar. Each handler marshals onto the UI thread through Invoke. The start button and browse
' controls stay disabled from the start of a run until the completion event arrives.
Imports System.IO

Public Class Form1

    'Declare a new instance of the template editor class
    Private WithEvents TemplateEditor As New WordTemplateEditor

    Private Sub startBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles startBtn.Click

        ' A path shorter than two characters, including an empty box, is rejected before any file
        ' search is attempted.
        If (folderbox.TextLength < 2) Then
            MessageBox.Show("Please enter a directory path", "No Directory Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'Check that a template has been selected to apply to documents
        If (EditRadio.Checked = True) Then
            ' The template path is required only in edit mode, because removal passes an empty
            ' template path instead.
            If (editbox.TextLength < 1) Then
                MessageBox.Show("Please enter a template path", "No Template Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        ' Directory.GetFiles throws if the folder is missing or inaccessible, and that happens
        ' before any control is disabled, so the form stays usable after the error message.
        Try
            'Create a list of files to process
            Dim TargetFiles As New List(Of String)

            If (searchsubchkbox.Checked = True) Then
                ' With a three-letter extension pattern, GetFiles also matches longer extensions
                ' such as .docx.
                TargetFiles.AddRange(Directory.GetFiles(folderbox.Text, "*.doc", SearchOption.AllDirectories))
            Else
                TargetFiles.AddRange(Directory.GetFiles(folderbox.Text, "*.doc", SearchOption.TopDirectoryOnly))
            End If

            'Set up the progress bar for the number of files selected for processing
            With Me.ProgressBar1
                ' One step per file, so five files fill the bar after five ClosingDocument events.
                .Maximum = TargetFiles.Count
                .Minimum = 0
                .Step = 1
                .Value = 0
            End With

            ' These controls are restored only in DocCompleted when the COMPLETE marker arrives,
            ' which prevents a second overlapping run.
            startBtn.Enabled = False
            browsebtn.Enabled = False
            CopyLogBtn.Enabled = False
            editbrowsebtn.Enabled = False

            If (RemoveRadio.Checked = True) Then

                'We must remove the templates
                TemplateEditor.EditTemplatesAsync(TargetFiles, String.Empty)

            ElseIf (EditRadio.Checked = True) Then

                'We must edit the templates
                TemplateEditor.EditTemplatesAsync(TargetFiles, editbox.Text)

            End If
        Catch ex As Exception
            MessageBox.Show("An error occurred whilst trying to process files - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub browsebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browsebtn.Click

        Dim BFD As New FolderBrowserDialog
        BFD.Description = "Please select the folder that your Word documents are stored in."

        If (BFD.ShowDialog() = Windows.Forms.DialogResult.OK) Then

            folderbox.Text = BFD.SelectedPath

        End If

        BFD.Dispose()

    End Sub

    Private Sub editradio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRadio.CheckedChanged

        editbox.Enabled = EditRadio.Checked
        editbrowsebtn.Enabled = EditRadio.Checked

    End Sub

    Private Sub removeradio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveRadio.CheckedChanged

        editbox.Enabled = False
        editbrowsebtn.Enabled = False

    End Sub

    Private Sub editbrowsebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editbrowsebtn.Click

        Dim OFD As New OpenFileDialog
        OFD.Filter = "Document Templates (*.dot)|*.dot"
        OFD.FileName = ""

        If OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            editbox.Text = OFD.FileName
        End If

        OFD.Dispose()

    End Sub

    Private Sub TemplateEditor_ClosingDocument(ByVal sender As Object, ByVal e As WordTemplateEditor.DocumentEditEventArgs) Handles TemplateEditor.ClosingDocument
        ' The editor raises events from its asynchronous work, so Invoke runs the UI update on the
        ' form's thread and blocks the raising thread until it finishes.
        Me.Invoke(New Action(Of WordTemplateEditor.DocumentEditEventArgs)(AddressOf DocCompleted), e)
    End Sub

    Private Sub TemplateEditor_OpeningDocument(ByVal sender As Object, ByVal e As WordTemplateEditor.DocumentEditEventArgs) Handles TemplateEditor.OpeningDocument
        Me.Invoke(New Action(Of WordTemplateEditor.DocumentEditEventArgs)(AddressOf DocOpened), e)
    End Sub

    Private Sub TemplateEditor_ProcessingComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles TemplateEditor.ProcessingComplete
        ' Completion reuses DocCompleted by sending an empty path with the "COMPLETE" marker,
        ' which selects the re-enabling branch.
        Me.Invoke(New Action(Of WordTemplateEditor.DocumentEditEventArgs)(AddressOf DocCompleted), New WordTemplateEditor.DocumentEditEventArgs(String.Empty, "COMPLETE"))
    End Sub

    Private Sub DocOpened(ByVal args As WordTemplateEditor.DocumentEditEventArgs)
        logbox.AppendText("Opening document " & args.DocumentPath & "..." & vbNewLine)
    End Sub

    Private Sub DocCompleted(ByVal args As WordTemplateEditor.DocumentEditEventArgs)

        'Check whether we have now finished processing the documents
        If args.AdditionalInformation = "COMPLETE" Then

            'Re-enable the controls now that we have finished processing everything
            startBtn.Enabled = True
            browsebtn.Enabled = True
            ' The template browse button returns only if edit mode is still selected, matching the
            ' radio button handlers.
            editbrowsebtn.Enabled = EditRadio.Checked
            CopyLogBtn.Enabled = True

            'Display a message indicating that we've finished processing
            MessageBox.Show("Processing completed, please check the log window for any error messages and additional information", "Operation Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The bar resets only after the user dismisses the modal message box.
            ProgressBar1.Value = 0

        Else

            'Save the log entry
            Me.ProgressBar1.PerformStep()
            ' Each closed document advances the bar once and logs the editor's result text beside
            ' the path.
            Me.logbox.AppendText("Closing document " & args.DocumentPath & " --- " & args.AdditionalInformation & vbNewLine)

        End If

    End Sub

    Private Sub CopyLogBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyLogBtn.Click

        Using SFD As New SaveFileDialog
            SFD.Filter = "Text Files|*.txt"

            If (SFD.ShowDialog() = Windows.Forms.DialogResult.OK) Then

                ' PlainText drops the rich text formatting, so the saved file holds only the log
                ' text.
                logbox.SaveFile(SFD.FileName, RichTextBoxStreamType.PlainText)

                MessageBox.Show("Log file saved", "Save Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        End Using

    End Sub

End Class
