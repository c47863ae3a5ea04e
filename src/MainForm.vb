''' <summary>
''' Main window that starts a group-membership lookup for the typed account name on a separate
''' thread and shows the results. Searcher's events (UserFound, ProgressUpdated, SearchCompleted)
''' may fire on that worker thread, so each UI update goes through a helper that uses Invoke to
''' re-run itself on the UI thread. The click handler disables the input controls before the search
''' starts, and SearchFinished turns them back on when the search succeeds or fails. Saving writes
''' the text shown in the two group boxes, not the search results themselves.
''' </summary>
Public Class MainForm

    Private WithEvents Searcher As New GroupMembershipSearcher()


    Private Sub GetGroupsBtn_Click(sender As Object, e As EventArgs) Handles GetGroupsBtn.Click

        ' Only an empty box is rejected, so a name made only of spaces is still searched.
        If UsernameBox.TextLength < 1 Then
            MessageBox.Show("Please enter a valid username in the username box", "Invalid Username Entered", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' The boxes are cleared before the search because UpdateGroupBox appends to them rather
        ' than replacing their text.
        DirectGroupsBox.Clear()
        IndirectGroupsBox.Clear()
        PathBox.Clear()

        ' Disabling the button and username box prevents a second search from starting while one
        ' is running. SearchFinished re-enables them.
        GetGroupsBtn.Enabled = False
        StatusLbl.Text = "Querying Active Directory..."
        SaveBtn.Enabled = False
        SaveToFileToolStripMenuItem.Enabled = False
        UsernameBox.Enabled = False
        ProgBar.Visible = True

        ' The thread start method takes its argument as Object, so the username is passed that way
        ' and GetGroupsAsync converts it back with CStr.
        Dim GetGroupsThread As New Threading.Thread(AddressOf GetGroupsAsync)
        GetGroupsThread.Start(UsernameBox.Text)

    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click

        ' The Using block disposes the modal form once ShowDialog returns.
        Using Frm As New AboutForm()
            Frm.ShowDialog()
        End Using

    End Sub

    Private Sub SaveBtn_Click(sender As Object, e As EventArgs) Handles SaveBtn.Click

        SaveToFile()

    End Sub

    Private Sub SaveToFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToFileToolStripMenuItem.Click

        SaveToFile()

    End Sub

    Private Sub VisitMyWebsiteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisitMyWebsiteToolStripMenuItem.Click

        Try
            ' If no handler is registered for the URL, Process.Start throws, and the catch shows
            ' the address so the user can open it by hand.
            Process.Start("http://www.grouptools.example")
        Catch ex As Exception
            MessageBox.Show("Unable to launch default web browser - please manually navigate to www.grouptools.example", "Error Launching Browser", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub SendMeAnEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendMeAnEmailToolStripMenuItem.Click

        Try
            Process.Start("mailto:feedback@grouptools.example?subject=GetGroupMembership Feedback (Version " & My.Application.Info.Version.ToString & ")")
        Catch ex As Exception
            MessageBox.Show("Unable to launch default mail client - please manually send your email to feedback@grouptools.example", "Error Launching Email Client", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub Searcher_ProgressUpdated(ByVal e As ProgressUpdatedEventArgs) Handles Searcher.ProgressUpdated
        UpdateStatusLabel(e.UpdateSummary)
    End Sub

    Private Sub Searcher_SearchCompleted(ByVal e As SearchCompletedEventArgs) Handles Searcher.SearchCompleted

        ' A Nothing message also counts as success here, because VB string equality treats Nothing
        ' as equal to an empty string.
        If e.ErrorMessage = String.Empty Then
            UpdateGroupBox(e)
        Else
            ShowSearchFailedMessage(e.ErrorMessage)
        End If

    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled while a search runs, so the worker thread never calls Invoke on a
        ' form that has already closed.
        If Searcher.IsBusy Then
            MessageBox.Show("Please wait for the current operation to complete before attempting to exit the application", "Search In Progress", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        End If
    End Sub

    Private Sub Searcher_UserFound(ByVal Path As String) Handles Searcher.UserFound
        UpdatePathBox(Path)
    End Sub

    Private Sub IndirectHelpLbl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles IndirectHelpLbl.LinkClicked
        MessageBox.Show("The difference between direct group membership and indirect group membership is as follows: " & vbCrLf & vbCrLf & "Direct membership means the user has been explicitly added as a member of that group - if you were to look at the user's account properties you would see these groups listed in the Member Of tab." & vbCrLf & vbCrLf & "Indirect membership means that the user is only a member of this group because one of the groups that the user is a direct member of is a member of this group. " & vbCrLf & "For example, if a user was a member of Group_A and Group_A was a member of Group_B and Group_B was a member of Group_C, then the user is indirectly a member of Group_B and Group_C.", "Group Membership Terms", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ShowSearchFailedMessage(ByVal Message As String)

        ' Invoke is synchronous, so the worker thread waits until the message box is closed.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf ShowSearchFailedMessage), Message)
        Else
            ' SearchFinished sets the status to "Ready", so the "Search failed" text must be set
            ' after it.
            SearchFinished()
            StatusLbl.Text = "Search failed"
            MessageBox.Show("The search for group membership failed due to the following error: " & vbCrLf & Message, "Error Encountered", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub GetGroupsAsync(ByVal sAMAccountName As Object)
        Searcher.GetGroupMembership(CStr(sAMAccountName))
    End Sub

    Private Sub SaveToFile()

        '==Show a dialog prompting the user to enter a filename and location==
        Using SaveDialog As New SaveFileDialog()
            SaveDialog.Filter = "Text Files (*.txt)|*.txt"
            ' The default file name is the username with the suffix added, for example "user1"
            ' becomes "user1GroupMembership.txt".
            SaveDialog.FileName = UsernameBox.Text & "GroupMembership.txt"

            If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                'If the user entered a filename and clicked save, save the contents of the results boxes to the file
                Try
                    Dim FileContents As New Text.StringBuilder()

                    FileContents.Append("DIRECT GROUP MEMBERSHIP" & vbCrLf & "==================" & vbCrLf)
                    ' Lines includes the empty line after the final line break. For example,
                    ' groups A and B give the lines "A", "B" and "", so a blank line follows each
                    ' list.
                    For i = 0 To DirectGroupsBox.Lines.Length - 1
                        FileContents.AppendLine(DirectGroupsBox.Lines(i).Trim)
                    Next

                    FileContents.Append(vbCrLf)

                    FileContents.Append("INDIRECT GROUP MEMBERSHIP" & vbCrLf & "==================" & vbCrLf)
                    For i = 0 To IndirectGroupsBox.Lines.Length - 1
                        FileContents.AppendLine(IndirectGroupsBox.Lines(i).Trim)
                    Next

                    ' WriteAllText overwrites an existing file. An IO or access error is caught
                    ' below and shown to the user.
                    IO.File.WriteAllText(SaveDialog.FileName, FileContents.ToString())

                    MessageBox.Show("File saved successfully", "Save Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    FileContents = Nothing
                Catch ex As Exception
                    MessageBox.Show("Unable to save file due to the following error: " & ex.Message, "Error Saving File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using

    End Sub

    Private Sub UpdateStatusLabel(ByVal Text As String)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf UpdateStatusLabel), Text)
        Else
            StatusLbl.Text = Text
        End If
    End Sub

    Private Sub UpdatePathBox(ByVal Text As String)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf UpdatePathBox), Text)
        Else
            PathBox.Text = Text
        End If
    End Sub

    ''' <summary>
    ''' Runs only for a successful search. Each group is written on its own line ending in a line
    ''' break.
    ''' </summary>
    Private Sub UpdateGroupBox(ByVal Results As SearchCompletedEventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of SearchCompletedEventArgs)(AddressOf UpdateGroupBox), Results)
        Else

            SearchFinished()

            For i = 0 To Results.DirectGroups.Count - 1
                DirectGroupsBox.AppendText(Results.DirectGroups(i) & vbCrLf)
            Next

            For i = 0 To Results.IndirectGroups.Count - 1
                IndirectGroupsBox.AppendText(Results.IndirectGroups(i) & vbCrLf)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Must run on the UI thread. It is called only from the branches that are already on that
    ''' thread after the Invoke check.
    ''' </summary>
    Private Sub SearchFinished()
        ProgBar.Visible = False
        StatusLbl.Text = "Ready"
        GetGroupsBtn.Enabled = True
        SaveBtn.Enabled = True
        UsernameBox.Enabled = True
        SaveToFileToolStripMenuItem.Enabled = True
    End Sub

End Class
