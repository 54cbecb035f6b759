Imports System.IO
Imports System.Net
Imports System.Reflection

' Each test drives mainFrm as a user does: the form is shown, its menu items and button are clicked,
' and the boxes they open are answered from a timer that ticks inside the box's own loop.
Public Class MainFrmTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own fresh
    ''' form and its own empty shown list.
    ''' </summary>
    Private ReadOnly f As New mainFrm
    ' What each answered box showed: a message box's text, or an input box's starting answer.
    Private ReadOnly shown As New List(Of String)
    Private server As HttpListener
    ''' <summary>
    ''' Counts every request the server gets, 404s included; the worker thread raises it with
    ''' Interlocked while the test thread reads it in WaitFor.
    ''' </summary>
    Private served As Integer

    Public Sub New()
        ' Showing the form puts it in Application.OpenForms, which Answer needs so it can tell the
        ' form apart from the boxes it opens.
        f.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Dispose()
        ' Closing the listener makes the worker's blocked GetContext throw, and the empty Catch
        ' ends that thread.
        If server IsNot Nothing Then server.Close()
    End Sub

    ' Answers, in order, the boxes that open from now on, each once.
    Private Sub Answer(ParamArray actions() As Action(Of Form))
        Dim answered As New List(Of Form)
        ' This Windows Forms timer ticks on the UI thread, so it still fires while a modal box
        ' runs its own message loop.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' The last open form is taken as the newest box; the main form
                               ' itself, or a box already answered but not yet gone, is skipped.
                               Dim box = Application.OpenForms(Application.OpenForms.Count - 1)
                               If box Is f OrElse answered.Contains(box) Then Return
                               answered.Add(box)
                               ' The timer stops before the last action runs, so nothing opened
                               ' after the expected boxes gets answered. For example, with
                               ' Answer(Press("Yes"), Press("OK")), the first box gets Yes and the
                               ' second gets OK, then ticking ends.
                               If answered.Count = actions.Length Then t.Stop()
                               actions(answered.Count - 1)(box)
                           End Sub
        t.Start()
    End Sub

    ' Notes what the box shows, types into its answer field, then clicks the named button.
    Private Function Press(button As String, Optional typed As String = Nothing) As Action(Of Form)
        Return Sub(box)
                   ' A box whose type has a private instance field msgbox_text is noted by that
                   ' field's value; any other box is noted by its answer field's text.
                   Dim message = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                   ' Text boxes are tried before combo boxes, and only editable (DropDown) combo
                   ' boxes count as answer fields.
                   Dim field As Control = box.Controls.OfType(Of TextBox).Cast(Of Control).Concat(box.Controls.OfType(Of ComboBox).Where(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)).FirstOrDefault()
                   ' With neither a msgbox_text field nor an answer field, Nothing is noted.
                   shown.Add(If(message IsNot Nothing, CStr(message.GetValue(box)), field?.Text))
                   If typed IsNot Nothing Then field.Text = typed
                   ' First throws when no button has exactly this text, and the box is then left
                   ' open.
                   box.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
               End Sub
    End Function

    Private Sub WaitFor(condition As Func(Of Boolean))
        Dim deadline = Now.AddSeconds(30)
        ' DoEvents lets timers and UI-thread callbacks run during the wait; the condition is
        ' checked again after the 30-second deadline so that a timeout fails the test.
        Do Until condition() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(condition())
    End Sub

    Private Sub Pump(seconds As Double)
        Dim until = Now.AddSeconds(seconds)
        WaitFor(Function() Now > until)
    End Sub

    Private Sub AddRows(ParamArray urls() As String)
        For Each url In urls
            ' Rows are put straight into the list with the status "Not Checked Yet", without going
            ' through the Add menu.
            f.listLinks.Items.Add(New ListViewItem({url, "Not Checked Yet"}))
        Next
    End Sub

    Private Function Rows() As String()
        Return f.listLinks.Items.Cast(Of ListViewItem).Select(Function(r) r.Text & "|" & r.SubItems(1).Text).ToArray()
    End Function

    ' Serves /yes (holds "needle"), /no (holds only "Needle"), /slow (like /yes, after a second)
    ' and a 404 for anything else, on a port of 127.0.0.1 chosen now.
    Private Function Serve() As String
        ' Port 0 makes the OS pick a free port; the probe is stopped so that HttpListener can bind
        ' that port.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim url = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        server = New HttpListener
        server.Prefixes.Add(url)
        server.Start()
        Dim worker As New Threading.Thread(
            Sub()
                Try
                    Do
                        ' GetContext blocks until a request comes in, and throws once Dispose
                        ' closes the listener.
                        Dim c = server.GetContext()
                        ' The count goes up before /slow sleeps, so a test waiting on served can
                        ' tell that a slow page is in flight.
                        Threading.Interlocked.Increment(served)
                        Dim path = c.Request.Url.AbsolutePath
                        If path = "/slow" Then Threading.Thread.Sleep(1000)
                        If path = "/no" Then
                            ' 13 is the byte length of "<p>Needle</p>" in UTF-8; the capital N
                            ' means a search for "needle" is expected not to match.
                            c.Response.OutputStream.Write(Text.Encoding.UTF8.GetBytes("<p>Needle</p>"), 0, 13)
                        ElseIf path = "/yes" OrElse path = "/slow" Then
                            c.Response.OutputStream.Write(Text.Encoding.UTF8.GetBytes("<p>needle</p>"), 0, 13)
                        Else
                            ' Any other path gets an empty body with status 404.
                            c.Response.StatusCode = 404
                        End If
                        c.Response.Close()
                    Loop
                Catch ex As Exception
                End Try
            End Sub) With {.IsBackground = True}
        worker.Start()
        Return url
    End Function

    ' Searches the pages of Serve() for "needle" and answers the "Done." box at the end.
    Private Function SearchUntilDone(ParamArray pages() As String) As String
        Dim url = Serve()
        AddRows(pages.Select(Function(page) url & page).ToArray())
        f.txtSearch.Text = "needle"
        ' The answer is set up before Start because the "Done." box opens only when the search
        ' ends.
        Answer(Press("OK"))
        f.btnStart.PerformClick()
        WaitFor(Function() shown.Count = 1)
        Return url
    End Function

    <Fact>
    Public Sub StartOpensMainFrm()
        ' The program's entry point is declared on mainFrm, so starting the program opens this
        ' form.
        Assert.Same(GetType(mainFrm), GetType(mainFrm).Assembly.EntryPoint.DeclaringType)
        Assert.Equal("SYTALOR File Checker", f.Text)
        Assert.Equal("Start Searching", f.btnStart.Text)
        ' The label is polled instead of read once, so a status set after Show still counts.
        WaitFor(Function() f.lblStatus.Text = "Exist: 0 out of Number of Pages: 0")
    End Sub

    <Fact>
    Public Sub AddTakesNewUrlsOnly()
        Answer(Press("OK", "http://a/"))
        f.AddToolStripMenuItem.PerformClick()
        ' A URL already listed is refused with a second box, "Already Added.".
        Answer(Press("OK", "http://a/"), Press("OK"))
        f.AddToolStripMenuItem.PerformClick()
        ' An empty answer, and then Cancel even with text typed, add nothing, which gives five
        ' notes in all.
        Answer(Press("OK", ""))
        f.AddToolStripMenuItem.PerformClick()
        Answer(Press("Cancel", "http://b/"))
        f.AddToolStripMenuItem.PerformClick()
        Assert.Equal({"http://a/|Not Checked Yet"}, Rows())
        Assert.Equal({"", "", "Already Added.", "", ""}, shown)
    End Sub

    <Fact>
    Public Sub ChangeReplacesTheSelectedUrl()
        AddRows("http://a/", "http://b/")
        ' With no row selected, Edit must open no box; an unanswered modal box would block the
        ' test here.
        f.EditToolStripMenuItem.PerformClick()
        f.listLinks.Items(1).Selected = True
        ' The box starts with the selected URL, and an empty answer leaves the row unchanged.
        Answer(Press("OK", ""))
        f.EditToolStripMenuItem.PerformClick()
        Answer(Press("OK", "http://c/"))
        f.EditToolStripMenuItem.PerformClick()
        Assert.Equal({"http://a/|Not Checked Yet", "http://c/|Not Checked Yet"}, Rows())
        Assert.Equal({"http://b/", "http://b/"}, shown)
    End Sub

    <Fact>
    Public Sub RemoveAsksThenDeletesTheFirstSelectedRow()
        AddRows("http://a/", "http://b/", "http://c/")
        ' With nothing selected, Remove opens no box.
        f.RemoveToolStripMenuItem.PerformClick()
        f.listLinks.Items(1).Selected = True
        ' Rows 1 and 2 are both selected, but only row 1, the first selected, is removed.
        f.listLinks.Items(2).Selected = True
        Answer(Press("No"))
        f.RemoveToolStripMenuItem.PerformClick()
        Assert.Equal(3, f.listLinks.Items.Count)
        Answer(Press("Yes"), Press("OK"))
        f.RemoveToolStripMenuItem.PerformClick()
        Assert.Equal({"http://a/|Not Checked Yet", "http://c/|Not Checked Yet"}, Rows())
        Assert.Equal({"Delete Link?", "Delete Link?", "Removed."}, shown)
    End Sub

    <Fact>
    Public Sub NewLinksClearsAndStopsARunningSearch()
        Dim url = Serve()
        AddRows(url & "slow", url & "yes")
        f.txtSearch.Text = "needle"
        f.btnStart.PerformClick()
        ' Waits until the /slow request is held on the server, so the search is mid-page.
        WaitFor(Function() served = 1)
        f.NewLinksToolStripMenuItem.PerformClick()
        Assert.Empty(f.listLinks.Items)
        Assert.Equal("", f.txtSearch.Text)
        ' The page in flight still answers and counts, though its row is gone; the search asks
        ' for no next page, and the program goes on.
        Pump(2)
        Assert.Equal(1, served)
        ' One of the two pages is counted done, which puts the bar at 50.
        Assert.Equal(50, f.ToolStripProgressBar1.Value)
        Assert.Equal("Start Searching", f.btnStart.Text)
        ' A second New Links, with no search running, resets the bar to 0.
        f.NewLinksToolStripMenuItem.PerformClick()
        Pump(0.5)
        Assert.Equal(0, f.ToolStripProgressBar1.Value)
    End Sub

    <Fact>
    Public Sub OpenAndSaveLinksRoundTrip()
        Dim path = IO.Path.GetTempFileName()
        File.WriteAllLines(path, {"http://a/", "http://b/"})
        Answer(Press("Open", path))
        f.OpenLinksToolStripMenuItem.PerformClick()
        ' Rows loaded from a file get the status "Not Check Yet", unlike those added by AddRows.
        Assert.Equal({"http://a/|Not Check Yet", "http://b/|Not Check Yet"}, Rows())
        f.listLinks.Items(0).Text = "http://c/"
        Dim saved = path & ".txt"
        Answer(Press("Cancel", saved))
        f.SaveLinksToolStripMenuItem.PerformClick()
        Assert.False(File.Exists(saved))
        Answer(Press("Save", saved))
        f.SaveLinksToolStripMenuItem.PerformClick()
        ' Each row's text is written on its own line, including the edit made to row 0.
        Assert.Equal({"http://c/", "http://b/"}, File.ReadAllLines(saved))
        File.Delete(path)
        File.Delete(saved)
    End Sub

    <Fact>
    Public Sub SearchMarksEachPageAndCounts()
        ' With no links, Start begins no search.
        f.btnStart.PerformClick()
        ' With no links, no box opens, and the button keeps its text.
        Assert.Equal("Start Searching", f.btnStart.Text)
        Dim url = SearchUntilDone("yes", "no")
        WaitFor(Function() f.btnStart.Text = "Start Searching")
        Assert.Equal({url & "yes|Yes", url & "no|No"}, Rows())
        ' /no holds only "Needle", so the match is case-sensitive: the row ends as No on red.
        Assert.Equal({Color.Green, Color.Red}, f.listLinks.Items.Cast(Of ListViewItem).Select(Function(r) r.BackColor))
        Assert.Equal(100, f.ToolStripProgressBar1.Value)
        Assert.Equal("Exist: 1 out of Number of Pages: 2", f.lblStatus.Text)
        Assert.Equal({"Done."}, shown)
        ' The sounds are played from the current folder, where the program is started.
        Assert.True(File.Exists("alarm.wav") AndAlso File.Exists("diagnostic.wav"))
    End Sub

    <Fact>
    Public Sub StopEndsTheSearchBeforeTheNextRequest()
        Dim url = Serve()
        ' txtSearch stays empty here, and both pages still end up marked Yes.
        AddRows(url & "slow", url & "yes")
        f.btnStart.PerformClick()
        WaitFor(Function() served = 1)
        f.btnStart.PerformClick()
        ' The next row shows Loading, but served stays 1, so the stopped search sends no request
        ' for it.
        WaitFor(Function() Rows()(1) = url & "yes|Loading")
        Pump(0.5)
        Assert.Equal(1, served)
        Assert.Equal("Start Searching", f.btnStart.Text)
        ' Started again while the stopped search still waits on its page, only the new search
        ' goes on, and it ends with one "Done." box.
        Answer(Press("OK"))
        f.btnStart.PerformClick()
        ' Two requests means the new search has asked for /slow again.
        WaitFor(Function() served = 2)
        ' Stop and then Start again while /slow is still held; only the newest search may go on.
        f.btnStart.PerformClick()
        f.btnStart.PerformClick()
        WaitFor(Function() shown.Count = 1)
        Pump(1)
        ' After a second, no extra box is left open on top of the form.
        Assert.Same(f, Application.OpenForms(Application.OpenForms.Count - 1))
        Assert.Equal({url & "slow|Yes", url & "yes|Yes"}, Rows())
    End Sub

    <Fact>
    Public Sub AFailingLinkIsRetriedThenSkippedWithItsError()
        Dim url = SearchUntilDone("gone", "yes")
        ' Three requests went to /gone and one to /yes: the failing link is tried three times,
        ' then skipped.
        Assert.Equal(4, served)
        Assert.EndsWith("(404) Not Found.: Reloading ", Rows()(0))
        Assert.Equal(Color.Red, f.listLinks.Items(0).BackColor)
        Assert.Equal(url & "yes|Yes", Rows()(1))
    End Sub

    <Fact>
    Public Sub ViewWebsiteOpensViewStatusFrmForTheSelectedRow()
        AddRows("http://a/", "http://b/")
        ' With nothing selected, View Website opens nothing.
        f.ViewWebsiteToolStripMenuItem.PerformClick()
        f.listLinks.Items(1).Selected = True
        Dim opened As Form = Nothing
        ' Whatever form opens is captured and closed, so its type can be checked afterwards.
        Answer(Sub(box)
                   opened = box
                   box.Close()
               End Sub)
        f.ViewWebsiteToolStripMenuItem.PerformClick()
        Assert.IsType(Of viewStatusFrm)(opened)
    End Sub
End Class
