' Lets the user drop zip files into a list, choose an extraction folder and start a run, keeping
' the folder and target extensions in an XML settings file. Load reads that file into the shared
' fields. Shown closes the form if Load set ApplicationError. Closing saves when the folder text
' changed. Button3 saves after the extension dialog when ExtensionEdit is nonzero. Button4 checks
' its preconditions before opening the progress form.
Imports System.IO
Imports System.Xml
Public Class ZipExtensionSelect
    ''' <summary>
    ''' Indexes 0 to 10 exist, but only 1 to 10 are reset and filled, each from the two-digit suffix
    ''' of a selectextension element name.
    ''' </summary>
    Public Shared selectextension(10) As String
    Public Shared TempFolderName As String
    Public Shared XmlFileName As String
    Public Shared decompressfolder As String
    ''' <summary>
    ''' Holds the index of the last selectextension element read, not a count of non-empty slots,
    ''' and Savexml writes slots 1 through this value.
    ''' </summary>
    Public Shared SelExtCount As Integer
    Public Shared ExtensionEdit As Integer
    ''' <summary>
    ''' 1 marks a failed Load (second instance or missing temp folder), and the Shown handler then
    ''' closes the form.
    ''' </summary>
    Public Shared ApplicationError As Integer

    Private Sub ZipExtensionSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'アプリケーションの多重起動をチェック
        ApplicationError = 0
        ' The returned list includes the current process, so a length above 1 means another
        ' process with the same name is running.
        If System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then
            MessageBox.Show("多重起動はできません")
            ApplicationError = 1
            Exit Sub
        End If
        'グローバル変数を初期化
        TempFolderName = System.IO.Path.GetTempPath
        decompressfolder = ""
        For fcnt = 1 To 10
            selectextension(fcnt) = ""
        Next
        SelExtCount = 0
        If Directory.Exists(TempFolderName) Then
            'システムのtempフォルダがある場合の処理
            XmlFileName = "ZipExtensionSelect.xml"
            If System.IO.File.Exists(XmlFileName) = False Then
                'ZipExtensionSelect.xmlがない場合は新規に作成する
                Savexml()    'xmlを書く
            Else
                'ZipExtensionSelect.xmlがある場合はそのxmlから設定情報を読み込む
                Dim xr As XmlTextReader = New XmlTextReader(XmlFileName)
                ' With no resolver, the reader does not fetch external resources referenced by the
                ' file.
                xr.XmlResolver = Nothing
                Dim ItemName As String = ""
                ' A malformed file ends the loop through the XmlException catch, keeping any
                ' values read before the error.
                Try
                    While (xr.Read())
                        Select Case xr.NodeType
                            Case XmlNodeType.Element
                                ' The latest start tag name is remembered so the text node that
                                ' follows is assigned to that element.
                                ItemName = xr.Name
                            Case XmlNodeType.Text
                                Select Case ItemName
                                    Case Is = "decompressfolder"
                                        decompressfolder = xr.Value   'zip解凍先フォルダ名を読み込む
                                    Case Else
                                        If Strings.Left(ItemName, 15) = "selectextension" Then
                                            ' The last two characters give the slot, e.g.
                                            ' "selectextension03" gives "03", so CInt yields 3 and
                                            ' fills selectextension(3).
                                            Dim ExtCount As Integer = CInt(Strings.Right(ItemName, 2))
                                            selectextension(ExtCount) = xr.Value  'zip解凍対象の拡張子
                                            SelExtCount = ExtCount       '拡張子欄の最大数
                                        End If

                                End Select
                            Case XmlNodeType.EndElement
                            Case XmlNodeType.CDATA
                            Case XmlNodeType.ProcessingInstruction
                            Case XmlNodeType.Comment
                            Case XmlNodeType.XmlDeclaration
                        End Select
                    End While
                Catch ex As XmlException
                    '何もしないでそのまま処理を継続
                Finally
                    xr.Close()
                End Try
            End If
            '横スクロールバーを有効にする
            ListBox1.HorizontalScrollbar = True
            '配列から読み込んだ設定を表示する
            TextBox1.Text = decompressfolder
        Else
            'システムのtempフォルダがない場合の処理
            MsgBox("Windowsのテンポラリフォルダ：" + TempFolderName + "が存在しません")
            ApplicationError = 1
            Exit Sub
        End If
    End Sub

    Private Sub ZipExtensionSelect_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If ApplicationError = 1 Then
            Me.Close()
        End If
    End Sub

    Private Sub ZipExtensionSelect_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '終了時に変更があれば確認する
        If TextBox1.Text <> decompressfolder Then
            ' Only the folder text is compared here, and extension edits are saved through
            ' Button3. Answering No leaves decompressfolder unchanged, so the edited text is not
            ' persisted.
            If MessageBox.Show("拡張子の変更を保存しますか？", "保存の確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                decompressfolder = TextBox1.Text
                Savexml()    'xmlを書く
            End If
        End If

    End Sub

    Public Sub Savexml()
        Dim settings As New XmlWriterSettings()
        settings.Indent = True               'インデントする
        settings.IndentChars = ("    ")     'インデントする文字列

        'XmlWriterの作成
        Using writer As XmlWriter = XmlWriter.Create(XmlFileName, settings)
            'ルート要素の開始タグを書き込む
            writer.WriteStartElement("ZipExtensionSelectitems")
            ' An empty folder is left out, and Load then keeps decompressfolder as "" because no
            ' such element exists.
            If decompressfolder <> "" Then
                writer.WriteElementString("decompressfolder", decompressfolder)
            End If
            If SelExtCount <> 0 Then
                For irow As Integer = 1 To SelExtCount
                    ' Padding keeps names two digits wide to match Load's parse, e.g. irow 3 gives
                    ' "03" and irow 10 gives "010" trimmed to "10".
                    writer.WriteElementString("selectextension" + Strings.Right("0" + CStr(irow), 2), selectextension(irow))
                Next
            End If
            'ルート要素の終了タグを書き込む
            writer.WriteEndElement()
            'XmlWriterの内容を書き出す
            writer.Flush()
        End Using
    End Sub

    Private Sub ListBox1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ListBox1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop
        Dim Filename() As String
        Dim ff As Integer

        Filename = CType(e.Data.GetData("FileDrop", False), String())
        For ff = 0 To Filename.Length - 1
            ' A path must be longer than ".zip" itself, and the extension test is
            ' case-insensitive, so "A.ZIP" is added. Duplicate paths are not filtered.
            If Len(Filename(ff)) > 4 Then
                If LCase(Strings.Right(Filename(ff), 4)) = ".zip" Then
                    ListBox1.Items.Add(Filename(ff))
                End If
            End If
        Next
    End Sub

    Private Sub TextBox1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragEnter
        '解凍先のドラッグ開始時にはファイルコピーを行うように設定する
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Other drop data leaves the effect at its default, so the drop is refused.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Only the first dropped path is taken and it is not checked here, and Button4 later rejects
    ''' text that is not an existing folder.
    ''' </summary>
    Private Sub TextBox1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragDrop
        '解凍先のドロップ時にドロップされたフォルダ名を転記
        TextBox1.Text = e.Data.GetData(DataFormats.FileDrop)(0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Removing from the last index down keeps the remaining indexes valid during the loop.
        If ListBox1.Items.Count <> 0 Then
            'listbox1の全データを消す
            For ilist = ListBox1.Items.Count - 1 To 0 Step -1
                ListBox1.Items.RemoveAt(ilist)
            Next
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListBox1.SelectedItems.Count = 0 Then
            ' 選択アイテムがない
        Else
            'リストの選択行を消す
            Dim SelectRow As Integer
            ' SelectedIndex is the first selected item, so one item is removed per click even when
            ' several are selected.
            SelectRow = ListBox1.SelectedIndex
            ListBox1.Items.RemoveAt(SelectRow)
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        '拡張子選択画面を表示する
        ExtensionEdit = 0
        ' ExtensionEdit is reset just before the dialog, so a nonzero value afterwards reflects
        ' only this dialog session.
        Dim formins As New ExtensionSelectEntry
        formins.ShowDialog(Me)
        If ExtensionEdit <> 0 Then
            Savexml()   'xmlを書く
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If SelExtCount = 0 Then
            'zip解凍したい拡張子が設定されていない場合処理を中止
            MsgBox("解凍の対象となる拡張子が設定されていません")
            Exit Sub
        End If
        If ListBox1.Items.Count = 0 Then
            '解凍したいzipファイルがない場合処理を中止
            MsgBox("解凍するzipファイルを指定してください")
            Exit Sub
        End If
        ' An empty folder box passes validation, and only non-empty text must name an existing
        ' directory.
        If TextBox1.Text <> "" Then
            If Directory.Exists(TextBox1.Text) = False Then
                'TextBox1に入力された解凍先フォルダがフォルダでないかフォルダそのものが無い場合処理を中止
                MsgBox("解凍先：" + TextBox1.Text + "はフォルダでないか存在しません")
                Exit Sub
            End If
        End If
        ' The progress form runs modally only after at least one extension slot and one zip file
        ' are confirmed.
        Dim formins As New ZipExtensionSelectProgressBar
        formins.ShowDialog(Me)
    End Sub
End Class
