''' <summary>
''' Lets the user edit up to ten extensions held in the shared array
''' ZipExtensionSelect.selectextension, slots 1 through 10, with one TextBox per slot. Load copies
''' the array into the boxes. Saving, either from the menu or from the prompt at closing, copies the
''' boxes back, blanks later duplicates, shifts the remaining entries to the front and stores their
''' count in ZipExtensionSelect.SelExtCount. The shared EditFlag tells FormClosing whether a menu
''' item already handled the close, so the unsaved-changes prompt appears only when the window is
''' closed some other way. Each TextBox filters typed keys to ASCII letters, digits and backspace.
''' </summary>
Public Class ExtensionSelectEntry
    ''' <summary>
    ''' Shared, so it holds one value across all instances of the form. Load resets it to 0, and
    ''' each menu handler sets it to 1 just before Me.Close so that FormClosing skips its comparison
    ''' and prompt.
    ''' </summary>
    Public Shared EditFlag As Integer
    Private Sub ExtensionSelectEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Slot i of the array goes to TextBox i; slot 0 is never read or written anywhere in this
        ' form.
        TextBox1.Text = ZipExtensionSelect.selectextension(1)
        TextBox2.Text = ZipExtensionSelect.selectextension(2)
        TextBox3.Text = ZipExtensionSelect.selectextension(3)
        TextBox4.Text = ZipExtensionSelect.selectextension(4)
        TextBox5.Text = ZipExtensionSelect.selectextension(5)
        TextBox6.Text = ZipExtensionSelect.selectextension(6)
        TextBox7.Text = ZipExtensionSelect.selectextension(7)
        TextBox8.Text = ZipExtensionSelect.selectextension(8)
        TextBox9.Text = ZipExtensionSelect.selectextension(9)
        TextBox10.Text = ZipExtensionSelect.selectextension(10)

        ' Reset here because the field is shared and may still be 1 from an earlier close through
        ' the menu.
        EditFlag = 0
        ' Help text for the user, in Japanese: the extensions to unzip, up to ten, entered without
        ' the dot, in half-width alphanumerics, up to four characters each.
        TextBox11.Text = "解凍対象の" & vbNewLine & _
                       "拡張子を" & vbNewLine & _
                       "１０個まで" & vbNewLine & _
                       "入力できます。" & vbNewLine & _
                       "入力した" & vbNewLine & _
                       "拡張子のみが" & vbNewLine & _
                       "zip解凍" & vbNewLine & _
                       "されます。" & vbNewLine & _
                       "．は入力不要です。" & vbNewLine & _
                       "半角英数字のみ" & vbNewLine & _
                       "４桁まで入力可能です"
    End Sub

    Private Sub ExtensionSelectEntry_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim SaveAnswer As DialogResult
        ' Only a close not started by a menu item reaches the comparison, because both menu paths
        ' set EditFlag to 1 first.
        If EditFlag = 0 Then
            ' A difference in any single box counts as a change; because the conditions are joined
            ' with Or rather than OrElse, all ten comparisons are evaluated.
            If TextBox1.Text <> ZipExtensionSelect.selectextension(1) Or
                TextBox2.Text <> ZipExtensionSelect.selectextension(2) Or
                TextBox3.Text <> ZipExtensionSelect.selectextension(3) Or
                TextBox4.Text <> ZipExtensionSelect.selectextension(4) Or
                TextBox5.Text <> ZipExtensionSelect.selectextension(5) Or
                TextBox6.Text <> ZipExtensionSelect.selectextension(6) Or
                TextBox7.Text <> ZipExtensionSelect.selectextension(7) Or
                TextBox8.Text <> ZipExtensionSelect.selectextension(8) Or
                TextBox9.Text <> ZipExtensionSelect.selectextension(9) Or
                TextBox10.Text <> ZipExtensionSelect.selectextension(10) Then
                SaveAnswer = MessageBox.Show("拡張子の変更を保存しますか？", "保存の確認", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                ' Answering No leaves the array untouched, and the close goes ahead either way
                ' because e.Cancel is never set.
                If SaveAnswer = Windows.Forms.DialogResult.Yes Then
                    SaveEntry()
                End If
            End If
        End If
    End Sub

    Public Sub SaveEntry()
        ' Sets the ExtensionEdit marker on ZipExtensionSelect to 1 before the array is rewritten;
        ' nothing in this form ever sets it back.
        ZipExtensionSelect.ExtensionEdit = 1
        ArraySetting()
    End Sub

    ''' <summary>
    ''' Rebuilds the shared array from the boxes in three passes whose order matters. Duplicates are
    ''' blanked first, so that compaction then closes those gaps too. Counting comes last, so
    ''' SelExtCount matches the compacted layout.
    ''' </summary>
    Public Sub ArraySetting()
        Dim CheckCount As Integer
        Dim CheckCount1 As Integer
        Dim CheckCount2 As Integer
        ZipExtensionSelect.selectextension(1) = TextBox1.Text
        ZipExtensionSelect.selectextension(2) = TextBox2.Text
        ZipExtensionSelect.selectextension(3) = TextBox3.Text
        ZipExtensionSelect.selectextension(4) = TextBox4.Text
        ZipExtensionSelect.selectextension(5) = TextBox5.Text
        ZipExtensionSelect.selectextension(6) = TextBox6.Text
        ZipExtensionSelect.selectextension(7) = TextBox7.Text
        ZipExtensionSelect.selectextension(8) = TextBox8.Text
        ZipExtensionSelect.selectextension(9) = TextBox9.Text
        ZipExtensionSelect.selectextension(10) = TextBox10.Text
        'ここから重複文字の排除
        For CheckCount = 10 To 2 Step -1
            ' For each non-empty slot from 10 down to 2, every lower slot is compared, and a match
            ' blanks the higher slot, so the first occurrence survives. For example, with zip,
            ' txt, zip in slots 1 to 3, slot 3 becomes empty.
            If ZipExtensionSelect.selectextension(CheckCount) <> "" Then
                CheckCount1 = CheckCount - 1

                For CheckCount2 = CheckCount1 To 1 Step -1
                    ' The non-empty test is repeated because the slot may already have been
                    ' blanked earlier in this inner loop; after that, no later comparison changes
                    ' anything.
                    If ZipExtensionSelect.selectextension(CheckCount) <> "" And ZipExtensionSelect.selectextension(CheckCount) = ZipExtensionSelect.selectextension(CheckCount2) Then
                        ZipExtensionSelect.selectextension(CheckCount) = ""
                    End If
                Next
            End If
        Next
        'ここから空白（""）の詰め込み作業
        For CheckCount2 = 1 To 10 Step +1
            ' Each pass walks downward and moves a value one place left whenever the slot before
            ' it is empty. Walking downward lets one value move several places in a single pass,
            ' and ten passes are enough to pack everything to the front while keeping the original
            ' order. For example, empty, empty, txt becomes txt, empty, empty within the first
            ' pass.
            For CheckCount = 10 To 2 Step -1
                CheckCount1 = CheckCount - 1
                If ZipExtensionSelect.selectextension(CheckCount) <> "" And ZipExtensionSelect.selectextension(CheckCount1) = "" Then
                    ZipExtensionSelect.selectextension(CheckCount1) = ZipExtensionSelect.selectextension(CheckCount)
                    ZipExtensionSelect.selectextension(CheckCount) = ""
                End If
            Next
        Next
        'ここから空白以外の数をカウント
        ZipExtensionSelect.SelExtCount = 0
        For CheckCount = 1 To 10 Step 1
            ' After compaction the non-empty entries fill slots 1 to SelExtCount with no gaps, so
            ' the count also marks the last used slot; if all ten slots are empty, the count is 0.
            If ZipExtensionSelect.selectextension(CheckCount) <> "" Then
                ZipExtensionSelect.SelExtCount = ZipExtensionSelect.SelExtCount + 1
            End If
        Next
    End Sub

    Private Sub 保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存ToolStripMenuItem.Click
        ' Set before saving and closing so that FormClosing does not compare the boxes with the
        ' array. After compaction the two may no longer line up, which would trigger a second
        ' prompt.
        EditFlag = 1
        SaveEntry()
        Me.Close()
    End Sub

    Private Sub キャンセルToolStripMenuItem_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles キャンセルToolStripMenuItem.Click
        ' Closes without saving: setting the flag first suppresses the save prompt, so any edits
        ' in the boxes are discarded.
        EditFlag = 1
        Me.Close()
    End Sub

    ''' <summary>
    ''' Allows only ASCII letters, digits and backspace. TextBox2 to TextBox10 apply the same rules
    ''' in their own handlers, so any change here must be copied to all ten.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        'TextBox1のキー入力時のイベント
        If e.KeyChar Like "[0-9]" Or _
            e.KeyChar Like "[A-Z]" Or _
            e.KeyChar Like "[a-z]" Or _
            e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            'TextBox1に入力されたキーは有効にする
            e.Handled = False
        Else
            ' Other characters are blocked unless Ctrl alone is held, which lets the control
            ' characters produced by shortcuts such as Ctrl+C or Ctrl+V through. With Ctrl+Shift
            ' or with no modifier, the key is swallowed.
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                'TextBox1に入力されたキーは無効にする
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        'TextBox2のキー入力時のイベント
        If e.KeyChar Like "[0-9]" Or _
            e.KeyChar Like "[A-Z]" Or _
            e.KeyChar Like "[a-z]" Or _
            e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            'TextBox2に入力されたキーは有効にする
            e.Handled = False
        Else
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                'TextBox2に入力されたキーは無効にする
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        'TextBox3のキー入力時のイベント
        If e.KeyChar Like "[0-9]" Or _
            e.KeyChar Like "[A-Z]" Or _
            e.KeyChar Like "[a-z]" Or _
            e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            'TextBox3に入力されたキーは有効にする
            e.Handled = False
        Else
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                'TextBox3に入力されたキーは無効にする
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        'TextBox4のキー入力時のイベント
        If e.KeyChar Like "[0-9]" Or _
            e.KeyChar Like "[A-Z]" Or _
            e.KeyChar Like "[a-z]" Or _
            e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            'TextBox4に入力されたキーは有効にする
            e.Handled = False
        Else
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                'TextBox4に入力されたキーは無効にする
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        'TextBox5のキー入力時のイベント
        If e.KeyChar Like "[0-9]" Or _
            e.KeyChar Like "[A-Z]" Or _
            e.KeyChar Like "[a-z]" Or _
            e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            'TextBox5に入力されたキーは有効にする
            e.Handled = False
        Else
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                'TextBox5に入力されたキーは無効にする
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        'TextBox6のキー入力時のイベント
        If e.KeyChar Like "[0-9]" Or _
            e.KeyChar Like "[A-Z]" Or _
            e.KeyChar Like "[a-z]" Or _
            e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            'TextBox6に入力されたキーは有効にする
            e.Handled = False
        Else
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                'TextBox6に入力されたキーは無効にする
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        'TextBox7のキー入力時のイベント
        If e.KeyChar Like "[0-9]" Or _
            e.KeyChar Like "[A-Z]" Or _
            e.KeyChar Like "[a-z]" Or _
            e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            'TextBox7に入力されたキーは有効にする
            e.Handled = False
        Else
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                'TextBox7に入力されたキーは無効にする
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        'TextBox8のキー入力時のイベント
        If e.KeyChar Like "[0-9]" Or _
            e.KeyChar Like "[A-Z]" Or _
            e.KeyChar Like "[a-z]" Or _
            e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            'TextBox8に入力されたキーは有効にする
            e.Handled = False
        Else
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                'TextBox8に入力されたキーは無効にする
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        'TextBox9のキー入力時のイベント
        If e.KeyChar Like "[0-9]" Or _
            e.KeyChar Like "[A-Z]" Or _
            e.KeyChar Like "[a-z]" Or _
            e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            'TextBox9に入力されたキーは有効にする
            e.Handled = False
        Else
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                'TextBox9に入力されたキーは無効にする
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        'TextBox10のキー入力時のイベント
        If e.KeyChar Like "[0-9]" Or _
            e.KeyChar Like "[A-Z]" Or _
            e.KeyChar Like "[a-z]" Or _
            e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            'TextBox10に入力されたキーは有効にする
            e.Handled = False
        Else
            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                'TextBox10に入力されたキーは無効にする
                e.Handled = True
            End If
        End If
    End Sub
End Class
