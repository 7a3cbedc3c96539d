' Runs the extraction step chosen in the ZipExtensionSelect form. On load it copies that form's
' zip list, output folder, temp folder and selected extensions into shared fields, and Button1
' then starts a BackgroundWorker. DoWork walks the zip list and calls PerformDecompress for each
' archive through the shared index Public_i, appending one log line per archive to decompresslogs.
' PerformDecompress unpacks one archive with java.util.zip into a numbered temp folder and
' restores entry times, then copies only files with a selected extension into the output folder,
' renaming or skipping on name clashes. StatusFlag drives Button1 and form closing, and Button2
' saves the log to a text file and opens it.
Imports System.IO
Imports System.IO.Path
Imports Microsoft.VisualBasic
Imports java.util.zip
Public Class ZipExtensionSelectProgressBar
    ''' <summary>
    ''' Button and close state: 0 is idle before start, 1 is running, 2 means a cancel was
    ''' requested, and 3 means the worker completed, after which Button1 closes the form.
    ''' </summary>
    Public Shared StatusFlag As Integer
    ''' <summary>
    ''' Set to 1 only by a confirmed cancel in Button1; RunWorkerCompleted reads it to choose the
    ''' cancelled or finished text, then resets it.
    ''' </summary>
    Public Shared CancelStatus As Integer
    ''' <summary>
    ''' ZipItemCount is the number of zip paths in ZipItems, in list order, and is also the divisor
    ''' for the progress percentage.
    ''' </summary>
    Public Shared ZipItemCount As Double
    Public Shared ZipItems() As String
    Public Shared TempFolderName As String
    Public Shared decompressfolder As String
    ''' <summary>
    ''' Only indices 1 to SelExtCount are read when matching, and index 0 is never filled.
    ''' </summary>
    Public Shared selectextension(10) As String
    Public Shared SelExtCount As Integer
    ''' <summary>
    ''' Error flag and Err.Number left by PerformDecompress; DoWork reads them after each archive
    ''' and resets them to 0.
    ''' </summary>
    Public Shared ErrException As Integer
    Public Shared ErrExceptionNumber As Double
    ''' <summary>
    ''' Public_i is the zero-based index of the archive being processed, which PerformDecompress
    ''' reads; Now_i is the one-based count shown in the log and the progress text.
    ''' </summary>
    Public Shared Now_i As Double
    Public Shared Public_i As Double
    Public Shared decompresslogs As String


    Private Sub ZipExtensionSelectProgressBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Double
        ' Each pass grows ZipItems by one slot with ReDim Preserve; with an empty list the loop
        ' does not run and ZipItems stays Nothing.
        ZipItemCount = ZipExtensionSelect.ListBox1.Items.Count
        For i = 0 To ZipItemCount - 1
            ReDim Preserve ZipItems(i)
            ZipItems(i) = ZipExtensionSelect.ListBox1.Items(i)
        Next
        decompressfolder = ZipExtensionSelect.TextBox1.Text
        TempFolderName = ZipExtensionSelect.TempFolderName
        SelExtCount = ZipExtensionSelect.SelExtCount
        ' Copies indices 1 to 10 only, matching how the extensions are read later.
        For i = 1 To 10
            selectextension(i) = ZipExtensionSelect.selectextension(i)
        Next
        CancelStatus = 0
        StatusFlag = 0
        ToolStripStatusLabel1.Text = "解凍開始ボタンを押して開始してください。終了はこのWindowを閉じてください"
        Label1.Text = "0 %"
        Label1.Update()
        ProgressBar1.Value = 0
        ProgressBar1.Update()
        TextBox1.Text = ZipItemCount & "個のzipファイルを解凍します"
        TextBox1.Update()
        Button1.Text = "解凍開始"
        ToolTip1.SetToolTip(Button1, "ボタンを押すと解凍を開始します")
        Button1.Update()
        ' Cancellation must be enabled here, or CancelAsync in Button1 and FormClosing would
        ' throw; progress reporting feeds ProgressChanged.
        BackgroundWorker1.WorkerSupportsCancellation = True
        BackgroundWorker1.WorkerReportsProgress = True
        decompresslogs = ""
        Me.Button2.Visible = False
    End Sub
    Private Sub ZipExtensionSelectProgressBar_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing while running asks the worker to stop, but the worker checks only between
        ' archives, so the current archive still runs to its end.
        If StatusFlag = 1 Or StatusFlag = 2 Then
            If StatusFlag = 1 Then
                BackgroundWorker1.CancelAsync()
            End If
        End If
        If Not StatusFlag = 0 Then
            BackgroundWorker1.Dispose()
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Case 0 starts, case 1 asks to cancel and case 3 closes; in state 2 a click does nothing,
        ' so a cancel cannot be requested twice.
        Select Case StatusFlag
            Case 0
                If MessageBox.Show("解凍を開始しますか？", "解凍開始の確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    StatusFlag = 1
                    ToolStripStatusLabel1.Text = "処理中です。中止するには中止ボタンを押してください"
                    Button1.Text = "中止"
                    ToolTip1.SetToolTip(Button1, "ボタンを押すと解凍を中止します")
                    Button1.Update()
                    BackgroundWorker1.RunWorkerAsync()
                End If
            Case 1
                If MessageBox.Show("解凍を中止しますか？", "解凍中止の確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    ' The confirmation dialog keeps the message loop running, so
                    ' RunWorkerCompleted may have set StatusFlag to 3 while it was open; this
                    ' check reports that instead of cancelling a finished run.
                    If StatusFlag = 3 Then
                        MsgBox("既に完了してます")
                    Else
                        StatusFlag = 2
                        CancelStatus = 1
                        ToolStripStatusLabel1.Text = "中止要求中です"
                        BackgroundWorker1.CancelAsync()
                    End If
                End If
            Case 3
                MyBase.Close()
        End Select
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim decimal_i As Double
        Dim ProgressI As Integer = 0
        decompresslogs = ZipItemCount & "個のzipファイルを解凍開始しました"
        ' Cancellation is checked only before each archive, so a request made during
        ' PerformDecompress takes effect at the next archive.
        For decimal_i = 0 To ZipItemCount - 1
            If BackgroundWorker1.CancellationPending Then
                decompresslogs = decompresslogs & vbCrLf & "解凍処理を中止しました"
                e.Cancel = True
                Exit Sub
            End If
            ' PerformDecompress takes no arguments and finds its archive through Public_i, so this
            ' must be set before the call.
            Public_i = decimal_i
            Now_i = decimal_i + 1
            ErrException = 0
            ErrExceptionNumber = 0
            PerformDecompress()
            If ErrException = 0 Then
                decompresslogs = decompresslogs & vbCrLf & Now_i & "個目：" & ZipItems(Public_i) & "の解凍処理を完了しました"
            Else
                ' Err.Number 5 gets the password hint; any other number is written into the
                ' message with the damaged-archive hint.
                If ErrExceptionNumber = 5 Then
                    decompresslogs = decompresslogs & vbCrLf & Now_i & "個目：" & ZipItems(Public_i) & "の解凍処理は★例外★を感知しました。パスワード付きでないか確認してください！"
                Else
                    decompresslogs = decompresslogs & vbCrLf & Now_i & "個目：" & ZipItems(Public_i) & "の解凍処理は★例外（" & ErrExceptionNumber & "）★を感知しました。zipファイルが壊れていないか確認してください！"
                End If
                ErrException = 0
                ErrExceptionNumber = 0
            End If
            ' Example: archive 3 of 8 gives Int(3 / 8 * 100) = Int(37.5) = 37 percent, and the
            ' last archive gives 100.
            ProgressI = Int(Now_i / ZipItemCount * 100)
            BackgroundWorker1.ReportProgress(ProgressI)
        Next
        decompresslogs = decompresslogs & vbCrLf & ZipItemCount & "個のzipファイルを解凍完了しました" & vbCrLf
        ' Covers a cancel requested after the last archive's check, so the worker's result is
        ' still marked cancelled.
        If BackgroundWorker1.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Unpacks one archive into a fresh temp folder, copies the selected files out and deletes the
    ''' folder. Any error jumps to ErrSub, which records ErrException and Err.Number for DoWork to
    ''' log, closes the streams and deletes the temp folder; the remaining steps are not run.
    ''' </summary>
    Public Sub PerformDecompress()
        On Error GoTo ErrSub
        Dim ArchiveExtractTempDir As String
        Dim decimal_i As Double
        Dim TempFile As String
        Dim fis As java.io.FileInputStream
        Dim archive As ZipInputStream
        Dim entry As ZipEntry
        Dim archiveEntryFileName As String
        Dim archiveDate As java.util.Date
        ' SByte because the java.io and java.util.zip read and write calls take Java's signed
        ' bytes; up to 8192 bytes are copied per read.
        Dim buffer(8191) As SByte
        Dim archiveExtractPath As String
        Dim archiveExtractFile As String
        Dim archiveEntryStream As java.io.FileOutputStream
        Dim bytesRead As Integer
        Dim File_name_add As String
        Dim File_name As String
        Dim File_exp As String
        Dim archiveDate_year As String
        Dim archiveDate_month As String
        Dim archiveDate_day As String
        Dim archiveDate_time As String
        Dim archiveDate_substring As String
        Dim archiveDate_months As String

        TempFile = ZipItems(Public_i)

        ' Example: if ZipExtensionSelect0 and ZipExtensionSelect1 exist under TempFolderName, the
        ' loop stops at 2 and the archive is unpacked into ZipExtensionSelect2, so each call gets
        ' a new folder.
        ArchiveExtractTempDir = TempFolderName & "\" & "ZipExtensionSelect"
        decimal_i = 0
        While Directory.Exists(ArchiveExtractTempDir & decimal_i)
            decimal_i += 1
        End While
        ArchiveExtractTempDir = ArchiveExtractTempDir & decimal_i
        Directory.CreateDirectory(ArchiveExtractTempDir)

        fis = New java.io.FileInputStream(TempFile)
        archive = New ZipInputStream(fis)

        While True
            entry = archive.getNextEntry()
            If entry Is Nothing Then Exit While
            ' Directory entries are skipped; folders are created from each file entry's path
            ' instead.
            If Not entry.isDirectory() Then
                archiveEntryFileName = Path.GetFileName(entry.getName)
                archiveDate = New java.util.Date(entry.getTime)

                ' java.util.Date text has the form "Tue Mar 04 14:05:09 JST 2008": characters 5 to
                ' 7 give the month name, 9 to 10 the day, 12 to 19 the time and the last four the
                ' year, which become "2008-03-04 14:05:09" for CDate.
                archiveDate_substring = archiveDate.ToString
                archiveDate_months = Mid(archiveDate_substring, 5, 3)
                Select Case archiveDate_months
                    Case "Jan"
                        archiveDate_month = "01"
                    Case "Feb"
                        archiveDate_month = "02"
                    Case "Mar"
                        archiveDate_month = "03"
                    Case "Apr"
                        archiveDate_month = "04"
                    Case "May"
                        archiveDate_month = "05"
                    Case "Jun"
                        archiveDate_month = "06"
                    Case "Jul"
                        archiveDate_month = "07"
                    Case "Aug"
                        archiveDate_month = "08"
                    Case "Sep"
                        archiveDate_month = "09"
                    Case "Oct"
                        archiveDate_month = "10"
                    Case "Nov"
                        archiveDate_month = "11"
                    Case "Dec"
                        archiveDate_month = "12"
                    Case Else
                        archiveDate_month = "ER"
                End Select
                ' An unrecognised month name leaves the entry unwritten, and getNextEntry moves on
                ' to the next entry.
                If Not archiveDate_month = "ER" Then
                    archiveDate_year = Strings.Right(archiveDate_substring, 4)
                    archiveDate_day = Mid(archiveDate_substring, 9, 2)
                    archiveDate_time = Mid(archiveDate_substring, 12, 8)
                    File_name_add = archiveDate_year & "-" & archiveDate_month & "-" & archiveDate_day & " " & archiveDate_time

                    archiveExtractPath = Path.Combine(ArchiveExtractTempDir, Path.GetDirectoryName(entry.getName))
                    archiveExtractFile = Path.Combine(archiveExtractPath, archiveEntryFileName)

                    ' Entries whose path resolves outside the temp folder, for example through
                    ' ".." segments, are not written.
                    If IsInsideFolder(ArchiveExtractTempDir, archiveExtractFile) Then
                        Directory.CreateDirectory(archiveExtractPath)

                        archiveEntryStream = New java.io.FileOutputStream(archiveExtractFile)
                        While True
                            bytesRead = archive.read(buffer, 0, buffer.Length)
                            ' read returns -1 at the end of the current entry, so this loop copies
                            ' exactly one entry.
                            If bytesRead <= 0 Then Exit While
                            archiveEntryStream.write(buffer, 0, bytesRead)
                        End While
                        archiveEntryStream.close()

                        ' All three times are set to the entry's time, so the later same-size,
                        ' same-time check can match an earlier copy of the same entry.
                        File.SetCreationTime(archiveExtractFile, CDate(File_name_add))
                        File.SetLastWriteTime(archiveExtractFile, CDate(File_name_add))
                        File.SetLastAccessTime(archiveExtractFile, CDate(File_name_add))
                    End If
                End If
            End If
        End While
        archive.close()
        fis.close()

        File_name = decompressfolder
        ' With no output folder given, files go next to the zip they came from.
        If File_name = "" Then
            File_name = GetDirectoryName(ZipItems(Public_i))
        End If

        Dim access_file As String
        Dim access_file_decompress As String
        Dim decimal_i2 As Double
        Dim selext_i As Double
        Dim newFileName As String
        Dim newFileName_i As Double
        Dim newFileName_exist As Integer
        Dim newFileName_info As FileInfo
        Dim newFileName_info2 As FileInfo
        Dim File_name2 As String
        Dim array_directoryfiles() As String
        ' Files from every subfolder are copied straight into File_name, so the archive's folder
        ' structure is not kept, and same-named files from different folders meet the rename rules
        ' below.
        array_directoryfiles = Directory.GetFiles(ArchiveExtractTempDir, "*", SearchOption.AllDirectories)
        For decimal_i2 = 0 To array_directoryfiles.Length - 1
            access_file = array_directoryfiles(decimal_i2)
            ' Hidden or system files fall into the empty branch and are not copied.
            If (File.GetAttributes(access_file) And FileAttributes.Hidden) = FileAttributes.Hidden Or (File.GetAttributes(access_file) And FileAttributes.System) = FileAttributes.System Then
            Else
                File_exp = GetExtension(access_file)
                File_name2 = GetFileNameWithoutExtension(access_file)
                newFileName = File_name2 & File_exp
                access_file_decompress = File_name & "\" & newFileName
                For selext_i = 1 To SelExtCount
                    ' Compares the end of the full path with the extension, ignoring case; if two
                    ' selected extensions both match one file, it is handled twice, and the second
                    ' pass finds the first copy and logs it as skipped.
                    If LCase(Strings.Right(access_file, Len(selectextension(selext_i)))) = LCase(selectextension(selext_i)) Then
                        If File.Exists(access_file_decompress) Then
                            newFileName_info = New FileInfo(access_file)
                            newFileName_info2 = New FileInfo(access_file_decompress)
                            ' An existing file with equal length and last-write time is treated as
                            ' the same file and not copied again.
                            If newFileName_info.Length = newFileName_info2.Length And newFileName_info.LastWriteTime = newFileName_info2.LastWriteTime Then
                                decompresslogs = decompresslogs & vbCrLf & "Infomation：" & ZipItems(Public_i) & " 内の " & newFileName & "の解凍処理は同一ファイル名（同一日付・同一サイズ）が存在するためスキップしました"
                            Else
                                ' Otherwise numbered names are tried in turn: if report.csv is
                                ' taken by a different file, report(1).csv is checked, then
                                ' report(2).csv, until a free name is found (copy there) or an
                                ' identical file is found (skip).
                                newFileName_i = 1
                                newFileName_exist = 0
                                access_file_decompress = File_name & "\" & File_name2 & "(" & newFileName_i & ")" & File_exp
                                While newFileName_exist = 0 And File.Exists(access_file_decompress)
                                    newFileName_info2 = New FileInfo(access_file_decompress)
                                    If newFileName_info.Length = newFileName_info2.Length And newFileName_info.LastWriteTime = newFileName_info2.LastWriteTime Then
                                        newFileName_exist = 1
                                    Else
                                        newFileName_i += 1
                                        access_file_decompress = File_name & "\" & File_name2 & "(" & newFileName_i & ")" & File_exp
                                    End If
                                End While
                                If newFileName_exist = 0 Then
                                    File.Copy(access_file, access_file_decompress)
                                Else
                                    decompresslogs = decompresslogs & vbCrLf & "Infomation：" & ZipItems(Public_i) & " 内の " & newFileName & "の解凍処理は同一ファイル名（同一日付・同一サイズ）が存在するためスキップしました"
                                End If
                            End If
                        Else
                            File.Copy(access_file, access_file_decompress)
                        End If
                    End If
                Next
            End If
        Next
        ' Reached only when no step failed; the error path deletes the folder itself.
        If Directory.Exists(ArchiveExtractTempDir) Then
            Directory.Delete(ArchiveExtractTempDir, True)
        End If
        Exit Sub
