' Keeps a list of URLs in a ListView and, on Start, fetches each page in turn on a background
' thread, marking each row Yes or No by whether the page text contains the search box's string.
' The Start click copies the rows into sitelist and launches start_search, which walks the rows by
' next_site_ctr and calls itself for each next row or retry until it clears search_bool. The
' worker changes the list only through AppendTextList and ColorList. Progress passes through the
' shared progval and search_bool fields, which Timer1 reads on the UI thread to update the
' progress bar, button label and status count. Menu handlers add, edit, remove, load, save and
' preview the URLs.
Imports System.IO
Imports System.Net
Imports System.Threading
Public Class mainFrm
    Dim logincookie As CookieContainer
    Dim pageReq As HttpWebRequest
    Dim postresponse As HttpWebResponse
    Dim search_worker As System.Threading.Thread
    Dim thepage As String = ""
    ''' <summary>
    ''' Request timeout in milliseconds, so each fetch waits up to 20 seconds before it fails into
    ''' the retry path.
    ''' </summary>
    Dim system_timeout As Integer = 20000
    ''' <summary>
    ''' Written by both threads: the Start click sets it, and the Stop click, New Links or the last
    ''' row clear it. The worker reads it only when start_search is entered, so a fetch already
    ''' under way still finishes.
    ''' </summary>
    Dim search_bool As Boolean = False
    ''' <summary>
    ''' Index of the row being fetched; it is valid for both sitelist and listLinks because sitelist
    ''' is filled from the rows in order.
    ''' </summary>
    Dim next_site_ctr As Integer = 0
    Dim sitelist As New ArrayList
    Dim search_str As String = ""
    ''' <summary>
    ''' Consecutive failures on the current row; it is reset whenever the scan moves on to another
    ''' row.
    ''' </summary>
    Dim refresh_err As Integer = 0
    ''' <summary>
    ''' Percent of rows finished (0–100); the worker writes it and Timer1 copies it to the progress
    ''' bar.
    ''' </summary>
    Dim progval As Integer = 0
    Dim max_list As Integer = 0
    Private Delegate Sub AppendTextListDelegate(listView As ListView, txt As String, index As Integer, sub_index As Integer)
    Private Delegate Sub ColorListDelegate(listView As ListView, index As Integer, color As Color)
    ''' <summary>
    ''' Checks the single row at next_site_ctr, then calls itself for the next row or for a retry,
    ''' so one worker thread runs the whole scan as a nested chain.
    ''' </summary>
    Public Sub start_search()
        If search_bool = True Then
            Try
                Me.AppendTextList(listLinks, "Searching In :" & sitelist(next_site_ctr), next_site_ctr, 1)
                Me.ColorList(listLinks, next_site_ctr, Color.Orange)
                ' The URL comes from the sitelist snapshot, not the ListView, so edits made after
                ' Start don't change what is fetched.
                pageReq = CType(WebRequest.Create(sitelist(next_site_ctr)), HttpWebRequest)
                pageReq.Method = "GET"
                pageReq.KeepAlive = False
                pageReq.Timeout = system_timeout
                pageReq.Credentials = CredentialCache.DefaultCredentials
                pageReq.ContentType = "application/x-www-form-urlencoded"
                pageReq.Referer = sitelist(next_site_ctr)
                pageReq.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Gecko/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
                ' A timeout, an unreachable host or an error status code makes GetResponse throw,
                ' which sends control to the Catch block's retry logic.
                Using reader = New StreamReader(pageReq.GetResponse().GetResponseStream())
                    thepage = reader.ReadToEnd()
                End Using

                ' Contains is an ordinal, case-sensitive match against the whole response text,
                ' markup included.
                If thepage.Contains(search_str) = True Then
                    Me.AppendTextList(listLinks, "Yes", next_site_ctr, 1)
                    Me.ColorList(listLinks, next_site_ctr, Color.Green)
                    My.Computer.Audio.Play("alarm.wav")
                Else
                    Me.AppendTextList(listLinks, "No", next_site_ctr, 1)
                    Me.ColorList(listLinks, next_site_ctr, Color.Red)
                End If
                next_site_ctr += 1
                refresh_err = 0
                ' The / operator divides as Double, and the result is rounded into the Integer;
                ' with 3 rows, the first row done gives 1/3*100 = 33.3, stored as 33.
                progval = next_site_ctr / max_list * 100
                If next_site_ctr < max_list Then
                    Me.AppendTextList(listLinks, "Loading", next_site_ctr, 1)
                    Me.ColorList(listLinks, next_site_ctr, Color.Yellow)

                    Call start_search()
                Else
                    search_bool = False
                    My.Computer.Audio.Play("diagnostic.wav")
                    ' The box is shown from the worker thread and holds it until it is closed.
                    MsgBox("Done.", MsgBoxStyle.Information, "Message")
                End If
            Catch ex As Exception
                ' A worker that a new search has aborted leaves the rows and counters to it.
                If Thread.CurrentThread IsNot search_worker Then Exit Sub
                ' Each failure re-fetches the same row; on the third consecutive failure the row
                ' keeps its red error text and the scan moves on.
                refresh_err += 1
                Me.AppendTextList(listLinks, ex.Message & ": Reloading ", next_site_ctr, 1)
                Me.ColorList(listLinks, next_site_ctr, Color.Red)
                ' This branch mirrors the success path's advance so that a site that keeps failing
                ' cannot stall the scan.
                If refresh_err = 3 Then
                    next_site_ctr += 1
                    refresh_err = 0
                    progval = next_site_ctr / max_list * 100
                    If next_site_ctr < max_list Then
                        Me.AppendTextList(listLinks, "Loading", next_site_ctr, 1)
                        Me.ColorList(listLinks, next_site_ctr, Color.Yellow)
                        Call start_search()
                    Else
                        search_bool = False
                        My.Computer.Audio.Play("diagnostic.wav")
                        MsgBox("Done.", MsgBoxStyle.Information, "Message")
                    End If
                Else
                    Call start_search()
                End If
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Counts rows whose result column reads exactly "Yes" and shows that count against the total;
    ''' Timer1 calls it on every tick.
    ''' </summary>
    Public Sub check_status()
        Dim countcheck As Integer = 0
        For i As Integer = 0 To listLinks.Items.Count - 1
            If listLinks.Items(i).SubItems(1).Text = "Yes" Then
                countcheck += 1
            End If
        Next
        lblStatus.Text = "Exist: " & countcheck & " out of Number of Pages: " & listLinks.Items.Count
    End Sub
    ''' <summary>
    ''' The worker thread calls this, so the call is marshalled to the UI thread with a blocking
    ''' Invoke. A row that New Links has cleared meanwhile is skipped.
    ''' </summary>
    Private Sub AppendTextList(listView As ListView, txt As String, index As Integer, sub_index As Integer)
        If listView.InvokeRequired Then
            listView.Invoke(New AppendTextListDelegate(AddressOf AppendTextList), listView, txt, index, sub_index)
        ElseIf index < listView.Items.Count Then
            listView.Items(index).SubItems(sub_index).Text = txt
            listView.Items(index).EnsureVisible()
        End If
    End Sub
    ''' <summary>
    ''' Works like AppendTextList: it hands off to the UI thread and skips indexes past the current
    ''' row count.
    ''' </summary>
    Private Sub ColorList(listView As ListView, index As Integer, color As Color)
        If listView.InvokeRequired Then
            listView.Invoke(New ColorListDelegate(AddressOf ColorList), listView, index, color)
        ElseIf index < listView.Items.Count Then
            listView.Items(index).BackColor = color
        End If
    End Sub
    ''' <summary>
    ''' Exact, case-sensitive comparison of the URL column. An exception during the scan is reported
    ''' as "not found", which allows the add.
    ''' </summary>
    Public Function check_same(ByVal str As String) As Boolean
        Try
            For i As Integer = 0 To listLinks.Items.Count - 1
                If listLinks.Items(i).SubItems(0).Text = str Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        Dim str As String = InputBox("Url", "Input Url")
        If str = "" Then
            Exit Sub
        End If
        ' Each new row gets a second subitem, because the worker writes its status to SubItems(1).
        If Not Me.check_same(str) Then
            Dim lvi As ListViewItem = New ListViewItem(str)
            lvi.SubItems.Add("Not Checked Yet")
            listLinks.Items.Add(lvi)
        Else
            MsgBox("Already Added.")
        End If
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveToolStripMenuItem.Click
        If listLinks.SelectedIndices.Count > 0 Then
            Dim msgdel As MsgBoxResult = MsgBox("Delete Link?", MsgBoxStyle.YesNo, "Message")
            If msgdel = MsgBoxResult.Yes Then
                ' Only the first selected row is removed, even when several are selected.
                listLinks.Items(listLinks.SelectedItems(0).Index).Remove()
                MsgBox("Removed.")
            End If
        End If
    End Sub

    Private Sub EditToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditToolStripMenuItem.Click
        If listLinks.SelectedIndices.Count > 0 Then
            Dim str As String = InputBox("Url", "Input Url", listLinks.Items(listLinks.SelectedItems(0).Index).SubItems(0).Text)
            If str <> "" Then
                listLinks.Items(listLinks.SelectedItems(0).Index).SubItems(0).Text = str
            End If
        End If
    End Sub

    Private Sub mainFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnStart.Text = "Start Searching"
    End Sub

    ''' <summary>
    ''' The button text acts as the running/stopped state, and Timer1 resets it to "Start Searching"
    ''' once search_bool is false.
    ''' </summary>
    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        If btnStart.Text = "Start Searching" AndAlso listLinks.Items.Count > 0 Then
            max_list = listLinks.Items.Count
            btnStart.Text = "Stop Searching"
            search_bool = True
            next_site_ctr = 0
            search_str = txtSearch.Text
            sitelist.Clear()
            For i As Integer = 0 To listLinks.Items.Count - 1
                sitelist.Add(listLinks.Items(i).SubItems(0).Text)
                ' All colours are reset before the worker starts recolouring rows, so leftover
                ' results from a previous run don't linger.
                listLinks.Items(i).BackColor = Color.White
            Next
            ' The old worker is kept so it can be aborted after the new one is created;
            ' start_search's Catch block checks the thread identity so the aborted thread leaves
            ' shared counters alone.
            Dim previous_worker As System.Threading.Thread = search_worker
            search_worker = New System.Threading.Thread(AddressOf start_search)
            search_worker.IsBackground = True
            If previous_worker IsNot Nothing AndAlso previous_worker.IsAlive = True Then
                previous_worker.Abort()
            End If
            search_worker.Start()
        ElseIf btnStart.Text = "Stop Searching" Then
            btnStart.Text = "Start Searching"
            ' Stopping only clears the flag; the worker exits the next time it enters
            ' start_search.
            search_bool = False
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            ' Assigning the value can throw, so the Try keeps a bad value from blocking
            ' check_status below.
            ToolStripProgressBar1.Value = progval
            If search_bool = False Then
                btnStart.Text = "Start Searching"
            End If
        Catch ex As Exception

        End Try
        check_status()
    End Sub

    Private Sub OpenLinksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenLinksToolStripMenuItem.Click
        Try
            Dim File_Loadlink As String = ""
            ' When the dialog is cancelled, FileName is empty, the StreamReader constructor
            ' throws, and the empty Catch leaves the current rows in place.
            OpenFileDialog1.ShowDialog()
            sitelist.Clear()
            File_Loadlink = OpenFileDialog1.FileName
            Dim objReader As StreamReader
            objReader = New StreamReader(File_Loadlink)
            listLinks.Items.Clear()
            ' Each line of the file becomes one row, including blank lines and duplicates.
            Do While objReader.Peek() <> -1
                Dim linkread As String = objReader.ReadLine()
                Dim lvi As ListViewItem = New ListViewItem(linkread)
                lvi.SubItems.Add("Not Check Yet")
                listLinks.Items.Add(lvi)
            Loop
            objReader.Close()
            max_list = listLinks.Items.Count
        Catch ex As Exception

        End Try
    End Sub

    Private Sub NewLinksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewLinksToolStripMenuItem.Click
        ' Clearing the rows while a worker is running is tolerated because AppendTextList and
        ' ColorList skip rows that no longer exist.
        listLinks.Items.Clear()
        txtSearch.Clear()
        next_site_ctr = 0
        search_bool = False
        progval = 0
        ToolStripProgressBar1.Value = 0
    End Sub

    Private Sub SaveLinksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveLinksToolStripMenuItem.Click
        Try
            Dim FilePath As String = ""
            Dim Result As DialogResult = SaveFileDialog1.ShowDialog()
            FilePath = SaveFileDialog1.FileName
            If Result = DialogResult.OK Then
                ' Creating and disposing the file first leaves it empty, so StreamWriter
                ' overwrites it instead of appending.
                File.Create(FilePath).Dispose()
                Using writer As New StreamWriter(FilePath)
                    For i As Integer = 0 To listLinks.Items.Count - 1
                        ' Only the URL column is written, one URL per line, which is the format
                        ' the Open handler reads back.
                        writer.WriteLine(listLinks.Items(i).SubItems(0).Text)
                    Next
                End Using
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub ViewWebsiteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewWebsiteToolStripMenuItem.Click
        If listLinks.SelectedIndices.Count > 0 Then
            ' The browser on viewStatusFrm is pointed at the first selected URL before that form
            ' is shown modally.
            viewStatusFrm.WebBrowser1.Navigate(listLinks.SelectedItems(0).SubItems(0).Text)
            viewStatusFrm.ShowDialog()
        End If
    End Sub
End Class
