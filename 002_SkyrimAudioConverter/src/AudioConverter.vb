' Drives a chain of three external command-line tools to convert between common audio formats and
' the game's xwm and fuz files. AudioInfo carries one file's settings and picks its conversion
' direction from its extension. SetProcessArguments turns those settings into argument strings and
' a temp folder, and Convert launches the first stage. Each stage runs its process on a background
' reader thread and, on exit code 0, starts the next one. Encoding runs mpeg then xWMA (then fuz);
' decoding runs fuz then xWMA then mpeg, or xWMA then mpeg. CancelAll and the temp folder are
' shared by all stages, and every event is raised on a reader thread.
Imports System.IO
Public Class AudioConverter
    ''' <summary>
    ''' Per-file settings; the integer fields are indexes into the arrays in SetProcessArguments,
    ''' not raw values, so Bitrate 4 picks "128k", AudioRate 1 picks "48k" and xwmBitrate 1 picks
    ''' 48000.
    ''' </summary>
    Public Class AudioInfo
        Public Channels As Integer = 2 ' 1 mono 2 stereo
        Public File As String
        Public AudioRate As Integer = 1 ' 48kHz
        Public Bitrate As Integer = 4 ' 128k
        Public xwmBitrate As Integer = 1 ' 48000 bps
        Public Codec As Integer = -1 ' 1 mp3 2 flac 3 ogg 4 wav 5 aac 0 aiff
        Public LipFile As String
        Public Type As AudioConvertType = AudioConvertType.AudioXwm
        Public KeepLip As Boolean = False

        ''' <summary>
        ''' The extension decides Codec and Type together here; LipFile starts empty, which
        ''' SetProcessArguments rejects for fuz output.
        ''' </summary>
        Public Sub New(ByVal filename As String)
            File = filename
            GetCodecOrType()
            LipFile = ""
        End Sub

        ''' <summary>
        ''' Unknown extensions leave Codec at -1 and Type at AudioXwm. For xwm and fuz input Codec 1
        ''' makes mp3 the default output; for audio input Codec only records the source format,
        ''' since the encode paths never read it.
        ''' </summary>
        Private Sub GetCodecOrType()
            Dim fileExt As String = GetExt(File)
            Select Case fileExt
                Case ".aiff"
                    Codec = 0
                Case ".mp3"
                    Codec = 1
                Case ".flac"
                    Codec = 2
                Case ".ogg"
                    Codec = 3
                Case ".wav"
                    Codec = 4
                Case ".aac"
                    Codec = 5
                Case ".xwm"
                    Type = AudioConvertType.XwmAudio
                    Codec = 1
                Case ".fuz"
                    Type = AudioConvertType.FuzAudio
                    Codec = 1
            End Select
        End Sub
    End Class
    ''' <summary>
    ''' Values 0 and 1 must stay the audio-source types; code compares Type &lt;= AudioFuz.
    ''' </summary>
    Public Enum AudioConvertType As Integer
        AudioXwm = 0 '.mp3/aiff/flac/ogg/wav/aac -> .xwm
        AudioFuz = 1 '.mp3/aiff/flac/ogg/wav/aac -> .fuz
        XwmAudio = 2
        FuzAudio = 3
    End Enum
    Public Event Finished(ByVal code As Integer) '0 = mpeg  1 = xwma  2=fonixDATA  4= all
    Public Event Errored(ByVal code As Integer) '0 = mpeg  1 = xwma  2=fonixDATA
    Public Event Info(ByVal txt As String)
    Public Event Debug(ByVal txt As String)
    ''' <summary>
    ''' Returns the text from the last dot on, lowercased, so "Voice.MP3" gives ".mp3"; a name with
    ''' no dot makes LastIndexOf return -1 and Substring throw.
    ''' </summary>
    Public Shared Function GetExt(ByVal inFile As String) As String
        Return inFile.Substring(inFile.LastIndexOf("."c)).ToLower
    End Function
    ''' <summary>
    ''' Keeps the full path and drops only the extension: "C:\a\voice.fuz" gives "C:\a\voice"; the
    ''' same no-dot rule as GetExt applies.
    ''' </summary>
    Public Shared Function GetFileWithoutExt(ByVal inFile As String) As String
        Return inFile.Substring(0, inFile.LastIndexOf("."c))
    End Function
    Public Shared Function GetFileName(ByVal inFile As String) As String
        ' Cuts at the last backslash or slash; with neither the whole string is returned.
        Return inFile.Substring(inFile.LastIndexOfAny({"\"c, "/"c}) + 1)
    End Function

    ''' <summary>
    ''' Settings of the run in progress; the reader threads read Type and KeepLip from it to choose
    ''' what follows their stage.
    ''' </summary>
    Private FileInfo As AudioInfo
    ''' <summary>
    ''' Set by Cancel and checked by each reader between characters; Convert clears it so a new run
    ''' starts uncancelled.
    ''' </summary>
    Private CancelAll As Boolean = False
    ''' <summary>
    ''' Each tool has one Process object reused for every run; only its Arguments change, set by
    ''' SetProcessArguments.
    ''' </summary>
    Private mpeg As New Process
    Private mpegThread As Threading.Thread
    Private xWMA As New Process
    Private xWMAThread As Threading.Thread
    Private fuz As New Process
    Private fuzThread As Threading.Thread
    ''' <summary>
    ''' Per-file temp folder under the application folder, named after the input file without
    ''' extension, holding the intermediate wav and xwm.
    ''' </summary>
    Private trashDir As String

    ''' <summary>
    ''' Files the fuz extractor leaves beside the input and their targets in trashDir: index 0 lip
    ''' source, 1 lip target, 2 xwm source, 3 xwm target. Only the FuzAudio branch sets element 0,
    ''' and fuzReader uses that as its signal to move files.
    ''' </summary>
    Private fuzExtractedTrash(3) As String

    ''' <summary>
    ''' Redirecting output, which the readers need, requires UseShellExecute False; the tool paths
    ''' come from frmMain.Converters in the order mpeg, xWMA, fuz.
    ''' </summary>
    Public Sub New()
        mpeg.StartInfo.RedirectStandardOutput = True
        mpeg.StartInfo.RedirectStandardError = True
        mpeg.StartInfo.UseShellExecute = False
        mpeg.StartInfo.CreateNoWindow = True
        mpeg.StartInfo.FileName = frmMain.Converters(0)
        mpeg.StartInfo.WorkingDirectory = frmMain.ConvertersDir

        xWMA.StartInfo.RedirectStandardOutput = True
        xWMA.StartInfo.RedirectStandardError = True
        xWMA.StartInfo.UseShellExecute = False
        xWMA.StartInfo.CreateNoWindow = True
        xWMA.StartInfo.FileName = frmMain.Converters(1)
        xWMA.StartInfo.WorkingDirectory = frmMain.ConvertersDir

        fuz.StartInfo.RedirectStandardOutput = True
        fuz.StartInfo.RedirectStandardError = True
        fuz.StartInfo.UseShellExecute = False
        fuz.StartInfo.CreateNoWindow = True
        fuz.StartInfo.FileName = frmMain.Converters(2)
        fuz.StartInfo.WorkingDirectory = frmMain.ConvertersDir
    End Sub
    Protected Overloads Sub Dispose(ByVal disposing As Boolean)
        Try
            ClearGarbage()
            xWMAThread.Abort()
            xWMA.Kill()
            fuzThread.Abort()
            fuz.Kill()
            mpegThread.Abort()
            mpeg.Kill()
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Builds every argument string for one file before any stage runs. For "C:\a\voice.fuz",
    ''' AudioName is "C:\a\voice", fileName is "voice" and trashDir is "&lt;startup
    ''' folder&gt;\voice". Encode paths return early; decode paths fall through to build the final
    ''' mpeg command from rate, channels, bitrate and codec.
    ''' </summary>
    Public Sub SetProcessArguments(ByVal args As AudioInfo)
        FileInfo = args
        Dim audioRate() As String
        Dim bitrate() As String
        Dim mpegArguments As String
        Dim AudioName As String = GetFileWithoutExt(args.File)
        Dim fileName As String = GetFileName(AudioName)
        ' The separator test avoids a doubled backslash when the startup path already ends with
        ' one.
        trashDir = Application.StartupPath & _
                     If(Application.StartupPath.EndsWith("\"), "", "\") & fileName
        IO.Directory.CreateDirectory(trashDir)
        Dim xwmBitrates As Integer() = {32000, 48000, 64000, 96000, 160000, 192000}
        ' An index outside 0 to 5 throws IndexOutOfRangeException here, before any process starts.
        Dim xwmBitrate As Integer = xwmBitrates(args.xwmBitrate)
        If args.Type <= AudioConvertType.AudioFuz Then
            ' The first encode stage always writes a 48 kHz stereo wav into trashDir, whatever the
            ' AudioInfo settings, as the wav that the xWMA stage reads next.
            mpeg.StartInfo.Arguments = String.Format("-i ""{0}"" -y -ar 48k -ac 2 -ab 192k ""{2}\{1}.wav""", _
                                                     args.File, fileName, trashDir)
            If args.Type = AudioConvertType.AudioFuz Then
                ' For fuz output the xwm stays in trashDir, and fuz packs it with the lip file
                ' into AudioName.fuz beside the source.
                xWMA.StartInfo.Arguments = String.Format("-b {0} ""{2}\{1}.wav"" ""{2}\{1}.xwm""", _
                                                         xwmBitrate.ToString, fileName, _
                                                         trashDir)
                fuz.StartInfo.Arguments = String.Format("-c ""{0}.fuz"" ""{1}"" ""{3}\{2}.xwm""", _
                                                         AudioName, args.LipFile, fileName, _
                                                         trashDir)
                ' The check runs after the arguments are set; Cancel sets CancelAll, so the mpeg
                ' stage that Convert still starts stops at its first check and raises Errored(0).
                If args.LipFile = "" Then
                    RaiseEvent Info("Missing lip file!")
                    Cancel()
                    Exit Sub
                End If

            Else
                ' For xwm output the result goes straight beside the source as AudioName.xwm.
                xWMA.StartInfo.Arguments = String.Format("-b {0} ""{2}\{1}.wav"" ""{3}.xwm""", _
                                                         xwmBitrate.ToString, fileName, trashDir, AudioName)
            End If
            Exit Sub
        End If
        If args.Type = AudioConvertType.FuzAudio Then
            ' -e extracts beside the input; fuzReader then moves the xwm and lip into trashDir,
            ' where xWMA reads the xwm.
            fuz.StartInfo.Arguments = String.Format("-e ""{0}""", args.File)
            fuzExtractedTrash(0) = String.Format("{0}.lip", AudioName)
            fuzExtractedTrash(1) = Path.Combine(trashDir, fileName & ".lip")
            Dim tmpfile = Path.Combine(trashDir, fileName & ".xwm")
            fuzExtractedTrash(2) = String.Format("{0}.xwm", AudioName)
            fuzExtractedTrash(3) = tmpfile
            xWMA.StartInfo.Arguments = String.Format("-b {0} ""{1}"" ""{3}\{2}.wav""", _
                                                     xwmBitrate.ToString, tmpfile, fileName, trashDir)
        Else
            ' AudioName plus ".xwm" rebuilds the input path, since XwmAudio is only chosen for
            ' that extension.
            xWMA.StartInfo.Arguments = String.Format("-b {0} ""{1}.xwm"" ""{3}\{2}.wav""", _
                                                     xwmBitrate.ToString, _
                                                     AudioName, fileName, trashDir)
        End If
        ' With default settings this builds: -i "<trash>\voice.wav" -y -ar 48k -ac 2 -ab 128k
        ' "C:\a\voice.mp3".
        mpegArguments = ""
        mpegArguments &= String.Format("-i ""{1}\{0}.wav"" -y ", fileName, trashDir)
        audioRate = {"44.1k", "48k", "96k"}
        mpegArguments &= String.Format("-ar {0} ", audioRate(args.AudioRate))
        ' Any Channels value other than 2 gives mono.
        mpegArguments &= String.Format("-ac {0} ", If(args.Channels = 2, "2", "1"))
        bitrate = {"32k", "48k", "64k", "96k", "128k", "192k", "256k"}
        mpegArguments &= String.Format("-ab {0} ", bitrate(args.Bitrate))
        ' The output keeps the input's folder and base name with the codec's extension.
        Select Case args.Codec
            Case 0
                AudioName &= ".aiff"
            Case 1
                AudioName &= ".mp3"
            Case 2
                AudioName &= ".flac"
            Case 3
                AudioName &= ".ogg"
            Case 4
                AudioName &= ".wav"
            Case Else
                AudioName = args.File
        End Select
        mpegArguments &= """" & AudioName & """"
        mpeg.StartInfo.Arguments = mpegArguments
    End Sub

    ''' <summary>
    ''' Starts only the first stage and returns at once; the rest run on reader threads, and the
    ''' outcome is known only through Finished(4) or Errored.
    ''' </summary>
    Public Sub Convert(ByVal args As AudioInfo)
        CancelAll = False
        FileInfo = args
        SetProcessArguments(args)
        Select Case args.Type
            Case AudioConvertType.AudioFuz
                StartMpeg()
            Case AudioConvertType.AudioXwm
                StartMpeg()
            Case AudioConvertType.FuzAudio
                StartFuz()
            Case AudioConvertType.XwmAudio
                StartxWMA()
        End Select
    End Sub
    ''' <summary>
    ''' A failure to create or start the thread cancels the run and raises that stage's Errored
    ''' code; errors inside the thread are not caught here.
    ''' </summary>
    Private Sub StartMpeg()
        Try
            mpegThread = New Threading.Thread(AddressOf MpegReader)
            mpegThread.IsBackground = True
            mpegThread.Name = "MpegOutputReader"
            mpegThread.Start()
        Catch ex As Exception
            Cancel()
            RaiseEvent Errored(0)
        End Try
    End Sub
    Private Sub StartxWMA()
        Try
            xWMAThread = New Threading.Thread(AddressOf xWMAReader)
            xWMAThread.IsBackground = True
            xWMAThread.Name = "xWMAOutputReader"
            xWMAThread.Start()
        Catch ex As Exception
            Cancel()
            RaiseEvent Errored(1)
        End Try
    End Sub
    Private Sub StartFuz()
        Try
            fuzThread = New Threading.Thread(AddressOf fuzReader)
            fuzThread.IsBackground = True
            fuzThread.Name = "fuzOutputReader"
            fuzThread.Start()
        Catch ex As Exception
            Cancel()
            RaiseEvent Errored(2)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the fuz tool on this thread and drains its standard error one character at a time, so a
    ''' cancel is noticed between characters; the text is kept for the Debug event.
    ''' </summary>
    Private Sub fuzReader()
        Dim inputLine As New Text.StringBuilder
        fuz.Start()
        Do Until fuz.StandardError.EndOfStream Or CancelAll
            inputLine.Append(Char.ConvertFromUtf32(fuz.StandardError.Read))
        Loop
        If CancelAll Then
            RaiseEvent Errored(2)
            KillRunning(fuz)
            Exit Sub
        End If
        fuz.WaitForExit()
        ' The extracted files exist only when the tool ended with 0; otherwise the exit code below
        ' reports the failure. File.Move throws when the destination exists, so the deletes come
        ' first; File.Delete does nothing when the file is missing.
        If fuz.ExitCode = 0 AndAlso fuzExtractedTrash(0) IsNot Nothing Then
            File.Delete(fuzExtractedTrash(1))
            File.Delete(fuzExtractedTrash(3))
            File.Move(fuzExtractedTrash(2), fuzExtractedTrash(3))
            If Not FileInfo.KeepLip Then
                File.Move(fuzExtractedTrash(0), fuzExtractedTrash(1))
            Else
                File.Copy(fuzExtractedTrash(0), fuzExtractedTrash(1), True)
            End If
            fuzExtractedTrash = New String(3) {}
        End If
        ' Finished(2) reports this stage; for FuzAudio the xWMA decode follows, while for AudioFuz
        ' fuz is the last stage.
        Select Case fuz.ExitCode
            Case 0
                RaiseEvent Finished(2)
                If FileInfo.Type = AudioConvertType.FuzAudio Then
                    StartxWMA()
                Else : ClearGarbage()
                    RaiseEvent Finished(4)
                End If
            Case Else
                RaiseEvent Errored(2)
                Cancel()
        End Select
        RaiseEvent Debug(inputLine.ToString())
    End Sub
    ''' <summary>
    ''' Same pattern as fuzReader, but collects standard output.
    ''' </summary>
    Private Sub xWMAReader()
        Dim inputLine As New Text.StringBuilder
        xWMA.Start()
        Do Until xWMA.StandardOutput.EndOfStream Or CancelAll
            inputLine.Append(Char.ConvertFromUtf32(xWMA.StandardOutput.Read))
        Loop
        If CancelAll Then
            RaiseEvent Errored(1)
            KillRunning(xWMA)
            Exit Sub
        End If
        xWMA.WaitForExit()
        Select Case xWMA.ExitCode
            Case 0
                ' The tool can exit with 0 after a failure, so its output is also searched for
                ' known error messages.
                If inputLine.ToString.Contains("ERROR: Must specify input and output") Or _
                    inputLine.ToString.Contains("ERROR: Input file type") Or _
                    inputLine.ToString.Contains("ERROR_FILE_NOT_FOUND") Then
                    RaiseEvent Info(LangHandler.GetString("xwmBadParams"))
                    RaiseEvent Debug(inputLine.ToString())
                    RaiseEvent Errored(1)
                    Exit Sub
                End If
                RaiseEvent Finished(1)
                ' Decode paths go on to mpeg, AudioFuz goes on to fuz, and AudioXwm ends here.
                If FileInfo.Type = AudioConvertType.XwmAudio Or FileInfo.Type = AudioConvertType.FuzAudio Then
                    StartMpeg()
                ElseIf FileInfo.Type = AudioConvertType.AudioFuz Then
                    StartFuz()
                Else : ClearGarbage()
                    RaiseEvent Finished(4)
                End If
            Case Else
                RaiseEvent Errored(1)
                Cancel()
        End Select
        RaiseEvent Debug(inputLine.ToString())
    End Sub
    Private Sub MpegReader()
        Dim inputLine As New Text.StringBuilder
        mpeg.Start()
        ' The first eleven lines of standard error are discarded before collecting, so they are
        ' left out of the Debug text.
        For I = 0 To 10
            mpeg.StandardError.ReadLine()
        Next
        Do Until mpeg.StandardError.EndOfStream Or CancelAll
            inputLine.Append(Char.ConvertFromUtf32(mpeg.StandardError.Read))
        Loop
        If CancelAll Then
            RaiseEvent Errored(0)
            KillRunning(mpeg)
            Exit Sub
        End If
        mpeg.WaitForExit()
        Select Case mpeg.ExitCode
            Case 0
                RaiseEvent Finished(0)
                ' Encode paths go on to xWMA; for decode paths mpeg is the last stage.
                If FileInfo.Type <= AudioConvertType.AudioFuz Then
                    StartxWMA()
                Else : ClearGarbage()
                    RaiseEvent Finished(4)
                End If
            Case Else
                RaiseEvent Errored(0)
                Cancel()
        End Select
        RaiseEvent Debug(inputLine.ToString)
    End Sub
    Private Sub KillRunning(ByVal stage As Process)
        ' Kill throws when the process has ended already, or ends meanwhile; then nothing is left to
        ' stop. Once it has ended, the temp directory that Cancel could not delete goes.
        Try
            stage.Kill()
            stage.WaitForExit()
        Catch
        End Try
        ClearGarbage()
    End Sub
    Private Sub ClearGarbage()
        ' The Exists check lets this run more than once, as when Cancel follows a stage error; a
        ' Nothing trashDir also makes Exists return False. A file that a running stage still holds
        ' open stops the delete; KillRunning clears it again after that stage.
        Try
            If IO.Directory.Exists(trashDir) Then IO.Directory.Delete(trashDir, True)
        Catch ex As IOException
        End Try
        RaiseEvent Debug("Cleared temp directory")
    End Sub
    ''' <summary>
    ''' Can be called from any thread; running readers see CancelAll, raise Errored, kill their
    ''' process and clear the temp folder again.
    ''' </summary>
    Public Sub Cancel()
        CancelAll = True
        ClearGarbage()
        RaiseEvent Info(LangHandler.GetString("infoCancel"))
    End Sub
End Class
