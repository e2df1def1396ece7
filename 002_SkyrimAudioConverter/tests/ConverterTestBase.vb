''' <summary>
''' Opens the converter's main form as the program does, through its default instance, under the X
''' display, and gives each test a folder of its own for the files that it makes.
''' </summary>
Public MustInherit Class ConverterTestBase
    Implements IDisposable

    Protected ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "sac-" & Guid.NewGuid().ToString("N"))
    Private opened As frmMain

    Public Sub New()
        Directory.CreateDirectory(Work)
    End Sub

    Protected ReadOnly Property Main As frmMain
        Get
            If opened Is Nothing Then
                opened = SkyrimAudioConverter.My.MyProject.Forms.frmMain
                opened.Show()
                Application.DoEvents()
            End If
            Return opened
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        If opened IsNot Nothing Then
            CallHandler("picLangENG_Click", Main.picLangENG, EventArgs.Empty)
            opened.Close()
        End If
        Directory.Delete(Work, True)
    End Sub

    Protected Function Field(Of T)(ByVal name As String) As T
        Return CType(GetType(frmMain).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Main), T)
    End Function

    Protected Function Files() As List(Of AudioConverter.AudioInfo)
        Return Field(Of List(Of AudioConverter.AudioInfo))("files")
    End Function

    Protected Sub CallHandler(ByVal name As String, ByVal sender As Object, ByVal e As EventArgs)
        GetType(frmMain).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {sender, e})
        Application.DoEvents()
    End Sub

    Protected Sub Drop(ByVal ParamArray paths() As String)
        Dim data As New DataObject(DataFormats.FileDrop, paths)
        CallHandler("lstFiles_DragDrop", Main.lstFiles, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    Protected Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim limit As Date = Date.Now.AddSeconds(60)
        Do Until condition() OrElse Date.Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(condition(), "timed out")
    End Sub

    ''' <summary>
    ''' Clicks Convert selected and waits until each checked row has ended or failed; their status is
    ''' blanked first, so that an earlier failure doesn't count.
    ''' </summary>
    Protected Sub ConvertChecked()
        Dim rows As List(Of ListViewItem) = Main.lstFiles.CheckedItems.Cast(Of ListViewItem).ToList()
        rows.ForEach(Sub(r) r.SubItems(1).Text = "")
        Main.btnConvert.PerformClick()
        WaitFor(Function() rows.All(Function(r) Not r.Checked OrElse r.SubItems(1).Text.EndsWith("failed")))
    End Sub

    Protected Function WorkFile(ByVal name As String) As String
        Return Path.Combine(Work, name)
    End Function

    Protected Function TempFolderOf(ByVal name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function

    ''' <summary>Runs a tool of this machine and returns what it printed.</summary>
    Protected Shared Function Run(ByVal tool As String, ByVal args As String) As String
        Dim start As New ProcessStartInfo(tool, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(start)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>Writes a short tone with ffmpeg; extra holds its output options.</summary>
    Protected Function MakeAudio(ByVal name As String, Optional ByVal extra As String = "") As String
        Run("ffmpeg", String.Format("-v error -y -f lavfi -i sine=d=2 {0} ""{1}""", extra, WorkFile(name)))
        Return WorkFile(name)
    End Function
End Class
