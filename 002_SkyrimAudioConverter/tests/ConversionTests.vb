''' <summary>Conversions as Convert selected joins them, through the tools in bin/ of the test output.</summary>
Public Class ConversionTests
    Inherits ConverterTestBase

    ''' <summary>
    ''' Probe returns one CSV line of codec, sample rate, channels and bit rate, such as
    ''' "wmav2,48000,2,48000", with csv=p=0 dropping the section name and Trim dropping ffprobe's
    ''' line break, so the tests can compare it as one string.
    ''' </summary>
    Private Shared Function Probe(ByVal file As String) As String
        Return Run("ffprobe", "-v error -show_entries stream=codec_name,sample_rate,channels,bit_rate -of csv=p=0 """ & file & """").Trim()
    End Function

    <Fact>
    Public Sub AudioGivesXwmBesideIt()
        Drop(MakeAudio("song.mp3"))
        ConvertChecked()
        ' With no setting changed, a dropped mp3 becomes an xwm holding WMA v2 at 48000 Hz,
        ' stereo, 48000 bit/s; the row then returns to Idle and its temp folder under the startup
        ' path is gone.
        Assert.Equal("wmav2,48000,2,48000", Probe(WorkFile("song.xwm")))
        Assert.Equal("Idle", Main.lstFiles.Items(0).SubItems(1).Text)
        Assert.False(Directory.Exists(TempFolderOf("song")))
    End Sub

    <Fact>
    Public Sub WavWithLipFileGivesFuz()
        Dim lip As Byte() = Text.Encoding.ASCII.GetBytes("LIPDATA")
        File.WriteAllBytes(WorkFile("tone.lip"), lip)
        Drop(MakeAudio("tone.wav"))
        ' The lip file is set on the row's AudioInfo directly, bypassing any picker.
        Files()(0).LipFile = WorkFile("tone.lip")
        Main.rbConvertToFuz.Checked = True
        ConvertChecked()
        Dim fuz As Byte() = File.ReadAllBytes(WorkFile("tone.fuz"))
        Assert.Equal("FUZE", Text.Encoding.ASCII.GetString(fuz, 0, 4))
        ' The .fuz layout is "FUZE", Int32 1, Int32 lip length, the lip bytes, then the xwm; with
        ' the 7-byte lip, the header fills bytes 0 to 11, the lip fills 12 to 18, and the RIFF
        ' audio starts at 19.
        Assert.Equal({1, lip.Length}, {BitConverter.ToInt32(fuz, 4), BitConverter.ToInt32(fuz, 8)})
        Assert.Equal(lip, fuz.Skip(12).Take(lip.Length))
        Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(fuz, 12 + lip.Length, 4))
        ' The xwm made on the way to the .fuz must not be left beside it.
        Assert.False(File.Exists(WorkFile("tone.xwm")))
    End Sub

    <Fact>
    Public Sub XwmGivesAudioAtTheChosenRateChannelsAndBitrate()
        ' The ffmpeg options write a WMA v2 stream in a RIFF container under the .xwm name.
        Drop(MakeAudio("music.xwm", "-c:a wmav2 -f wav"))
        Main.cmbAudioRate.SelectedIndex = 0
        Main.cmbBitRate.SelectedIndex = 2
        Main.rbChannelOne.Checked = True
        ConvertChecked()
        ' Index 0 of the rate box gives 44100 Hz and index 2 of the bit-rate box gives 64000
        ' bit/s, and an xwm input comes out as mp3.
        Assert.Equal("mp3,44100,1,64000", Probe(WorkFile("music.mp3")))
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub FuzGivesMp3AndKeepsTheLipOnlyWhenAsked(ByVal keepLip As Boolean)
        Dim xwm As Byte() = File.ReadAllBytes(MakeAudio("part.xwm", "-c:a wmav2 -f wav"))
        Dim lip As Byte() = Text.Encoding.ASCII.GetBytes("LIPDATA")
        File.WriteAllBytes(WorkFile("voice.fuz"), Text.Encoding.ASCII.GetBytes("FUZE").Concat(BitConverter.GetBytes(1)) _
                           .Concat(BitConverter.GetBytes(lip.Length)).Concat(lip).Concat(xwm).ToArray())
        Drop(WorkFile("voice.fuz"))
        Main.chkKeepLipFile.Checked = keepLip
        ConvertChecked()
        ' Only the codec, rate and channels are pinned here, because no bit rate was chosen.
        Assert.StartsWith("mp3,48000,2", Probe(WorkFile("voice.mp3")))
        Assert.Equal(keepLip, File.Exists(WorkFile("voice.lip")))
        Assert.False(File.Exists(WorkFile("voice.xwm")))
        Assert.False(Directory.Exists(TempFolderOf("voice")))
    End Sub

    <Fact>
    Public Sub InputThatIsNotAudioFailsItsStage()
        File.WriteAllText(WorkFile("notes.mp3"), "not audio")
        ' A damaged .fuz whose lip size is -1: the extractor fails and writes nothing.
        File.WriteAllBytes(WorkFile("broken.fuz"), Text.Encoding.ASCII.GetBytes("FUZE").Concat(BitConverter.GetBytes(1)) _
                           .Concat(BitConverter.GetBytes(-1)).ToArray())
        Drop(WorkFile("notes.mp3"), WorkFile("broken.fuz"))
        ConvertChecked()
        ' Statuses follow drop order: the text file fails at the ffmpeg stage, and the .fuz with
        ' lip size -1 fails at the fuzE stage.
        Assert.Equal({"ffmpeg failed", "fuzE failed"}, Main.lstFiles.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(1).Text))
        Assert.False(File.Exists(WorkFile("notes.xwm")) Or File.Exists(WorkFile("broken.mp3")))
        Assert.False(Directory.Exists(TempFolderOf("notes")) Or Directory.Exists(TempFolderOf("broken")))
    End Sub

    <Fact>
    Public Sub AudioToFuzWithoutLipFileIsCancelledThenConvertsAsXwm()
        Drop(MakeAudio("tone.wav"))
        Main.rbConvertToFuz.Checked = True
        ConvertChecked()
        ' Without a lip file the .fuz conversion stops before writing anything and reports it as
        ' an ffmpeg failure.
        Assert.Contains("Missing lip file!" & vbLf & "Conversion cancelled!", Main.rtbInfo.Text)
        Assert.Equal("ffmpeg failed", Main.lstFiles.Items(0).SubItems(1).Text)
        Assert.False(File.Exists(WorkFile("tone.fuz")) Or File.Exists(WorkFile("tone.xwm")))
        Main.rbConvertToXWM.Checked = True
        ' The row is still checked, and ConvertChecked blanks its failed status, so the retry as
        ' xwm is awaited afresh.
        ConvertChecked()
        Assert.True(File.Exists(WorkFile("tone.xwm")))
        Assert.False(File.Exists(WorkFile("tone.fuz")))
    End Sub

    <Fact>
    Public Sub CancelAllStopsEveryConversion()
        ' Each input is a named pipe that ffmpeg fills in real time, so the first stage lasts a minute.
        Dim writers As New List(Of Process)
        For Each name As String In {"first.mp3", "second.mp3"}
            Run("mkfifo", WorkFile(name))
            ' With -re, ffmpeg feeds the pipe at playback speed, so the converter's first read of
            ' it lasts the full 60 s.
            writers.Add(Process.Start("ffmpeg", String.Format("-v quiet -re -f lavfi -i sine=d=60 -y ""{0}""", WorkFile(name))))
            Drop(WorkFile(name))
        Next
        Try
            ' The button is clicked directly rather than through ConvertChecked, which would wait
            ' for the conversions to end.
            Main.btnConvert.PerformClick()
            ' Both temp .wav files must exist, so both converters are mid-stage when Cancel all is
            ' clicked.
            WaitFor(Function() File.Exists(Path.Combine(TempFolderOf("first"), "first.wav")) AndAlso
                        File.Exists(Path.Combine(TempFolderOf("second"), "second.wav")))
            ' As a slow Cancel would, each converter's cancel message waits until its reader has ended
            ' and dropped it from the list that Cancel all walks.
            Dim active As List(Of AudioConverter) = Field(Of List(Of AudioConverter))("activeConverters")
            ' The list is walked through a copy, because converters leave it as they end.
            For Each converter As AudioConverter In active.ToList()
                ' The 5000 ms bound keeps a converter that never leaves the list from hanging the
                ' test.
                AddHandler converter.Info, Sub(txt As String) Threading.SpinWait.SpinUntil(Function() Not active.Contains(converter), 5000)
            Next
            Main.btnCancelAll.PerformClick()
            WaitFor(Function() Main.lstFiles.Items.Cast(Of ListViewItem).All(Function(r) r.SubItems(1).Text = "ffmpeg failed"))
        Finally
            ' The writers are killed even if the test fails, so no ffmpeg outlives it.
            writers.ForEach(Sub(w) If Not w.HasExited Then w.Kill())
        End Try
        Assert.Contains("Conversion cancelled!", Main.rtbInfo.Text)
        Assert.False(Directory.Exists(TempFolderOf("first")) Or Directory.Exists(TempFolderOf("second")))
        Assert.False(File.Exists(WorkFile("first.xwm")) Or File.Exists(WorkFile("second.xwm")))
        ' Inverting unchecks the two cancelled rows, so only the new file is checked and
        ' converted, showing the form still works after Cancel all.
        Main.btnInvertSelection.PerformClick()
        Drop(MakeAudio("after.wav"))
        ConvertChecked()
        Assert.True(File.Exists(WorkFile("after.xwm")))
    End Sub
End Class
