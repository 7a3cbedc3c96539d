Imports System.IO
Imports ZipExtensionSelectForm = ZipExtensionSelect.ZipExtensionSelect

Public Class MainFormTests
    <Fact>
    Public Sub StartCreatesTheSettingsFileWhereThereIsNone()
        Ui.Run(Sub(ui)
                   ui.Start()
                   ' Only the last line is checked, the empty root element that Start writes when
                   ' no file exists.
                   Assert.Equal("<ZipExtensionSelectitems />", File.ReadAllText("ZipExtensionSelect.xml").Split({vbLf}, StringSplitOptions.None).Last())
                   Assert.Equal("", ui.Main.TextBox1.Text)
                   Assert.Equal(0, ZipExtensionSelectForm.SelExtCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub StartReadsTheFolderAndExtensionsFromTheSettingsFile()
        Ui.Run(Sub(ui)
                   File.WriteAllText("ZipExtensionSelect.xml", "<ZipExtensionSelectitems><decompressfolder>/data/out</decompressfolder>" &
                                     "<selectextension01>txt</selectextension01><selectextension02>jpg</selectextension02></ZipExtensionSelectitems>")
                   ui.Start()
                   Assert.Equal("/data/out", ui.Main.TextBox1.Text)
                   ' Slot 3 stays blank, and the count is the number of slots read, 2.
                   Assert.Equal({"txt", "jpg", ""}, ZipExtensionSelectForm.selectextension.Skip(1).Take(3))
                   Assert.Equal(2, ZipExtensionSelectForm.SelExtCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub DroppingOnTheListAddsOnlyZipFilesAndDroppingOnTheFolderBoxSetsIt()
        Ui.Run(Sub(ui)
                   ui.Start()
                   ' Only names ending in .zip, in any case, are added, in drop order; the bare
                   ' ".zip" and "e.zipx" are refused.
                   Ui.Drop(ui.Main.ListBox1, "/d/a.zip", "/d/B.ZIP", "/d/c.txt", ".zip", "/d/e.zipx")
                   Assert.Equal({"/d/a.zip", "/d/B.ZIP"}, ui.Main.ListBox1.Items.Cast(Of String)())
                   ' The dropped path goes into the box even though it does not exist.
                   Ui.Drop(ui.Main.TextBox1, "/d/out")
                   Assert.Equal("/d/out", ui.Main.TextBox1.Text)
                   ' A drag that carries only text gets Effect None, so the list takes nothing but
                   ' file drops.
                   Dim enter As New DragEventArgs(New DataObject(DataFormats.Text, "x"), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy)
                   Ui.Raise(ui.Main.ListBox1, "OnDragEnter", enter)
                   Assert.Equal(DragDropEffects.None, enter.Effect)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheListAndExcludeRemovesOnlyTheSelectedRow()
        Ui.Run(Sub(ui)
                   ui.Start()
                   ui.Main.ListBox1.Items.AddRange({"a.zip", "b.zip", "c.zip"})
                   ' With no row selected, Button2 removes nothing.
                   ui.Main.Button2.PerformClick()
                   Assert.Equal(3, ui.Main.ListBox1.Items.Count)
                   ui.Main.ListBox1.SelectedIndex = 1
                   ui.Main.Button2.PerformClick()
                   Assert.Equal({"a.zip", "c.zip"}, ui.Main.ListBox1.Items.Cast(Of String)())
                   ui.Main.Button1.PerformClick()
                   Assert.Equal(0, ui.Main.ListBox1.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub UnpackRefusesWithoutExtensionsZipsOrAFolderAndAllowsAnEmptyFolder()
        Ui.Run(Sub(ui)
                   Dim opened As New List(Of Form)
                   ' Every form that Button4 opens is recorded and closed at once, so the test
                   ' sees whether unpacking went ahead.
                   ui.OnForm = Sub(f)
                                   opened.Add(f)
                                   f.Close()
                               End Sub
                   ui.Start()
                   ' Three refusals in turn: no extension chosen; then an extension set straight
                   ' in the shared fields but an empty list; then a 解凍先 that names a file rather
                   ' than a folder. Each refusal shows its own message and opens no form.
                   ui.Main.Button4.PerformClick()
                   ZipExtensionSelectForm.selectextension(1) = "txt"
                   ZipExtensionSelectForm.SelExtCount = 1
                   ui.Main.Button4.PerformClick()
                   ui.Main.ListBox1.Items.Add(Path.Combine(ui.Folder, "a.zip"))
                   ui.Main.TextBox1.Text = Path.Combine(ui.Folder, "ZipExtensionSelect.xml")
                   ui.Main.Button4.PerformClick()
                   Assert.Empty(opened)
                   Assert.Equal({"解凍の対象となる拡張子が設定されていません", "解凍するzipファイルを指定してください",
                                 "解凍先：" & ui.Main.TextBox1.Text & "はフォルダでないか存在しません"}, ui.Texts)
                   ' An empty 解凍先 passes the checks.
                   ui.Main.TextBox1.Text = ""
                   ui.Main.Button4.PerformClick()
                   ' Single proves that only the last click opened a form, the progress window.
                   Assert.IsType(Of ZipExtensionSelect.ZipExtensionSelectProgressBar)(opened.Single())
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingWithAChangedFolderAsksAndSavesItOnYes()
        Ui.Run(Sub(ui)
                   ui.Start()
                   ui.Main.TextBox1.Text = "/d/out"
                   ui.Answer = DialogResult.No
                   ' Closing the main form with a changed folder asks the same question as the
                   ' extension dialog; No leaves the file as it was.
                   ui.Main.Close()
                   Assert.DoesNotContain("/d/out", File.ReadAllText("ZipExtensionSelect.xml"))
                   ' A new main form is needed, because the first one has been closed.
                   Global.ZipExtensionSelect.My.MyProject.Forms.ZipExtensionSelect = Nothing
                   ui.Start()
                   ui.Main.TextBox1.Text = "/d/out"
                   ui.Answer = DialogResult.Yes
                   ui.Main.Close()
                   Assert.Equal({"拡張子の変更を保存しますか？", "拡張子の変更を保存しますか？"}, ui.Texts)
                   Assert.Contains("<decompressfolder>/d/out</decompressfolder>", File.ReadAllText("ZipExtensionSelect.xml"))
               End Sub)
    End Sub
End Class
