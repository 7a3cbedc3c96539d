Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs a test on the UI thread in a new empty current folder, with the main form as the
''' program's default instance, and answers every dialog that opens meanwhile.
''' </summary>
Friend Class Ui
    Public Shared ReadOnly Stamp As New DateTime(2024, 3, 5, 10, 20, 30)
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "zes-test-" & Guid.NewGuid().ToString("N"))
    ''' <summary>The text of each message box, in order.</summary>
    Public ReadOnly Texts As New List(Of String)
    ''' <summary>The button pressed in each message box.</summary>
    Public Answer As DialogResult = DialogResult.Yes
    ''' <summary>Run once for each other modal form, after it has shown.</summary>
    Public OnForm As Action(Of Form)
    Private ReadOnly Seen As New List(Of Form)
    Private Failure As Exception
    Private WithEvents Clock As New Windows.Forms.Timer With {.Interval = 20}

    ''' <summary>
    ''' All tests share one UI thread, as the program has one: the framework posts every
    ''' BackgroundWorker event to the first thread that showed a form.
    ''' </summary>
    Private Shared ReadOnly Jobs As New Concurrent.BlockingCollection(Of Action)

    Shared Sub New()
        Dim worker As New Thread(Sub()
                                     For Each job As Action In Jobs.GetConsumingEnumerable()
                                         job()
                                     Next
                                 End Sub)
        worker.SetApartmentState(ApartmentState.STA)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Public Shared Sub Run(ByVal body As Action(Of Ui))
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        Jobs.Add(Sub()
                     Dim ui As New Ui()
                     Try
                         Directory.CreateDirectory(ui.Folder)
                         Environment.CurrentDirectory = ui.Folder
                         Global.ZipExtensionSelect.My.MyProject.Forms.ZipExtensionSelect = Nothing
                         ui.Clock.Start()
                         body(ui)
                         failure = ui.Failure
                         Environment.CurrentDirectory = Path.GetTempPath()
                         Directory.Delete(ui.Folder, True)
                     Catch ex As Exception
                         failure = ex
                     Finally
                         ui.Clock.Stop()
                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                             f.Dispose()
                         Next
                         done.Set()
                     End Try
                 End Sub)
        Assert.True(done.Wait(60000), "the test hung")
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public ReadOnly Property Main As Global.ZipExtensionSelect.ZipExtensionSelect
        Get
            Return Global.ZipExtensionSelect.My.MyProject.Forms.ZipExtensionSelect
        End Get
    End Property

    ''' <summary>Shows the main form, as the program's start does.</summary>
    Public Sub Start()
        Main.Show()
        Application.DoEvents()
    End Sub

    Public Sub WaitUntil(ByVal done As Func(Of Boolean))
        Dim limit As DateTime = DateTime.Now.AddSeconds(30)
        While Not done()
            Assert.True(DateTime.Now < limit, "timed out")
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Drops the given paths on a control.</summary>
    Public Shared Sub Drop(ByVal target As Control, ByVal ParamArray paths As String())
        Dim data As New DataObject(DataFormats.FileDrop, paths)
        Raise(target, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None))
    End Sub

    Public Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ''' <summary>Writes a zip whose entries are name and content pairs, all dated Stamp.</summary>
    Public Shared Sub MakeZip(ByVal zipPath As String, ByVal ParamArray entries As String())
        Using archive As ZipArchive = ZipFile.Open(zipPath, ZipArchiveMode.Create)
            For i As Integer = 0 To entries.Length - 1 Step 2
                Dim entry As ZipArchiveEntry = archive.CreateEntry(entries(i))
                entry.LastWriteTime = Stamp
                Using writer As New StreamWriter(entry.Open())
                    writer.Write(entries(i + 1))
                End Using
            Next
        End Using
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Seen.Contains(f) OrElse Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Seen.Add(f)
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
            ElseIf f.Modal Then
                Seen.Add(f)
                ' Posted, so that the dialogs this opens are answered by later ticks.
                f.BeginInvoke(Sub()
                                  Try
                                      OnForm(f)
                                  Catch ex As Exception
                                      Failure = ex
                                      f.Dispose()
                                  End Try
                              End Sub)
            End If
        Next
    End Sub
End Class
