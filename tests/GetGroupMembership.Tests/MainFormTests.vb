''' <summary>
''' Exercises the main window's menus, links and Get Groups button through FormDriver. FormDriver
''' shows a MainForm, answers each modal dialog with OnDialog, and records each dialog as "caption:
''' text" in Dialogs. The tests then check those recorded strings, control states and
''' Application.OpenForms. The first test instead starts the whole application through its Run
''' method and closes the window with its own timer.
''' </summary>
Public Class MainFormTests

    ''' <summary>
    ''' Starts the program as its Main does and closes the main window once it shows.
    ''' </summary>
    <Fact>
    Public Sub ProgramStartsWithTheMainWindowAndItsImages()
        ' Filled by the timer from inside Run's message loop; it stays Nothing if the main window
        ' never appears.
        Dim Images As Drawing.Image() = Nothing
        Using Closer As New Timer() With {.Interval = 100}
            ' The timer ticks inside the message loop that Run starts, so ticks before the window
            ' exists simply return.
            AddHandler Closer.Tick, Sub()
                                        Dim Window As MainForm = Application.OpenForms.OfType(Of MainForm)().FirstOrDefault()
                                        If Window Is Nothing Then Return
                                        ' Stopped first so that no later tick reaches the window
                                        ' after it closes.
                                        Closer.Stop()
                                        ' The images are read before Close, because closing a
                                        ' shown form disposes it.
                                        Images = {Window.SaveBtn.Image, Window.PictureBox1.Image, Window.SaveToFileToolStripMenuItem.Image, Window.SendMeAnEmailToolStripMenuItem.Image, Window.VisitMyWebsiteToolStripMenuItem.Image, Window.Icon.ToBitmap()}
                                        Window.Close()
                                    End Sub
            Closer.Start()
            ' Run blocks until the main window is closed, so the assertion below runs only after
            ' the tick has closed it.
            Call New Global.GetGroupMembership.My.MyApplication().Run({})
        End Using
        Assert.All(Images, Sub(Image) Assert.NotNull(Image))
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndOkClosesIt()
        Using Driver As New FormDriver()
            Dim Version As String = Nothing
            ' The About window is modal, so the driver's timer reads the version and clicks OK
            ' while PerformClick below is still waiting.
            Driver.OnDialog = Sub(Dialog)
                                  Version = DirectCast(Dialog, AboutForm).VersionLbl.Text
                                  DirectCast(Dialog, AboutForm).OKBtn.PerformClick()
                              End Sub
            Driver.Form.AboutToolStripMenuItem.PerformClick()
            Assert.Matches("^Version \d+\.\d+\.\d+\.\d+$", Version)
            ' A single entry shows that OK closed the window; a window forced shut after 5 seconds
            ' would add a second entry.
            Assert.Single(Driver.Dialogs)
            Assert.Empty(Application.OpenForms.OfType(Of AboutForm)())
        End Using
    End Sub

    <Fact>
    Public Sub ExplainLinkShowsTheExplanation()
        Using Driver As New FormDriver()
            Dim Link As LinkLabel = Driver.Form.IndirectHelpLbl
            ' OnLinkClicked is protected, so it is invoked through reflection with the label's
            ' first link, raising LinkClicked as a user click would.
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Link, {New LinkLabelLinkClickedEventArgs(Link.Links(0))})
            Assert.StartsWith("Group Membership Terms: The difference between direct group membership and indirect group membership", Driver.Dialogs.Single())
        End Using
    End Sub

    <Fact>
    Public Sub GetGroupsWithAnEmptyUsernameWarnsAndStartsNoSearch()
        Using Driver As New FormDriver()
            ' Clicked with the username box left empty.
            Driver.Form.GetGroupsBtn.PerformClick()
            Assert.Equal("Invalid Username Entered: Please enter a valid username in the username box", Driver.Dialogs.Single())
            ' The button stays enabled and the status still reads Ready, which shows that no
            ' search began.
            Assert.True(Driver.Form.GetGroupsBtn.Enabled)
            Assert.Equal("Ready", Driver.Form.StatusLbl.Text)
        End Using
    End Sub

    ''' <summary>
    ''' This machine has no browser or mail client, so each link ends in its own message here.
    ''' </summary>
    <Fact>
    Public Sub EmailAndWebsiteLinksLaunchOrExplainWhyNot()
        Using Driver As New FormDriver()
            Driver.Form.SendMeAnEmailToolStripMenuItem.PerformClick()
            Driver.Form.VisitMyWebsiteToolStripMenuItem.PerformClick()
            ' Each link either launches a mail client or browser and records nothing, or records
            ' its error, so this accepts an empty list as well.
            For Each Dialog As String In Driver.Dialogs
                Assert.Contains(Dialog, {"Error Launching Email Client: Unable to launch default mail client - please manually send your email to feedback@grouptools.example",
                                         "Error Launching Browser: Unable to launch default web browser - please manually navigate to www.grouptools.example"})
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FileExitClosesTheWindow()
        Using Driver As New FormDriver()
            Driver.Form.ExitToolStripMenuItem.PerformClick()
            ' Exit with no search running closes the form without asking, and closing a shown form
            ' disposes it.
            Assert.True(Driver.Form.IsDisposed)
            Assert.Empty(Driver.Dialogs)
        End Using
    End Sub

End Class
