''' <summary>
''' Looks up interface text for the current language and relabels the main form when the language
''' changes. Strings come from the project resources under the language code joined to the item
''' name. The file dialog filter is the exception: it is built in for PL and ENG.
''' </summary>
Public NotInheritable Class LangHandler
    Private Shared _lang As String = "ENG"
    Public Shared Sub SetLang(ByVal lang As String)
        ' An unchanged language exits early. The old "none" status is read before _lang changes so
        ' that rows showing it can still be found afterwards.
        If lang = _lang Then Exit Sub
        Dim oldNone As String = GetString("lstStatusNone")
        _lang = lang
        frmMain.colFileName.Text = GetString("ColFilename")
        frmMain.colFileStatus.Text = GetString("ColFilestatus")
        ' The formTitle text holds a {0} placeholder filled with the version resource.
        frmMain.Text = String.Format(GetString("formTitle"), My.Resources.MyVersion)
        frmMain.lblLanguage.Text = GetString("lblLanguage")
        frmMain.rbConvertFuzOut.Text = GetString("rbFuzOut")
        frmMain.rbConvertToFuz.Text = GetString("rbAudioFuz")
        frmMain.rbConvertToXWM.Text = GetString("rbAudioXwm")
        frmMain.rbConvertXWMOut.Text = GetString("rbXwmOut")
        frmMain.chkKeepLipFile.Text = GetString("chkKeepLipFile")
        frmMain.gpAudioRate.Text = GetString("gpAudioRate")
        frmMain.gpBitRate.Text = GetString("gpBitrate")
        frmMain.gpChannels.Text = GetString("gpChannels")
        frmMain.gpCodec.Text = GetString("gpCodec")
        frmMain.gpConvertType.Text = GetString("gpConvertType")
        frmMain.gpLipFile.Text = GetString("gpLipfile")
        frmMain.gpXWMBitRate.Text = GetString("xwmBitrate")
        frmMain.btnAddFiles.Text = GetString("btnAddFile")
        frmMain.btnConvert.Text = GetString("btnConvertSelected")
        frmMain.btnInvertSelection.Text = GetString("btnInvertSelection")
        frmMain.btnRemoveFiles.Text = GetString("btnRemoveSelected")
        frmMain.btnCancelAll.Text = GetString("btnCancelAll")

        ' Idle rows take the new language; a row's conversion status is kept as it was shown.
        For Each item As ListViewItem In frmMain.lstFiles.Items
            If item.SubItems(1).Text = oldNone Then item.SubItems(1).Text = GetString("lstStatusNone")
        Next
    End Sub

    ''' <summary>
    ''' For "ENG" and "btnAddFile" the key is "ENGbtnAddFile"; a missing key gives Nothing from
    ''' ResourceManager.GetString.
    ''' </summary>
    Public Shared Function GetString(ByVal item As String) As String
        ' Descriptions and patterns alternate between bars, as the file dialog Filter expects;
        ' other languages fall back to the resources.
        If item = "dialogConvertFilter" Then
            Select Case _lang
                Case "PL"
                    Return "Pliki audio Skyrim (xwm)|*.xwm|Pliki głosu Skyrim (fuz)|*.fuz|Audio Interchange File Format (aiff)|*.aiff|MPEG Layer 3 (mp3)|*.mp3|Free Lossless Audio Codec (FLAC)|*.flac|Pliki audio-wideo Windows (wav)|*.wav|Advanced Audio Coding (aac)|*.aac|Wszystkie wspierane|*.xwm;*.fuz;*.aiff;*.mp3;*.flac;*.wav;*.aac"
                Case "ENG"
                    Return "Skyrim audio file (xwm)|*.xwm|Skyrim voice file (fuz)|*.fuz|Audio Interchange File Format (aiff)|*.aiff|MPEG Layer 3 (mp3)|*.mp3|Free Lossless Audio Codec (FLAC)|*.flac|Windows audio-video (wav)|*.wav|Advanced Audio Coding (aac)|*.aac|All supported|*.xwm;*.fuz;*.aiff;*.mp3;*.flac;*.wav;*.aac"
            End Select
        End If
        Return My.Resources.ResourceManager.GetString(_lang & item)
    End Function
End Class
