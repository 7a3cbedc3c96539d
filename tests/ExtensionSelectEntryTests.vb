Imports System.IO
Imports ZipExtensionSelect
Imports ZipExtensionSelectForm = ZipExtensionSelect.ZipExtensionSelect

Public Class ExtensionSelectEntryTests
    ''' <summary>Opens 拡張子選択 from the main form, types the ten boxes, then runs finish.</summary>
    Private Shared Sub Edit(ByVal ui As Ui, ByVal boxes As String(), ByVal finish As Action(Of ExtensionSelectEntry))
        ' Ui's clock runs OnForm, posted, once the 拡張子選択 dialog opened by Button3 has shown as a
        ' modal form, so the boxes are typed into the live dialog; finish has to close it, or the
        ' click below never returns.
        ui.OnForm = Sub(f)
                        Dim entry As ExtensionSelectEntry = CType(f, ExtensionSelectEntry)
                        For i As Integer = 1 To 10
                            ' TextBox1 to TextBox10 take boxes(0) to boxes(9), so boxes needs at
                            ' least ten items.
                            entry.Controls("TextBox" & i).Text = boxes(i - 1)
                        Next
                        finish(entry)
                    End Sub
        ui.Main.Button3.PerformClick()
    End Sub

    <Fact>
    Public Sub SaveKeepsTheBoxesWithoutDuplicatesOrGapsAndWritesTheSettingsFile()
        Ui.Run(Sub(ui)
                   ui.Start()
                   Edit(ui, {"", "txt", "jpg", "", "txt", "dat", "", "", "jpg", "png"}, Sub(entry) entry.保存ToolStripMenuItem.PerformClick())
                   ' selectextension is indexed from 1, hence Skip(1). Blanks and repeats are
                   ' dropped and first-seen order kept: "", txt, jpg, "", txt, dat, "", "", jpg,
                   ' png becomes txt, jpg, dat, png, then six blanks, and the count is 4.
                   Assert.Equal({"txt", "jpg", "dat", "png", "", "", "", "", "", ""}, ZipExtensionSelectForm.selectextension.Skip(1))
                   Assert.Equal(4, ZipExtensionSelectForm.SelExtCount)
                   ' Saving from the menu asks nothing.
                   Assert.Empty(ui.Texts)
                   Dim saved As String = File.ReadAllText("ZipExtensionSelect.xml")
                   ' Slots are written with two-digit numbers from 01, and blank slots are not
                   ' written, so 04 is the last element.
                   Assert.Contains("<selectextension04>png</selectextension04>", saved)
                   Assert.DoesNotContain("selectextension05", saved)
               End Sub)
    End Sub

    <Fact>
    Public Sub TenSlotsSurviveASaveAndAStart()
        Ui.Run(Sub(ui)
                   Dim boxes As String() = Enumerable.Range(1, 10).Select(Function(i) "e" & i).ToArray()
                   ui.Start()
                   Edit(ui, boxes, Sub(entry) entry.保存ToolStripMenuItem.PerformClick())
                   ' Dropping the default main form makes the next Start build a new one, so the
                   ' values checked are the ones read back from the file the save wrote.
                   Global.ZipExtensionSelect.My.MyProject.Forms.ZipExtensionSelect = Nothing
                   ui.Start()
                   Assert.Equal(boxes, ZipExtensionSelectForm.selectextension.Skip(1))
                   Assert.Equal(10, ZipExtensionSelectForm.SelExtCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelKeepsTheOldValuesWithoutAsking()
        Ui.Run(Sub(ui)
                   ui.Start()
                   Edit(ui, {"txt", "", "", "", "", "", "", "", "", ""}, Sub(entry) entry.キャンセルToolStripMenuItem.PerformClick())
                   ' Cancel leaves slot 1 blank and writes no slot to the file.
                   Assert.Equal("", ZipExtensionSelectForm.selectextension(1))
                   Assert.Empty(ui.Texts)
                   Assert.DoesNotContain("selectextension", File.ReadAllText("ZipExtensionSelect.xml"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingWithChangesAsksAndSavesOnlyOnYes()
        Ui.Run(Sub(ui)
                   ui.Start()
                   ' Closing with edits asks once per close: the No close leaves the count at 0,
                   ' and only the Yes close stores txt and writes it.
                   ui.Answer = DialogResult.No
                   Edit(ui, {"txt", "", "", "", "", "", "", "", "", ""}, Sub(entry) entry.Close())
                   Assert.Equal(0, ZipExtensionSelectForm.SelExtCount)
                   ui.Answer = DialogResult.Yes
                   Edit(ui, {"txt", "", "", "", "", "", "", "", "", ""}, Sub(entry) entry.Close())
                   Assert.Equal({"拡張子の変更を保存しますか？", "拡張子の変更を保存しますか？"}, ui.Texts)
                   Assert.Equal(1, ZipExtensionSelectForm.SelExtCount)
                   Assert.Contains("<selectextension01>txt</selectextension01>", File.ReadAllText("ZipExtensionSelect.xml"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheBoxesTakeLettersDigitsAndBackspaceOnly()
        Ui.Run(Sub(ui)
                   ' The dialog is made directly and never shown; OnKeyPress is protected, so
                   ' Ui.Raise calls it through reflection.
                   Using entry As New ExtensionSelectEntry()
                       For i As Integer = 1 To 10
                           For Each key As Char In "aZ7" & ChrW(Keys.Back) & ".* "
                               Dim press As New KeyPressEventArgs(key)
                               Ui.Raise(entry.Controls("TextBox" & i), "OnKeyPress", press)
                               ' Letters, digits and backspace pass through (Handled False); '.',
                               ' '*' and space are refused.
                               Assert.Equal(".* ".Contains(key), press.Handled)
                           Next
                       Next
                   End Using
               End Sub)
    End Sub
End Class
