' Builds a list of ticker symbols and downloads one daily-price CSV file per symbol for the date
' range picked on two month calendars. Symbols come from a text box or from a text file chosen
' through OpenFileDialog1, and all of them are held in lstSymbols. The target folder is kept in
' txtSaveTo, and every action appends a line to txtConsole as a running log. The download reads
' each calendar's TodayDate, not its selection, so the DateChanged handlers must copy the picked
' day into TodayDate first. Several handlers show Dialog1 modally before doing their own work.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class Form1

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub lstSymbols_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSymbols.SelectedIndexChanged

    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' Only acts when an item is selected; with no selection SelectedIndex is -1, so nothing is
        ' logged or removed.
        If lstSymbols.SelectedIndex >= 0 And lstSymbols.SelectedIndex <= lstSymbols.Items.Count Then
            txtConsole.Text = txtConsole.Text & "Removing: " & lstSymbols.SelectedItem & vbCrLf
            lstSymbols.Items().RemoveAt(lstSymbols.SelectedIndex)
        End If
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click

        Dialog1.ShowDialog()

        Dim i As Integer = 0
        Dim day_a As String
        Dim month_a, year_a As String
        Dim day_z As String
        Dim month_z, year_z As String
        'Used to just get month and day, no years, from the calendars.
        month_a = LTrim(RTrim(Str(MonthCalendar1.TodayDate.Month)))
        day_a = LTrim(RTrim(Str(MonthCalendar1.TodayDate.Day)))
        'Gets the Year as the same year from the TodayDatetime, just important for establishing the year variable
        year_a = LTrim(RTrim(Str(MonthCalendar1.TodayDate.Year)))

        month_z = LTrim(RTrim(Str(MonthCalendar2.TodayDate.Month)))
        day_z = LTrim(RTrim(Str(MonthCalendar2.TodayDate.Day)))
        year_z = LTrim(RTrim(Str(MonthCalendar2.TodayDate.Year)))
        Dim temp_month_a As Integer = Val(month_a)
        Dim temp_day_a As Integer = Val(day_a)
        Dim temp_month_z As Integer = Val(month_z)
        Dim temp_day_z As Integer = Val(day_z)
        ' Pads single digits to two characters: month 3 becomes "03", while day 12 stays "12".
        If temp_month_a < 10 Then
            month_a = "0" & month_a
        End If
        If temp_day_a < 10 Then
            day_a = "0" & day_a
        End If
        If temp_month_z < 10 Then
            month_z = "0" & month_z
        End If
        If temp_day_z < 10 Then
            day_z = "0" & day_z
        End If

        ' Both a folder and at least one symbol are required; otherwise only the message box
        ' appears.
        If txtSaveTo.Text <> "" And lstSymbols.Items.Count > 0 Then
            Dim myURL As String
            Dim myPath As String
            lstSymbols.Enabled = False 'So that other forms cannot be accessed while downloading the files is in progress.
            For i = 0 To (lstSymbols.Items.Count - 1)
                ' Selecting each row in turn is how the loop reads the current symbol through
                ' SelectedItem, and it also highlights the item being fetched.
                lstSymbols.SelectedIndex = i
                ' The file is named after the symbol, so an entry listed twice writes to the same
                ' file twice.
                myPath = txtSaveTo.Text & "\" & lstSymbols.SelectedItem & ".csv"
                ' Query parameters a, b and c carry the start month, day and year from
                ' MonthCalendar1, and d, e and f carry the end values from MonthCalendar2.
                myURL = "http://ichart.finance.yahoo.com/table.csv?s=" & lstSymbols.SelectedItem & "&a=" & month_a & "&b=" & day_a & "&c=" & year_a & "&d=" & month_z & "&e=" & day_z & "&f=" & year_z & "&g=d&ignore=.csv"
                txtConsole.Text = txtConsole.Text & "Downloading: " & lstSymbols.SelectedItem & " ..."
                Try
                    ' Arguments are URL, destination, empty user name and password, no progress
                    ' UI, a 1000 ms connection timeout, and overwrite of any existing file.
                    My.Computer.Network.DownloadFile( _
                        myURL, _
                        myPath, _
                        "", _
                        "", _
                        False, _
                        1000, _
                        True)
                Catch ex As Exception
                    txtConsole.Text = txtConsole.Text & " ERROR. Going to Delete ... "
                    ' Any partly written file is removed so that a failed symbol leaves no file
                    ' behind; the loop then moves on to the next symbol.
                    If File.Exists(myPath) Then
                        File.Delete(myPath)
                    End If
                End Try
                ' " Done." is appended after a failure as well, so the log line for a failed
                ' symbol reads "ERROR. Going to Delete ...  Done.".
                txtConsole.Text = txtConsole.Text & " Done." & vbCrLf
                ' The loop runs on the UI thread, so the repaint is what makes each log line
                ' appear while the downloads are still running.
                txtConsole.Refresh()
            Next i
            txtConsole.Text = txtConsole.Text & "Downloading Finished." & vbCrLf
            lstSymbols.Enabled = True

        Else
            MsgBox("Please be sure to set a Save to folder, and make sure to enter some symbol(s).", MsgBoxStyle.Critical, "Missing Information")
        End If

    End Sub



    Private Sub btnLoadList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadList.Click

        Dialog1.ShowDialog()

        OpenFileDialog1.ShowDialog()
    End Sub


    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' The file is opened twice: once through OpenFile, which is used only for the null check
        ' and closed at the end, and once by the StreamReader, which does the reading.
        Dim myStream As Stream = OpenFileDialog1.OpenFile()
        Dim mySR As StreamReader = New StreamReader(OpenFileDialog1.FileName.ToString)
        Dim myString As String
        If (myStream IsNot Nothing) Then
            txtConsole.Text = txtConsole.Text & "Adding Symbols from: " & OpenFileDialog1.FileName.ToString & vbCrLf
            ' Peek returns -1 at end of file. Blank lines are skipped, but lines are not trimmed
            ' or checked for duplicates.
            While mySR.Peek >= 0
                myString = mySR.ReadLine()
                If myString <> "" Then
                    lstSymbols.Items().Add(myString)
                End If
            End While
            mySR.Close()
            myStream.Close()
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        If txtSymbolAdd.Text <> "" Then
            lstSymbols.Items().Add(txtSymbolAdd.Text)
            txtConsole.Text = txtConsole.Text & "Added: " & txtSymbolAdd.Text & vbCrLf
            txtSymbolAdd.Text = ""
        End If

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnSaveTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveTo.Click

        Dialog1.ShowDialog()

        ' The folder dialog is created here; the designer's FolderBrowserDialog1 is not used for
        ' choosing the folder.
        Dim dr As DialogResult
        Dim dlg As New FolderBrowserDialog
        dlg.Description = "Select the Folder"
        dlg.ShowNewFolderButton = True
        dr = dlg.ShowDialog
        ' And evaluates both sides, so IsDirReadOnly runs even when the dialog is cancelled.
        ' Cancelling leaves txtSaveTo unchanged.
        If dr = DialogResult.OK And IsDirReadOnly(dlg.SelectedPath) = False Then
            txtSaveTo.Text = dlg.SelectedPath
            txtConsole.Text = txtConsole.Text & "Symbols will be saved to: " & dlg.SelectedPath & vbCrLf
        ElseIf dr = DialogResult.OK Then
            MsgBox("Cannot save to a read-only folder.", MsgBoxStyle.Critical, "Read Only")
            txtSaveTo.Text = ""
            dlg.SelectedPath = ""
        End If

    End Sub

    Private Sub FolderBrowserDialog1_HelpRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FolderBrowserDialog1.HelpRequest

    End Sub

    Private Sub txtConsole_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtConsole.TextChanged
        'Automatically scrolls the txtConsole textBox when new text is added.
        txtConsole.SelectionLength = 0
        txtConsole.SelectionStart = Len(txtConsole.Text)
        txtConsole.ScrollToCaret()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Sets the calendar to one year back from todays date.
        Dim now1 As DateTime
        ' Only MonthCalendar1 is moved back a year; MonthCalendar2 keeps the real current date as
        ' its end date.
        now1 = DateAndTime.Now
        now1 = now1.AddYears(-1)
        MonthCalendar1.TodayDate = now1
        MonthCalendar1.SetDate(now1)
    End Sub

    Private Sub MonthCalendar1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        Dialog1.ShowDialog()
        ' Copies the picked day into TodayDate, because btnDownload_Click reads TodayDate rather
        ' than the selection.
        MonthCalendar1.TodayDate = MonthCalendar1.SelectionRange.Start
        MonthCalendar1.Refresh()

    End Sub


    Private Sub MonthCalendar2_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar2.DateChanged
        Dialog1.ShowDialog()
        MonthCalendar2.TodayDate = MonthCalendar2.SelectionRange.Start
        MonthCalendar2.Refresh()

    End Sub

    Private Sub btnAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAbout.Click
        Dialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Expects the year in characters 0–3, the month in 5–6 and the day in 8–9, and drops the
    ''' separators at 4 and 7. A string shorter than 10 characters makes Substring throw.
    ''' </summary>
    Private Function returndate_special1(ByVal dateString As String) As String
        'YYYYMMDD
        Dim YYY As String
        Dim MM As String
        Dim DD As String
        Dim YYYYMMDD As String

        YYY = dateString.Substring(0, 4)
        MM = dateString.Substring(5, 2)
        DD = dateString.Substring(8, 2)
        YYYYMMDD = YYY + MM + DD
        Return YYYYMMDD
    End Function

    ''' <summary>
    ''' Same input layout as returndate_special1, but the day is placed before the month in the
    ''' output.
    ''' </summary>
    Private Function returndate_special2(ByVal dateString As String) As String
        'YYYYDDMM
        Dim YYY As String
        Dim MM As String
        Dim DD As String
        Dim YYYYDDMM As String

        YYY = dateString.Substring(0, 4)
        MM = dateString.Substring(5, 2)
        DD = dateString.Substring(8, 2)
        YYYYDDMM = YYY + DD + MM
        Return YYYYDDMM
    End Function

    ''' <summary>
    ''' Same input layout as returndate_special1; the output keeps year, month, day order joined
    ''' with slashes.
    ''' </summary>
    Private Function returndate_special3(ByVal dateString As String) As String
        'YYYY/MM/DD
        Dim YYY As String
        Dim MM As String
        Dim DD As String
        Dim YYYY_MM_DD As String

        YYY = dateString.Substring(0, 4)
        MM = dateString.Substring(5, 2)
        DD = dateString.Substring(8, 2)
        YYYY_MM_DD = YYY & "/" & MM & "/" & DD
        Return YYYY_MM_DD
    End Function

    ''' <summary>
    ''' Same input layout as returndate_special1; the output is year, day, month joined with
    ''' slashes.
    ''' </summary>
    Private Function returndate_special4(ByVal dateString As String) As String
        'YYYY/DD/MM
        Dim YYY As String
        Dim MM As String
        Dim DD As String
        Dim YYYY_DD_MM As String

        YYY = dateString.Substring(0, 4)
        MM = dateString.Substring(5, 2)
        DD = dateString.Substring(8, 2)
        YYYY_DD_MM = YYY & "/" & DD & "/" & MM
        Return YYYY_DD_MM
    End Function

    Private Function IsDirReadOnly(ByVal sDir As String) As Boolean
        Try
            Dim oDir As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(sDir)
            ' The bitwise And keeps only the ReadOnly flag, and any nonzero result converts to
            ' True.
            If oDir.Attributes And System.IO.FileAttributes.ReadOnly Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception

        End Try
    End Function


End Class
