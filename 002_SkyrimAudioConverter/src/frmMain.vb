''' <summary>
''' Lets the user collect audio, .xwm and .fuz files, set per-file conversion options and run one
''' AudioConverter per checked row. Each row of lstFiles and the entry at the same index in files
''' describe the same file, so every add and removal touches both lists at that index. Option
''' controls write into the selected file's AudioInfo through ActFile, and
''' lstFiles_SelectedIndexChanged loads those values back into the controls. Defaults come from
''' baseInfo, which ReadINI fills at load time and UpdateInfoForFile copies into each new file.
''' Converter events reach the controls through the Invoke-marshalled UpdateStatus, UpdateText and
''' UncheckItem, while activeConverters holds the running conversions.
''' </summary>
Public Class frmMain
#Region "Background and thread related stuff"
    Private Delegate Sub UpdateStatusDelegate(ByVal itm As ListViewItem, ByVal status As Integer, ByVal isGood As Boolean)
    Private Delegate Sub UpdateTextDelegate(ByVal txt As String)
    Private Delegate Sub UncheckItemDelegate(ByVal itm As ListViewItem)

    ''' <summary>
    ''' Appends one line to the log. Me.Invoke is synchronous, so a calling worker thread waits
    ''' until the text has been added on the UI thread.
    ''' </summary>
    Public Sub UpdateText(ByVal txt As String)
        If Me.InvokeRequired Then
            Me.Invoke(New UpdateTextDelegate(AddressOf UpdateText), txt)
        Else
            rtbInfo.AppendText(txt & Environment.NewLine)
        End If
    End Sub

    Public Sub UncheckItem(ByVal itm As ListViewItem)
        If Me.InvokeRequired Then
            Me.Invoke(New UncheckItemDelegate(AddressOf UncheckItem), itm)
        Else
            itm.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Turns a converter's stage code into the row's status text and logs it; isGood picks the
    ''' success or failure wording.
    ''' </summary>
    Public Sub UpdateStatus(ByVal itm As ListViewItem, ByVal status As Integer, ByVal isGood As Boolean)
        If Me.InvokeRequired Then
            ' Re-enters this method on the UI thread with the same arguments, since the list view
            ' must only be changed there.
            Me.Invoke(New UpdateStatusDelegate(AddressOf UpdateStatus), itm, status, isGood)
        Else
            ' Code 4 must be handled before stageNames is used: stageNames has indices 0 to 2 only,
            ' so stageNames(4) would throw.
            If status = 4 And isGood Then
                itm.SubItems(1).Text = LangHandler.GetString("lstStatusNone")
                ' Already on the UI thread here, so UncheckItem sets the box directly; an
                ' unchecked finished row is skipped by the next Convert click.
                UncheckItem(itm)
                Exit Sub
            End If
            Dim stageNames() As String = New String(2) {"ffmpeg", "xWMA", "fuzE"}
            If isGood Then
                ' The code picks the stage name, e.g. status 1 with isGood gives
                ' lstStatusConversionGood formatted with "xWMA".
                itm.SubItems(1).Text = String.Format(LangHandler.GetString("lstStatusConversionGood"), stageNames(status))
            Else
                itm.SubItems(1).Text = String.Format(LangHandler.GetString("lstStatusConversionBad"), stageNames(status))
            End If
            ' The status text just written is joined with the infoFile text and used as the format
            ' string, so the row's file path fills its placeholder before it goes to the log.
            Dim txt As String = String.Format(itm.SubItems(1).Text & LangHandler.GetString("infoFile"), itm.Text)
            UpdateText(txt)
        End If
    End Sub
#End Region
#Region "Member variables"
    ''' <summary>
    ''' One AudioInfo per list row, kept at the same index as its ListViewItem.
    ''' </summary>
    Private files As List(Of AudioConverter.AudioInfo)
    ''' <summary>
    ''' Non-empty while a batch runs. Language switching and new conversions are blocked until it
    ''' empties. Reader threads remove from it, so changes and copies are made under SyncLock.
    ''' </summary>
    Private activeConverters As List(Of AudioConverter)
    ''' <summary>
    ''' Default settings from the INI; each newly added file starts with a copy of them.
    ''' </summary>
    Private baseInfo As AudioConverter.AudioInfo
