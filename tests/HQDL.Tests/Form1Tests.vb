' Drives Form1 as a user does: its buttons are clicked, and each Dialog1, file dialog and message
' box that it opens is answered by a timer, which ticks inside their modal loops.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Ticks every 100 ms on the UI thread, even inside the modal loops that PerformClick enters,
    ''' so Answer can close whatever a click opens; without it a test would block on the first modal
    ''' window.
    ''' </summary>
    Private WithEvents answerer As New Timer With {.Interval = 100, .Enabled = True}
    ''' <summary>
    ''' A new Form1 for each test, since xUnit builds the class anew for each Fact, and Dispose
    ''' releases it.
    ''' </summary>
    Private form As New Form1
    ''' <summary>
    ''' Counts the Dialog1 windows that Answer confirms, so tests can check how many each action
    ''' opened.
    ''' </summary>
    Private dialogs As Integer
    ''' <summary>
    ''' Titles of the other modal windows, in the order Answer met them, such as "Missing
    ''' Information".
    ''' </summary>
    Private messages As New List(Of String)
    ' The path that the next file or folder dialog accepts; Nothing cancels it.
    Private chosen As String

    ''' <summary>
    ''' Runs once before any test, and the server thread is a background thread so it doesn't keep
    ''' the process alive.
    ''' </summary>
    Shared Sub New()
        ' The quotes server's stand-in, reached through http_proxy as in the README's start command.
        Dim server As New Threading.Thread(Sub() QuoteServer.Main({"8765"})) With {.IsBackground = True}
        server.Start()
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:8765")
        ' Waits for its first answer, which also readies Mono's web classes within Download's
        ' 1000 ms timeout.
        Using client As New Net.WebClient
            ' Goes through http_proxy to port 8765.
            client.DownloadString("http://ichart.finance.yahoo.com/table.csv?s=IBM&a=01&b=02&c=2026&d=01&e=02&f=2026")
        End Using
    End Sub

    Public Sub New()
        ' Showing the form puts it in Application.OpenForms, where
        ' StartOpensForm1AYearBackWithDialog1Once can leave it out by reference.
        form.Show()
        ' Reset after Show, so no Dialog1 answered while the form was being shown is counted
        ' toward the test.
        dialogs = 0
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles answerer.Tick
        ' Copied with ToList because closing a window changes OpenForms during the loop.
        For Each shown As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf shown Is Dialog1 Then
                dialogs += 1
                DirectCast(shown, Dialog1).OK_Button.PerformClick()
            ElseIf shown.Modal Then
                messages.Add(shown.Text)
                If chosen Is Nothing Then
                    shown.Close()
                Else
                    ' Only folder dialogs hold a TreeView, so a file dialog skips this loop and
                    ' its accept button takes the FileName the test set beforehand.
                    For Each tree In shown.Controls.OfType(Of TreeView)()
                        ' The folder tree is opened as a user would, down from My Computer.
                        Dim node = tree.Nodes(0)
                        Dim steps As New List(Of String) From {chosen}
                        While Path.GetDirectoryName(steps(0)) IsNot Nothing
                            steps.Insert(0, Path.GetDirectoryName(steps(0)))
                        End While
                        steps.Insert(0, "MyComputer://")
                        For Each folder In steps
                            node.Expand()
                            ' Expand fills the child nodes before the search, and First throws
                            ' when no tag matches, which fails the test.
                            node = node.Nodes.Cast(Of TreeNode).First(Function(n) n.Tag = folder)
                        Next
                        tree.SelectedNode = node
                    Next
                    shown.AcceptButton.PerformClick()
                End If
            End If
        Next
    End Sub

    Private Function Log() As String()
        ' Dropping empty entries means an untouched console gives an empty array.
        Return form.txtConsole.Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is disposed first, so no tick reaches the disposed form.
        answerer.Dispose()
        form.Dispose()
    End Sub

    <Fact>
    Public Sub StartOpensForm1AYearBackWithDialog1Once()
        Dim started As Form1 = Nothing
        ' A second Tick handler closes the started Form1, which lets Run return, while Answer
        ' confirms its Dialog1.
        AddHandler answerer.Tick, Sub()
                                      For Each shown In Application.OpenForms.OfType(Of Form1).Where(Function(f) f.Visible AndAlso f IsNot form).ToList()
                                          started = shown
                                          shown.Close()
                                      Next
                                  End Sub
        Call New Global.HQDL.My.MyApplication().Run({})
        Assert.Equal("HQDL - Historical Quotes DownLoader", started.Text)
        Assert.Equal(Today.AddYears(-1), started.MonthCalendar1.TodayDate)
        Assert.Equal(1, dialogs)
    End Sub

    <Fact>
    Public Sub AddTakesTheTypedSymbolAndNothingWhenEmpty()
        form.txtSymbolAdd.Text = "IBM"
        ' Pressing the accept button adds the typed symbol and clears the box, so the btnAdd press
        ' after it finds the box empty and adds nothing.
        form.AcceptButton.PerformClick()
        form.btnAdd.PerformClick()
        Assert.Equal({"IBM"}, form.lstSymbols.Items.Cast(Of String))
        Assert.Equal("", form.txtSymbolAdd.Text)
        Assert.Equal({"Added: IBM"}, Log())
    End Sub

    <Fact>
    Public Sub RemoveTakesTheSelectedSymbolAndNothingWhenNoneIsSelected()
        form.lstSymbols.Items.AddRange({"IBM", "MSFT"})
        ' Nothing is selected yet, so this press removes nothing and logs nothing.
        form.btnRemove.PerformClick()
        form.lstSymbols.SelectedIndex = 1
        form.btnRemove.PerformClick()
        Assert.Equal({"IBM"}, form.lstSymbols.Items.Cast(Of String))
        Assert.Equal({"Removing: MSFT"}, Log())
    End Sub

    <Fact>
    Public Sub LoadListAddsEachNonEmptyLineOfTheChosenFile()
        ' A folder of its own, as Mono's file dialog can hang on closing over a folder of images.
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        chosen = Path.Combine(folder, "symbols.txt")
        File.WriteAllLines(chosen, {"IBM", "", "MSFT"})
        ' The file dialog starts on the chosen file, and Answer just accepts it; the blank line in
        ' the file is skipped.
        form.OpenFileDialog1.FileName = chosen
        form.btnLoadList.PerformClick()
        Assert.Equal({"IBM", "MSFT"}, form.lstSymbols.Items.Cast(Of String))
        Assert.Equal({"Adding Symbols from: " & chosen}, Log())
        Assert.Equal(1, dialogs)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub SaveToTakesTheChosenFolderAndCancelKeepsIt()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        chosen = folder
        form.btnSaveTo.PerformClick()
        ' The second dialog is cancelled, and txtSaveTo keeps the folder from the first.
        chosen = Nothing
        form.btnSaveTo.PerformClick()
        Assert.Equal(folder, form.txtSaveTo.Text)
        Assert.Equal({"Symbols will be saved to: " & folder}, Log())
        Assert.DoesNotContain("Read Only", messages)
        ' One Dialog1 for each press, whether the folder dialog was accepted or cancelled.
        Assert.Equal(2, dialogs)
        Directory.Delete(folder)
    End Sub

    <Fact>
    Public Sub DatePickOnEitherCalendarSetsItsTodayDateWithDialog1Once()
        ' Each SetDate raises the date pick, which opens one Dialog1 and sets TodayDate.
        form.MonthCalendar1.SetDate(#3/2/2026#)
        Assert.Equal(#3/2/2026#, form.MonthCalendar1.TodayDate)
        Assert.Equal(1, dialogs)
        form.MonthCalendar2.SetDate(#3/9/2026#)
        Assert.Equal(#3/9/2026#, form.MonthCalendar2.TodayDate)
        Assert.Equal(2, dialogs)
    End Sub

    <Fact>
    Public Sub DownloadWritesACsvForEachKnownSymbolOverThePickedRange()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        ' ZZZZ is expected to fail, and the test checks that its CSV is deleted afterwards.
        File.WriteAllText(Path.Combine(folder, "ZZZZ.csv"), "")
        form.txtSaveTo.Text = folder
        form.lstSymbols.Items.AddRange({"IBM", "ZZZZ", "MSFT"})
        form.MonthCalendar1.SetDate(#12/26/2025#)
        form.MonthCalendar2.SetDate(#1/6/2026#)
        form.btnDownload.PerformClick()
        ' From Friday 26 Dec 2025 to Tuesday 6 Jan 2026, newest first as the server walks back
        ' from the end date; 27–28 Dec and 3–4 Jan are weekends, which leaves 8 rows.
        Dim weekdays = {"2026-01-06", "2026-01-05", "2026-01-02", "2026-01-01", "2025-12-31", "2025-12-30", "2025-12-29", "2025-12-26"}
        For Each symbol In {"IBM", "MSFT"}
            ' Skips the header and compares only the date column.
            Assert.Equal(weekdays, File.ReadAllLines(Path.Combine(folder, symbol & ".csv")).Skip(1).Select(Function(row) row.Split(","c)(0)))
        Next
        Assert.False(File.Exists(Path.Combine(folder, "ZZZZ.csv")))
        Assert.Equal({"Downloading: IBM ... Done.", "Downloading: ZZZZ ... ERROR. Going to Delete ...  Done.",
                      "Downloading: MSFT ... Done.", "Downloading Finished."}, Log())
        ' Two of the three come from the date picks, and the third from Download.
        Assert.Equal(3, dialogs)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub DownloadWithNoFolderOrNoSymbolsFetchesNothing()
        form.lstSymbols.Items.Add("IBM")
        ' There is no folder on this press and no symbols on the next, and each press shows a
        ' "Missing Information" box that Answer closes because chosen is Nothing.
        form.btnDownload.PerformClick()
        form.lstSymbols.Items.Clear()
        form.txtSaveTo.Text = Path.GetTempPath()
        form.btnDownload.PerformClick()
        Assert.Equal({"Missing Information", "Missing Information"}, messages)
        Assert.Empty(Log())
    End Sub

    <Fact>
    Public Sub AboutShowsDialog1()
        form.btnAbout.PerformClick()
        Assert.Equal(1, dialogs)
    End Sub

End Class
