''' <summary>
''' Drives the main form through its handlers and checks that its settings stay tied to the right
''' file row. The ini file in the working directory is rewritten before Main is first read, because
''' the form opens lazily and reads the ini then; the Finally block restores the ini either way.
''' Dropped paths need not exist on disk, and a .txt is refused. Each row keeps its own AudioInfo in
''' the private files list, which matches the rows through invert and remove. A setting goes only to
''' the selected row, and selecting another row reloads its values into the controls.
''' </summary>
Public Class FormTests
    Inherits ConverterTestBase

    <Fact>
    Public Sub IniValuesReachANewlyAddedFile()
        Dim shipped As String = File.ReadAllText("SkyrimAudioConverter.ini")
        Try
            ' AudioRate=3 is out of range and leaves the 2 before it.
            File.WriteAllText("SkyrimAudioConverter.ini", "baseLang=PL" & vbLf & "Channels=1" & vbLf & "AudioRate=2" & vbLf &
                              "AudioRate=3" & vbLf & "Bitrate=6" & vbLf & "xwmBitrate=5" & vbLf & "KeepLip=1" & vbLf)
            Assert.Equal("Dodaj plik(i)", Main.btnAddFiles.Text)
            ' This row is added after the ini was read, so its channel count of 1 shows the ini
            ' values reach new files.
            Drop(WorkFile("voice.fuz"))
        Finally
            File.WriteAllText("SkyrimAudioConverter.ini", shipped)
        End Try
        Assert.Equal({2, 6, 5}, {Main.cmbAudioRate.SelectedIndex, Main.cmbBitRate.SelectedIndex, Main.cmbXWMBitrate.SelectedIndex})
        Assert.True(Main.rbChannelOne.Checked)
        Assert.True(Main.chkKeepLipFile.Checked)
        Assert.Equal(1, Files()(0).Channels)
    End Sub

    <Fact>
    Public Sub FlagsSwitchTheTexts()
        ' Adding a row first lets the test check that the flags also rewrite each row's status
        ' text.
        Drop(WorkFile("a.mp3"))
        CallHandler("picLangPL_Click", Main.picLangPL, EventArgs.Empty)
        Assert.Equal({"Dodaj plik(i)", "Nazwa pliku", "przepływność pliku xwm/fuz", "Bezczynny"},
                     {Main.btnAddFiles.Text, Main.colFileName.Text, Main.gpXWMBitRate.Text, Main.lstFiles.Items(0).SubItems(1).Text})
        Assert.StartsWith("Skyrim Audio Converter v. 1.0,", Main.Text)
        CallHandler("picLangENG_Click", Main.picLangENG, EventArgs.Empty)
        Assert.Equal({"Add file(s)", "Filename", "xwm/fuz file bitrate", "Idle"},
                     {Main.btnAddFiles.Text, Main.colFileName.Text, Main.gpXWMBitRate.Text, Main.lstFiles.Items(0).SubItems(1).Text})
        Assert.Equal("Skyrim Audio Converter v. 1.0 by DaltaNor", Main.Text)
    End Sub

    <Fact>
    Public Sub DropInvertAndRemoveKeepTheSettingsInStep()
        Drop(WorkFile("a.xwm"), WorkFile("notes.txt"), WorkFile("b.mp3"), WorkFile("c.fuz"), WorkFile("d.wav"))
        Assert.Equal(4, Main.lstFiles.Items.Count)
        For i As Integer = 0 To 3
            ' Tagging each row's Bitrate with its index shows which settings survive the removal.
            Files()(i).Bitrate = i
        Next
        Main.lstFiles.Items(1).Checked = False
        Main.lstFiles.Items(3).Checked = False
        Main.btnInvertSelection.PerformClick()
        ' Dropped rows start checked: unchecking rows 1 and 3 and then inverting leaves only b.mp3
        ' and d.wav checked, so Remove deletes those two.
        Main.btnRemoveFiles.PerformClick()
        Assert.Equal({WorkFile("a.xwm"), WorkFile("c.fuz")}, Main.lstFiles.Items.Cast(Of ListViewItem).Select(Function(r) r.Text))
        Assert.Equal({WorkFile("a.xwm"), WorkFile("c.fuz")}, Files().Select(Function(f) f.File))
        Assert.Equal({0, 2}, Files().Select(Function(f) f.Bitrate))
        ' With the selected row removed, no row is selected and a changed setting goes to none.
        Main.lstFiles.Items(0).Checked = True
        Main.btnRemoveFiles.PerformClick()
        Main.cmbBitRate.SelectedIndex = 5
        Assert.Equal(2, Files().Single().Bitrate)
    End Sub

    <Fact>
    Public Sub ChangedSettingIsKeptForItsRow()
        Drop(WorkFile("a.xwm"), WorkFile("b.xwm"))
        Main.cmbAudioRate.SelectedIndex = 2
        Main.rbChannelOne.Checked = True
        Main.lstFiles.Items(1).Selected = True
        Application.DoEvents()
        ' The changes went to the first row, so selecting the second reloads its unchanged index 1
        ' and stereo.
        Assert.Equal(1, Main.cmbAudioRate.SelectedIndex)
        Assert.True(Main.rbChannelTwo.Checked)
        Main.lstFiles.Items(0).Selected = True
        Application.DoEvents()
        Assert.Equal(2, Main.cmbAudioRate.SelectedIndex)
        Assert.True(Main.rbChannelOne.Checked)
        Assert.Equal({2, 1}, Files().Select(Function(f) f.AudioRate))
    End Sub
End Class