ErrSub:
        ErrException = 1
        ErrExceptionNumber = Err.Number
        ' Error trapping is switched off, so any failure during this cleanup propagates out of
        ' PerformDecompress into DoWork instead of jumping back here.
        On Error GoTo 0
        If Not archiveEntryStream Is Nothing Then archiveEntryStream.close()
        If Not archive Is Nothing Then archive.close()
        If Not fis Is Nothing Then fis.close()
        If Directory.Exists(ArchiveExtractTempDir) Then
            Directory.Delete(ArchiveExtractTempDir, True)
        End If
    End Sub
    Private Shared Function IsInsideFolder(ByVal baseFolder As String, ByVal target As String) As Boolean
        ' The base gets a trailing separator so that, for example, ZipExtensionSelect1 does not
        ' count as containing ZipExtensionSelect10\a.txt.
        Dim basePath As String = Path.GetFullPath(baseFolder)
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            basePath = basePath & Path.DirectorySeparatorChar
        End If
        ' GetFullPath resolves ".." segments before the prefix test, which ignores case as Windows
        ' paths do.
        Return Path.GetFullPath(target).StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Runs on the UI thread; the count comes from the shared Now_i, while the percentage comes
    ''' from the report.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        TextBox1.Text = Now_i & "/" & ZipItemCount & "個目のzipファイルを解凍中です"
        TextBox1.Update()
        Label1.Text = e.ProgressPercentage & " %"
        Label1.Update()
        ProgressBar1.Value = e.ProgressPercentage
        ProgressBar1.Update()
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' State 3 turns Button1 into a close button.
        StatusFlag = 3
        Button1.Text = "終了"
        ToolTip1.SetToolTip(Button1, "ボタンを押すと終了します")
        Button1.Update()
        ' CancelStatus, not the cancel flag from DoWork, picks the message; only the finished
        ' branch forces the bar to 100.
        If CancelStatus = 1 Then
            CancelStatus = 0
            TextBox1.Text = "zipファイル解凍を中止しました"
            TextBox1.Update()
            ToolStripStatusLabel1.Text = "中止しました"
        Else
            TextBox1.Text = ZipItemCount & "個のzipファイルを解凍しました"
            TextBox1.Update()
            Label1.Text = 100 & " %"
            Label1.Update()
            ProgressBar1.Value = 100
            ProgressBar1.Update()
            ToolStripStatusLabel1.Text = "完了しました"
        End If
        ' Button2 appears only once there is log text.
        If Not decompresslogs = "" Then Button2.Visible = True
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If decompresslogs = "" Then
            Dim wsh As Object
            ' Popup's second argument is a timeout in seconds, so the notice closes itself after
            ' one second.
            wsh = CreateObject("WScript.Shell")
            wsh.Popup("ログがありません。", 1, "このメッセージは１秒後自動的に閉じます", 0)
        Else
            ' The relative name writes into the current working directory, the "Unicode" encoding
            ' is UTF-16, and Process.Start opens the file with the program associated with .txt
            ' files.
            Const filename As String = "ZipExtensionSelectlog.txt"
            ' WriteAllText オーバーライド
            ' (文字列, 文字列, 文字コード) で使用してください
            System.IO.File.WriteAllText(filename, decompresslogs, System.Text.Encoding.GetEncoding("Unicode"))
            ' ファイルを関連付けされているアプリケーションで開く
            System.Diagnostics.Process.Start(filename)
        End If
    End Sub
End Class