#End Region
#Region "Properties"
    ''' <summary>
    ''' Needs a selected row, or Item(0) throws, so callers check SelectedItems.Count first. Row 0
    ''' is selected when the first file is added.
    ''' </summary>
    Private ReadOnly Property CurFile() As Integer 'Current file
        Get
            Return lstFiles.SelectedItems.Item(0).Index
        End Get
    End Property
    ''' <summary>
    ''' Same selected-row rule as CurFile; it returns the settings object at that row's index, which
    ''' is correct only while files and lstFiles stay aligned.
    ''' </summary>
    Private ReadOnly Property ActFile() As AudioConverter.AudioInfo
        Get
            Return files(lstFiles.SelectedItems.Item(0).Index)
        End Get
    End Property

    ''' <summary>
    ''' Three tool paths under the bin folder, in the same order as the stage names 0 to 2 in
    ''' UpdateStatus.
    ''' </summary>
    Public ReadOnly Property Converters() As String()
        Get
            Dim arr(2) As String
            arr(0) = My.Computer.FileSystem.CombinePath(Application.StartupPath, "bin\ffmpeg.exe")
            arr(1) = My.Computer.FileSystem.CombinePath(Application.StartupPath, "bin\xWMAEncode.exe")
            arr(2) = My.Computer.FileSystem.CombinePath(Application.StartupPath, "bin\fuz_extractor.exe")
            Return arr
        End Get
    End Property
    Public ReadOnly Property ConvertersDebug() As String()
        Get
            Dim arr(2) As String
            arr(0) = "D:\ffmpeg.exe"
            arr(1) = "D:\xWMAEncode.exe"
            arr(2) = "D:\fuz_extractor.exe"
            Return arr
        End Get
    End Property

    Public ReadOnly Property ConvertersDir() As String
        Get
            Return My.Computer.FileSystem.CombinePath(Application.StartupPath, "bin")
        End Get
    End Property

    Public ReadOnly Property ConvertersDirDebug() As String
        Get
            Return "D:\"
        End Get
    End Property
