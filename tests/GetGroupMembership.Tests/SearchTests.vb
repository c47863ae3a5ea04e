''' <summary>
''' Get Groups against the directory stand-in (stubs/ldap/start.sh), whose seed these names come from.
''' </summary>
Public Class SearchTests

    <Fact>
    Public Sub GetGroupsShowsThePathAndTheSortedDirectAndIndirectGroups()
        Using Driver As New FormDriver()
            Dim Statuses As New List(Of String)
            ' Keeps every status text in order, because the label ends at Ready and intermediate
            ' texts are lost otherwise.
            AddHandler Driver.Form.StatusLbl.TextChanged, Sub() Statuses.Add(Driver.Form.StatusLbl.Text)
            ' Returns once GetGroupsBtn is enabled again, pumping messages while waiting.
            Driver.GetGroups("jsmith")
            With Driver.Form
                ' Compared case-insensitively, as LDAP distinguished names are.
                Assert.Equal("CN=John Smith,OU=Staff,DC=corp,DC=example", .PathBox.Text, ignoreCase:=True)
                ' The primary group Domain Users is in no memberOf; Engineering and Technology form a cycle.
                Assert.Equal({"Developers", "Domain Users", "Sales, East", ""}, .DirectGroupsBox.Lines)
                ' Sorted alphabetically; the trailing empty string comes from the newline after
                ' the last group.
                Assert.Equal({"All Staff", "Engineering", "Sales", "Technology", ""}, .IndirectGroupsBox.Lines)
                ' Only Statuses can show this intermediate text, since the label has moved on to
                ' Ready.
                Assert.Contains("Found Technology", Statuses)
                Assert.Equal("Ready", .StatusLbl.Text)
                ' Save is left enabled once results are on screen.
                Assert.True(.SaveBtn.Enabled)
            End With
            ' No dialog at all means the search reported no error.
            Assert.Empty(Driver.Dialogs)
        End Using
    End Sub

    ''' <summary>
    ''' "*" is escaped in the filter, so it matches no user rather than the first one.
    ''' </summary>
    <Fact>
    Public Sub UnknownOrWildcardUsernameFindsNoUser()
        ' Each username gets a fresh driver and window, so Dialogs and PathBox start empty for
        ' each.
        For Each Username As String In {"nobody", "*"}
            Using Driver As New FormDriver()
                Driver.GetGroups(Username)
                ' The message embeds the username exactly as typed, so for "*" it reads "No user
                ' with username *".
                Assert.Equal("Error Encountered: The search for group membership failed due to the following error: " & vbCrLf &
                             "No user with username " & Username & " could be found in the domain", Driver.Dialogs.Single())
                Assert.Equal("Search failed", Driver.Form.StatusLbl.Text)
                ' The path box stays empty because no user entry was found.
                Assert.Equal(String.Empty, Driver.Form.PathBox.Text)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' The filter is the primary group's SID (the domain's SID and RID 4242), one padded "\XX" a byte.
    ''' </summary>
    <Fact>
    Public Sub MissingPrimaryGroupFailsTheSearch()
        Using Driver As New FormDriver()
            ' The user is found, but no group carries the SID built from its primary group ID.
            Driver.GetGroups("orphan")
            ' EndsWith skips the generic failure prefix shown in the previous test.
            Assert.EndsWith("Error getting primary group: Failed to locate primary group - no results returned for the LDAP query " &
                            "(objectSid=\01\05\00\00\00\00\00\05\15\00\00\00\57\04\00\00\AE\08\00\00\05\0D\00\00\92\10\00\00)", Driver.Dialogs.Single())
            Assert.Equal("Search failed", Driver.Form.StatusLbl.Text)
            ' No direct groups are shown after the failure.
            Assert.Equal(String.Empty, Driver.Form.DirectGroupsBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveToFileWritesTheDirectAndIndirectSections()
        ' A new GUID name keeps the file from colliding with any existing one.
        Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt")
        Using Driver As New FormDriver()
            Driver.GetGroups("jsmith")
            Dim Suggested As String = Nothing
            ' Set after GetGroups, so only the save dialog and the completion message reach this
            ' handler.
            Driver.OnDialog = Sub(Dialog)
                                  Dim Controls As New List(Of Control) From {Dialog}
                                  Dim i As Integer = 0
                                  ' Walks the dialog's control tree breadth-first, appending each
                                  ' control's children to the list, so the file name box is
                                  ' reached at any depth.
                                  While i < Controls.Count
                                      Controls.AddRange(Controls(i).Controls.Cast(Of Control)())
                                      i += 1
                                  End While
                                  ' The save dialog is recognised by its suggested name; any other
                                  ' dialog, such as the completion message, is just closed.
                                  Dim NameBox As ComboBox = Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.Text.EndsWith("GroupMembership.txt"))
                                  If NameBox Is Nothing Then
                                      Dialog.Close()
                                      Return
                                  End If
                                  Suggested = NameBox.Text
                                  NameBox.Text = FileName
                                  ' The temporary path replaces the suggestion before Save is
                                  ' clicked, as a user would type it.
                                  Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                              End Sub
            Driver.Form.SaveBtn.PerformClick()
            ' The suggestion is the username followed by GroupMembership.txt.
            Assert.Equal("jsmithGroupMembership.txt", Suggested)
            ' Last, because the save dialog was recorded before the completion message.
            Assert.Equal("Save Complete: File saved successfully", Driver.Dialogs.Last())
        End Using
        Dim NL As String = Environment.NewLine
        ' Headers and rules end in vbCrLf, while the group lines use Environment.NewLine; each
        ' section's box text ends in a newline and one more NL follows it.
        Assert.Equal("DIRECT GROUP MEMBERSHIP" & vbCrLf & "==================" & vbCrLf & "Developers" & NL & "Domain Users" & NL & "Sales, East" & NL & NL & vbCrLf &
                     "INDIRECT GROUP MEMBERSHIP" & vbCrLf & "==================" & vbCrLf & "All Staff" & NL & "Engineering" & NL & "Sales" & NL & "Technology" & NL & NL,
                     IO.File.ReadAllText(FileName))
        IO.File.Delete(FileName)
    End Sub

    ''' <summary>
    ''' The search thread waits inside Invoke while the path box takes the user's path, so the
    ''' search is certainly running when Exit is clicked from that change.
    ''' </summary>
    <Fact>
    Public Sub FileExitIsRefusedWhileASearchRuns()
        Using Driver As New FormDriver()
            AddHandler Driver.Form.PathBox.TextChanged, Sub()
                                                            ' Only a non-empty path triggers Exit, not a change
                                                            ' that empties the box.
                                                            If Driver.Form.PathBox.TextLength > 0 Then Driver.Form.ExitToolStripMenuItem.PerformClick()
                                                        End Sub
            Driver.GetGroups("jsmith")
            ' Exit is refused with a single message, and the window stays open.
            Assert.Equal("Search In Progress: Please wait for the current operation to complete before attempting to exit the application", Driver.Dialogs.Single())
            Assert.False(Driver.Form.IsDisposed)
            ' The search still completes and fills the groups after the refusal.
            Assert.Equal({"Developers", "Domain Users", "Sales, East", ""}, Driver.Form.DirectGroupsBox.Lines)
        End Using
    End Sub

End Class
