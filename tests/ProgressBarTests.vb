Imports System.IO
Imports ZipExtensionSelect

Public Class ProgressBarTests
    ''' <summary>
    ''' Starts the program with txt and jpg chosen and the given folder in 解凍先, drops the zips on
    ''' the list, then runs 解凍実行 → 解凍開始 → はい. during runs once the unpacking has started, and
    ''' check once it has ended, before the window closes.
    ''' </summary>
    Private Shared Sub Unpack(ByVal ui As Ui, ByVal folder As String, ByVal zips As String(), ByVal check As Action(Of ZipExtensionSelectProgressBar), Optional ByVal during As Action(Of ZipExtensionSelectProgressBar) = Nothing)
        ' Only the first call in a test writes the settings and starts the program; later calls
        ' reuse the visible main form, so their folder argument is ignored.
        If Not ui.Main.Visible Then
            File.WriteAllText("ZipExtensionSelect.xml", "<ZipExtensionSelectitems><decompressfolder>" & folder & "</decompressfolder>" &
                              "<selectextension01>txt</selectextension01><selectextension02>jpg</selectextension02></ZipExtensionSelectitems>")
            ui.Start()
        End If
        ' Clearing the list first keeps zips dropped by an earlier call out of this run.
        ui.Main.Button1.PerformClick()
        Ui.Drop(ui.Main.ListBox1, zips)
        ui.OnForm = Sub(f)
                        Dim progress As ZipExtensionSelectProgressBar = CType(f, ZipExtensionSelectProgressBar)
                        ' The log button is hidden until a run has ended.
                        Assert.False(progress.Button2.Visible)
                        ' The first press starts the run, and the default Yes answers 解凍を開始しますか？;
                        ' the last press in this lambda closes the window.
                        progress.Button1.PerformClick()
                        If during IsNot Nothing Then during(progress)
                        ' The wait pumps messages for up to 30 seconds, until StatusFlag reaches
                        ' 3, the point at which check is meant to run.
                        ui.WaitUntil(Function() ZipExtensionSelectProgressBar.StatusFlag = 3)
                        check(progress)
                        progress.Button1.PerformClick()
                    End Sub
        ui.Main.Button4.PerformClick()
    End Sub

    <Fact>
    Public Sub UnpackCopiesOnlyTheChosenExtensionsAndGoesOnPastADamagedZip()
        Ui.Run(Sub(ui)
                   Dim out As String = Directory.CreateDirectory(Path.Combine(ui.Folder, "out")).FullName
                   ' The entry "../" & escape would resolve to the temp folder that holds
                   ' ui.Folder, where the test later looks for it.
                   Dim escape As String = Path.GetFileName(ui.Folder) & ".txt"
                   Dim good As String = Path.Combine(ui.Folder, "good.zip")
                   Dim bad As String = Path.Combine(ui.Folder, "bad.zip")
                   Dim missing As String = Path.Combine(ui.Folder, "missing.zip")
                   Dim damaged As String = Path.Combine(ui.Folder, "damaged.zip")
                   ' Only a.txt, sub/b.TXT and c.jpg should arrive, all directly in out:
                   ' extensions match in any case, d.dat is not chosen, and neither .e.txt nor the
                   ' escape entry is written.
                   Ui.MakeZip(good, "a.txt", "aaa", "sub/b.TXT", "b", "c.jpg", "c", "d.dat", "d", ".e.txt", "e", "../" & escape, "x")
                   ' bad is not a zip at all, and missing is never created, so the run meets three
                   ' different failures before good.
                   File.WriteAllText(bad, "no zip")
                   Ui.MakeZip(damaged, "f.txt", New String("f"c, 1000))
                   Dim bytes As Byte() = File.ReadAllBytes(damaged)
                   ' The first byte of f.txt's deflated data, after the 30-byte header, name and extra field.
                   bytes(30 + bytes(26) + bytes(28)) = &HFF
                   File.WriteAllBytes(damaged, bytes)
                   Dim tempFolders As String() = Directory.GetDirectories(Path.GetTempPath(), "ZipExtensionSelect*")
                   ' Zips are numbered in list order in the log, 1個目 to 4個目, and a failed zip does
                   ' not stop the ones after it.
                   Unpack(ui, out, {bad, missing, damaged, good},
                          Sub(progress)
                              Assert.Equal("完了しました", progress.ToolStripStatusLabel1.Text)
                              Assert.True(progress.Button2.Visible)
                          End Sub)
                   Assert.Equal({"a.txt", "b.TXT", "c.jpg"}, Directory.GetFiles(out).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
                   ' The copy keeps the entry's date, Stamp, as MakeZip set it.
                   Assert.Equal(Ui.Stamp, File.GetLastWriteTime(Path.Combine(out, "a.txt")))
                   Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), escape)))
                   ' The run leaves the temp folder's ZipExtensionSelect* folders as they were.
                   Assert.Equal(tempFolders, Directory.GetDirectories(Path.GetTempPath(), "ZipExtensionSelect*"))
                   Dim log As String = ZipExtensionSelectProgressBar.decompresslogs
                   Assert.Contains("1個目：" & bad & "の解凍処理は★例外★を感知しました。パスワード付きでないか確認してください！", log)
                   Assert.Contains("2個目：" & missing & "の解凍処理は★例外（53）★を感知しました。", log)
                   Assert.Contains("3個目：" & damaged & "の解凍処理は★例外（57）★を感知しました。", log)
                   Assert.Contains("4個目：" & good & "の解凍処理を完了しました", log)
                   ' The zips that failed are no longer held open.
                   File.Open(bad, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
                   File.Open(damaged, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
               End Sub)
    End Sub

    <Fact>
    Public Sub AFileAlreadyThereIsSkippedWhenTheSameAndNumberedWhenNot()
        Ui.Run(Sub(ui)
                   Dim out As String = Directory.CreateDirectory(Path.Combine(ui.Folder, "out")).FullName
                   Dim zip As String = Path.Combine(ui.Folder, "a.zip")
                   ' Every entry carries the same date, so size decides. "1" makes a.txt; the
                   ' second "1" matches it and is skipped; "22" becomes a(1).txt; "333" becomes
                   ' a(2).txt; the last "22" matches a(1).txt and is skipped, so there is no
                   ' a(3).txt.
                   For Each content As String In {"1", "1", "22", "333", "22"}
                       Ui.MakeZip(zip, "a.txt", content)
                       Unpack(ui, out, {zip}, Sub(progress) Exit Sub)
                       ' The zip is deleted so that the next MakeZip can create it again.
                       File.Delete(zip)
                   Next
                   Assert.Equal({"a(1).txt", "a(2).txt", "a.txt"}, Directory.GetFiles(out).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
                   Assert.Equal("22", File.ReadAllText(Path.Combine(out, "a(1).txt")))
                   Assert.Contains("Infomation：" & zip & " 内の a.txtの解凍処理は同一ファイル名（同一日付・同一サイズ）が存在するためスキップしました", ZipExtensionSelectProgressBar.decompresslogs)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyFolderCopiesBesideEachZip()
        Ui.Run(Sub(ui)
                   Dim zip As String = Path.Combine(Directory.CreateDirectory(Path.Combine(ui.Folder, "in")).FullName, "a.zip")
                   Ui.MakeZip(zip, "a.jpg", "a")
                   ' With an empty 解凍先, files go into the folder that holds each zip, here "in".
                   Unpack(ui, "", {zip}, Sub(progress) Exit Sub)
                   Assert.True(File.Exists(Path.Combine(ui.Folder, "in", "a.jpg")))
               End Sub)
    End Sub

    <Fact>
    Public Sub StopEndsTheRunBetweenZips()
        Ui.Run(Sub(ui)
                   Dim out As String = Directory.CreateDirectory(Path.Combine(ui.Folder, "out")).FullName
                   Dim zip As String = Path.Combine(ui.Folder, "a.zip")
                   ' A 4,000,000-character entry copied 100 times makes the run long enough for
                   ' the stop press in during to land before it ends.
                   Ui.MakeZip(zip, "a.txt", New String("a"c, 4000000))
                   Unpack(ui, out, Enumerable.Repeat(zip, 100).ToArray(),
                          Sub(progress)
                              Assert.Equal("中止しました", progress.ToolStripStatusLabel1.Text)
                              Assert.EndsWith("解凍処理を中止しました", ZipExtensionSelectProgressBar.decompresslogs)
                          End Sub,
                          Sub(progress) progress.Button1.PerformClick())
                   ' No other question is asked, not even when the window closes after the stop.
                   Assert.Equal({"解凍を開始しますか？", "解凍を中止しますか？"}, ui.Texts)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheLogButtonWritesTheRunsLogInUtf16()
        Ui.Run(Sub(ui)
                   Dim zip As String = Path.Combine(ui.Folder, "a.zip")
                   Ui.MakeZip(zip, "a.txt", "a")
                   Unpack(ui, "", {zip},
                          Sub(progress)
                              Try
                                  ' Button2 writes ZipExtensionSelectlog.txt before handing it on,
                                  ' so the file can be checked even when opening it fails.
                                  progress.Button2.PerformClick()
                              Catch ex As ComponentModel.Win32Exception
                                  ' Mono cannot hand a document to the program that opens it.
                              End Try
                          End Sub)
                   ' FF FE is the UTF-16 little-endian byte order mark, and the text that follows
                   ' equals decompresslogs.
                   Assert.Equal({&HFF, &HFE}, File.ReadAllBytes("ZipExtensionSelectlog.txt").Take(2).Select(Function(b) CInt(b)))
                   Assert.Equal(ZipExtensionSelectProgressBar.decompresslogs, File.ReadAllText("ZipExtensionSelectlog.txt"))
               End Sub)
    End Sub
End Class