#End Region
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Create base info using startup values selected by form controls (first combolist selection)
        cmbAudioRate.SelectedIndex = 0
        cmbBitRate.SelectedIndex = 0
        cmbXWMBitrate.SelectedIndex = 1
        cmbCodec.SelectedIndex = 1

        ' Runs before the dialog and title texts are read, so a baseLang=PL line in the INI
        ' already applies to them.
        ReadINI()

        chkKeepLipFile.Visible = False
        files = New List(Of AudioConverter.AudioInfo)
        activeConverters = New List(Of AudioConverter)
        lstFiles.MultiSelect = False
        lstFiles.FullRowSelect = True
        dlgGetFiles.Title = LangHandler.GetString("dialogConvertTitle")
        dlgGetFiles.Filter = LangHandler.GetString("dialogConvertFilter")
        ' FilterIndex is one-based, so this picks the eighth pair of the dialogConvertFilter list.
        dlgGetFiles.FilterIndex = 8
        Me.Text = String.Format(LangHandler.GetString("formTitle"), My.Resources.MyVersion)
    End Sub
    Private Sub lstFiles_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFiles.DragDrop
        Dim array() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Dim s As String
        For Each s In array
            Dim ext As String = System.IO.Path.GetExtension(s).ToLower
            ' The extension is lowercased first, so "Song.MP3" is accepted; any other extension is
            ' skipped without a message.
            If Not (ext = ".ogg" Or ext = ".wav" Or ext = ".mp3" Or ext = ".aiff" Or ext = ".flac" Or ext = ".aac" _
                    Or ext = ".xwm" Or ext = ".fuz") Then Continue For
            lstFiles.Items.Add(s)
            ' Sub-item 1 is the status column that UpdateStatus rewrites.
            lstFiles.Items.Item(lstFiles.Items.Count - 1).SubItems.Add(LangHandler.GetString("lstStatusNone"))
            lstFiles.Items.Item(lstFiles.Items.Count - 1).Checked = True
            ' The matching settings entry is added at the same index as the new row, then given
            ' the INI defaults.
            files.Add(New AudioConverter.AudioInfo(s))
            UpdateInfoForFile(files(files.Count - 1))
            ' Only the first added file gets selected, and only if nothing is selected yet; that
            ' selection loads its options into the controls.
            If lstFiles.SelectedIndices.Count = 0 Then lstFiles.Items.Item(0).Selected = True
        Next
    End Sub

    Private Sub lstFiles_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFiles.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lstFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFiles.SelectedIndexChanged
        ' The event also fires when the old row is deselected, leaving no selection for ActFile to
        ' read.
        If lstFiles.SelectedItems.Count = 0 Then Exit Sub
        ' Setting these controls raises their own change handlers, which write the same values
        ' back into ActFile.
        cmbXWMBitrate.SelectedIndex = ActFile.xwmBitrate
        ' Relies on the enum order in which the audio choices come at or below AudioFuz and input
        ' .xwm/.fuz types at or above XwmAudio.
        If ActFile.Type >= AudioConverter.AudioConvertType.XwmAudio Then
            rbConvertToFuz.Enabled = False
            rbConvertToXWM.Enabled = False
            If ActFile.Type = AudioConverter.AudioConvertType.XwmAudio Then
                rbConvertXWMOut.Checked = True
            Else
                rbConvertFuzOut.Checked = True
                chkKeepLipFile.Checked = ActFile.KeepLip
            End If
            cmbAudioRate.SelectedIndex = ActFile.AudioRate
            cmbBitRate.SelectedIndex = ActFile.Bitrate
            cmbCodec.SelectedIndex = ActFile.Codec
            If ActFile.Channels = 2 Then
                rbChannelTwo.Checked = True
            Else
                rbChannelOne.Checked = True
            End If
        Else
            ' The rate, bitrate, channel and codec groups are hidden for audio-to-xwm/fuz choices,
            ' so only the target and lip file are loaded here.
            rbConvertToFuz.Enabled = True
            rbConvertToXWM.Enabled = True
            If ActFile.Type = AudioConverter.AudioConvertType.AudioFuz Then
                txtLipFile.Text = ActFile.LipFile
                rbConvertToFuz.Checked = True
            Else
                rbConvertToXWM.Checked = True
            End If
        End If
    End Sub
    Private Sub ReadINI()
        ' Created before the file check, so every file still gets defaults when the INI is missing
        ' or bad.
        baseInfo = New AudioConverter.AudioInfo("base.mp3")
        If Not System.IO.File.Exists("SkyrimAudioConverter.ini") Then
            MessageBox.Show(LangHandler.GetString("infoNoINI"))
            Exit Sub
        End If
        ' Matches letters, "=", digits with no spaces, e.g. "AudioRate=1"; "AudioRate = 1" and
        ' "baseLang=PL" do not match.
        Dim INIPattern As String = "^([a-zA-Z]+)=(\d+)$"
        Try
            Using sr As System.IO.StreamReader = System.IO.File.OpenText("SkyrimAudioConverter.ini")
                Dim str As String
                While Not sr.EndOfStream
                    str = sr.ReadLine
                    If str = "baseLang=PL" Then LangHandler.SetLang("PL")
                    If System.Text.RegularExpressions.Regex.IsMatch(str, INIPattern) Then
                        Dim split() As String = str.Split(New Char() {"="c})
                        ' A digit run too long for Integer throws here; the Catch then shows
                        ' infoINIError and the rest of the file is not read, while values already
                        ' set stay.
                        Dim val As Integer = CType(split(1), Integer)
                        ' Keys are matched case-sensitively; unknown keys and out-of-range values
                        ' leave the earlier value unchanged.
                        Select Case split(0)
                            Case "Channels"
                                If val = 1 Then
                                    baseInfo.Channels = 1
                                ElseIf val = 2 Then
                                    baseInfo.Channels = 2
                                End If
                            Case "AudioRate"
                                ' The ranges are combo box indexes, as the file handlers store
                                ' SelectedIndex into these same fields.
                                If val >= 0 And val <= 2 Then baseInfo.AudioRate = val
                            Case "Bitrate"
                                If val >= 0 And val <= 6 Then baseInfo.Bitrate = val
                            Case "xwmBitrate"
                                If val >= 0 And val <= 5 Then baseInfo.xwmBitrate = val
                            Case "KeepLip"
                                If val = 0 Then
                                    baseInfo.KeepLip = False
                                ElseIf val = 1 Then
                                    baseInfo.KeepLip = True
                                End If
                        End Select
                    End If
                End While
            End Using
        Catch
            MessageBox.Show(LangHandler.GetString("infoINIError"))
        End Try
    End Sub
    ''' <summary>
    ''' Copies five defaults; Codec, Type and LipFile keep what the AudioInfo constructor gave them.
    ''' </summary>
    Private Sub UpdateInfoForFile(ByRef fileInfo As AudioConverter.AudioInfo)
        fileInfo.KeepLip = baseInfo.KeepLip
        fileInfo.AudioRate = baseInfo.AudioRate
        fileInfo.Bitrate = baseInfo.Bitrate
        fileInfo.Channels = baseInfo.Channels
        fileInfo.xwmBitrate = baseInfo.xwmBitrate
    End Sub
    Private Sub picLangPL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLangPL.Click
        ' Language changes are ignored while any conversion is still listed as running.
        If activeConverters.Count = 0 Then
            LangHandler.SetLang("PL")
        End If
    End Sub

    Private Sub picLangENG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLangENG.Click
        If activeConverters.Count = 0 Then
            LangHandler.SetLang("ENG")
        End If
    End Sub

    Private Sub btnAddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFiles.Click
        ' Texts are read again on each click so a language switch since load shows in the dialog.
        dlgGetFiles.Title = LangHandler.GetString("dialogConvertTitle")
        dlgGetFiles.Filter = LangHandler.GetString("dialogConvertFilter")
        If dlgGetFiles.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim s As String
            ' Unlike drag and drop, no extension check is made here; only the dialog's filter
            ' limits the choice.
            For Each s In dlgGetFiles.FileNames
                lstFiles.Items.Add(s)
                lstFiles.Items.Item(lstFiles.Items.Count - 1).SubItems.Add(LangHandler.GetString("lstStatusNone"))
                lstFiles.Items.Item(lstFiles.Items.Count - 1).Checked = True
                files.Add(New AudioConverter.AudioInfo(s))
                UpdateInfoForFile(files(files.Count - 1))
                If lstFiles.SelectedIndices.Count = 0 Then lstFiles.Items.Item(0).Selected = True
            Next
        End If
    End Sub
    ''' <summary>
    ''' Flips each row's checkbox, not its selection; checked rows are what Convert and Remove act
    ''' on.
    ''' </summary>
    Private Sub btnInvertSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvertSelection.Click
        Dim i As ListViewItem
        For Each i In lstFiles.Items
            i.Checked = Not i.Checked
        Next
    End Sub
    Private Sub btnRemoveFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFiles.Click
        Dim i As ListViewItem
        For Each i In lstFiles.CheckedItems
            ' Both removals use the same index so files and lstFiles stay aligned.
            files.RemoveAt(i.Index)
            lstFiles.Items.RemoveAt(i.Index)
        Next
    End Sub
    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        ' Nothing starts when the list is empty or a batch is still running.
        If lstFiles.Items.Count = 0 Or activeConverters.Count > 0 Then Exit Sub
        rtbInfo.Clear()
        Dim i As ListViewItem
        For Each i In lstFiles.CheckedItems
            Dim converter As New AudioConverter
            ' Declared inside the loop, so each handler below captures its own row and its own
            ' converter.
            Dim itm As ListViewItem = i
            ' Finished with code 4 marks the end of a file and drops its converter. Other codes
            ' report a finished stage and index stageNames in UpdateStatus.
            AddHandler converter.Finished, Sub(code As Integer)
                                               SyncLock activeConverters
                                                   If code = 4 Then activeConverters.Remove(converter)
                                               End SyncLock
                                               UpdateStatus(itm, code, True)
                                           End Sub
            AddHandler converter.Errored, Sub(code As Integer)
                                              SyncLock activeConverters
                                                  activeConverters.Remove(converter)
                                              End SyncLock
                                              UpdateStatus(itm, code, False)
                                          End Sub
            AddHandler converter.Info, Sub(txt As String) UpdateText(txt)
            ' Debug text from the converter is discarded.
            AddHandler converter.Debug, Sub(txt As String)
                                        End Sub
            ' Added before Convert, as a stage that fails or ends at once removes it again.
            SyncLock activeConverters
                activeConverters.Add(converter)
            End SyncLock
            ' Passes the settings entry at the row's index, relying on the two lists being
            ' aligned.
            converter.Convert(files(i.Index))
        Next
    End Sub
    Private Sub btnCancelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelAll.Click
        ' A copy is walked, as each cancelled reader removes its converter from activeConverters.
        Dim running As List(Of AudioConverter)
        SyncLock activeConverters
            running = activeConverters.ToList()
        End SyncLock
        ' Cancel is called after the lock is released, so handlers that take the lock on other
        ' threads are not held up by it.
        running.ForEach(Sub(conv) conv.Cancel())
    End Sub
    Private Sub cmbAudioRate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAudioRate.SelectedIndexChanged
        ' The combo handlers also fire at load and on deselection, when there is no row for
        ' ActFile to read.
        If lstFiles.SelectedItems.Count = 0 Then Exit Sub
        ' Stores the combo index, not a rate value; the INI uses the same index range 0 to 2.
        ActFile.AudioRate = cmbAudioRate.SelectedIndex
    End Sub
    Private Sub cmbBitRate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBitRate.SelectedIndexChanged
        If lstFiles.SelectedItems.Count = 0 Then Exit Sub
        ActFile.Bitrate = cmbBitRate.SelectedIndex
    End Sub
    Private Sub cmbXWMBitrate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbXWMBitrate.SelectedIndexChanged
        If lstFiles.SelectedItems.Count = 0 Then Exit Sub
        ActFile.xwmBitrate = cmbXWMBitrate.SelectedIndex
    End Sub
    ''' <summary>
    ''' One switch raises this for both buttons; the second call writes the same value again.
    ''' </summary>
    Private Sub rbChannelOneTwo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbChannelTwo.CheckedChanged, rbChannelOne.CheckedChanged
        If lstFiles.SelectedItems.Count = 0 Then Exit Sub
        ActFile.Channels = If(rbChannelTwo.Checked, 2, 1)
    End Sub
    Private Sub cmbCodec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCodec.SelectedIndexChanged
        If lstFiles.SelectedItems.Count = 0 Then Exit Sub
        ActFile.Codec = cmbCodec.SelectedIndex
    End Sub
    Private Sub chkKeepLipFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepLipFile.CheckedChanged
        If lstFiles.SelectedItems.Count = 0 Then Exit Sub
        ActFile.KeepLip = chkKeepLipFile.Checked
    End Sub
    Private Sub rbConvertXWMFuz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbConvertFuzOut.CheckedChanged, rbConvertXWMOut.CheckedChanged, rbConvertToFuz.CheckedChanged, rbConvertToXWM.CheckedChanged
        ' The rate, bitrate, channel and codec groups are hidden when audio goes to xwm or fuz,
        ' and shown for the .xwm/.fuz output choices.
        gpAudioRate.Visible = Not (rbConvertToXWM.Checked Or rbConvertToFuz.Checked)
        gpBitRate.Visible = Not (rbConvertToXWM.Checked Or rbConvertToFuz.Checked)
        gpChannels.Visible = Not (rbConvertToXWM.Checked Or rbConvertToFuz.Checked)
        gpCodec.Visible = Not (rbConvertToXWM.Checked Or rbConvertToFuz.Checked)
        gpLipFile.Visible = rbConvertToFuz.Checked
        ' An audio file's type follows the choice; .xwm and .fuz files keep their own.
        If lstFiles.SelectedItems.Count > 0 AndAlso ActFile.Type <= AudioConverter.AudioConvertType.AudioFuz Then
            ActFile.Type = If(rbConvertToFuz.Checked, AudioConverter.AudioConvertType.AudioFuz, AudioConverter.AudioConvertType.AudioXwm)
        End If
        ' Only the event raised by rbConvertFuzOut makes the keep-lip box visible; every other
        ' choice hides it.
        chkKeepLipFile.Visible = False
        If sender.Equals(rbConvertFuzOut) Then chkKeepLipFile.Visible = True
    End Sub

    Private Sub btnSelectLip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectLip.Click
        ' Needs a selected row, since the chosen lip file is stored on ActFile.
        If lstFiles.SelectedItems.Count = 0 Then Exit Sub
        Dim dlg As New OpenFileDialog
        dlg.Filter = LangHandler.GetString("LipFilter")
        dlg.CheckFileExists = True
        dlg.CheckPathExists = True
        dlg.AddExtension = True
        dlg.Multiselect = False
        dlg.Title = LangHandler.GetString("LipWindow")
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtLipFile.Text = dlg.FileName
            ActFile.LipFile = dlg.FileName
            ' Choosing a lip file sets the type to AudioFuz without changing which radio button is
            ' checked.
            ActFile.Type = AudioConverter.AudioConvertType.AudioFuz
        End If
    End Sub
End Class
