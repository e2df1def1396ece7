<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstFiles = New System.Windows.Forms.ListView()
        Me.colFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFileStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.gpAudioRate = New System.Windows.Forms.GroupBox()
        Me.cmbAudioRate = New System.Windows.Forms.ComboBox()
        Me.gpChannels = New System.Windows.Forms.GroupBox()
        Me.rbChannelTwo = New System.Windows.Forms.RadioButton()
        Me.rbChannelOne = New System.Windows.Forms.RadioButton()
        Me.gpBitRate = New System.Windows.Forms.GroupBox()
        Me.cmbBitRate = New System.Windows.Forms.ComboBox()
        Me.gpConvertType = New System.Windows.Forms.GroupBox()
        Me.rbConvertFuzOut = New System.Windows.Forms.RadioButton()
        Me.rbConvertToFuz = New System.Windows.Forms.RadioButton()
        Me.rbConvertToXWM = New System.Windows.Forms.RadioButton()
        Me.rbConvertXWMOut = New System.Windows.Forms.RadioButton()
        Me.cmbCodec = New System.Windows.Forms.ComboBox()
        Me.gpCodec = New System.Windows.Forms.GroupBox()
        Me.btnAddFiles = New System.Windows.Forms.Button()
        Me.btnRemoveFiles = New System.Windows.Forms.Button()
        Me.dlgGetFiles = New System.Windows.Forms.OpenFileDialog()
        Me.gpXWMBitRate = New System.Windows.Forms.GroupBox()
        Me.cmbXWMBitrate = New System.Windows.Forms.ComboBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.gpLipFile = New System.Windows.Forms.GroupBox()
        Me.btnSelectLip = New System.Windows.Forms.Button()
        Me.txtLipFile = New System.Windows.Forms.TextBox()
        Me.chkKeepLipFile = New System.Windows.Forms.CheckBox()
        Me.picLangPL = New System.Windows.Forms.PictureBox()
        Me.picLangENG = New System.Windows.Forms.PictureBox()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.btnInvertSelection = New System.Windows.Forms.Button()
        Me.btnConvert = New System.Windows.Forms.Button()
        Me.btnCancelAll = New System.Windows.Forms.Button()
        Me.rtbInfo = New System.Windows.Forms.RichTextBox()
        Me.gpAudioRate.SuspendLayout()
        Me.gpChannels.SuspendLayout()
        Me.gpBitRate.SuspendLayout()
        Me.gpConvertType.SuspendLayout()
        Me.gpCodec.SuspendLayout()
        Me.gpXWMBitRate.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.gpLipFile.SuspendLayout()
        CType(Me.picLangPL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLangENG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstFiles
        '
        Me.lstFiles.AllowDrop = True
        Me.lstFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFiles.CheckBoxes = True
        Me.lstFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colFileStatus})
        Me.lstFiles.HideSelection = False
        Me.lstFiles.Location = New System.Drawing.Point(12, 12)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(509, 290)
        Me.lstFiles.TabIndex = 0
        Me.lstFiles.UseCompatibleStateImageBehavior = False
        Me.lstFiles.View = System.Windows.Forms.View.Details
        '
        'colFileName
        '
        Me.colFileName.Text = "Filename"
        Me.colFileName.Width = 376
        '
        'colFileStatus
        '
        Me.colFileStatus.Text = "Status"
        Me.colFileStatus.Width = 89
        '
        'gpAudioRate
        '
        Me.gpAudioRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpAudioRate.Controls.Add(Me.cmbAudioRate)
        Me.gpAudioRate.Location = New System.Drawing.Point(3, 122)
        Me.gpAudioRate.Name = "gpAudioRate"
        Me.gpAudioRate.Size = New System.Drawing.Size(225, 54)
        Me.gpAudioRate.TabIndex = 1
        Me.gpAudioRate.TabStop = False
        Me.gpAudioRate.Text = "Sampling Frequency"
        '
        'cmbAudioRate
        '
        Me.cmbAudioRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAudioRate.FormattingEnabled = True
        Me.cmbAudioRate.Items.AddRange(New Object() {"44.1k", "48k", "96k"})
        Me.cmbAudioRate.Location = New System.Drawing.Point(10, 19)
        Me.cmbAudioRate.Name = "cmbAudioRate"
        Me.cmbAudioRate.Size = New System.Drawing.Size(209, 21)
        Me.cmbAudioRate.TabIndex = 0
        '
        'gpChannels
        '
        Me.gpChannels.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpChannels.Controls.Add(Me.rbChannelTwo)
        Me.gpChannels.Controls.Add(Me.rbChannelOne)
        Me.gpChannels.Location = New System.Drawing.Point(3, 296)
        Me.gpChannels.Name = "gpChannels"
        Me.gpChannels.Size = New System.Drawing.Size(225, 48)
        Me.gpChannels.TabIndex = 0
        Me.gpChannels.TabStop = False
        Me.gpChannels.Text = "Channels"
        '
        'rbChannelTwo
        '
        Me.rbChannelTwo.AutoSize = True
        Me.rbChannelTwo.Checked = True
        Me.rbChannelTwo.Location = New System.Drawing.Point(124, 19)
        Me.rbChannelTwo.Name = "rbChannelTwo"
        Me.rbChannelTwo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbChannelTwo.Size = New System.Drawing.Size(31, 17)
        Me.rbChannelTwo.TabIndex = 3
        Me.rbChannelTwo.TabStop = True
        Me.rbChannelTwo.Text = "2"
        Me.rbChannelTwo.UseVisualStyleBackColor = True
        '
        'rbChannelOne
        '
        Me.rbChannelOne.AutoSize = True
        Me.rbChannelOne.Location = New System.Drawing.Point(69, 19)
        Me.rbChannelOne.Name = "rbChannelOne"
        Me.rbChannelOne.Size = New System.Drawing.Size(31, 17)
        Me.rbChannelOne.TabIndex = 2
        Me.rbChannelOne.Text = "1"
        Me.rbChannelOne.UseVisualStyleBackColor = True
        '
        'gpBitRate
        '
        Me.gpBitRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpBitRate.Controls.Add(Me.cmbBitRate)
        Me.gpBitRate.Location = New System.Drawing.Point(3, 182)
        Me.gpBitRate.Name = "gpBitRate"
        Me.gpBitRate.Size = New System.Drawing.Size(225, 51)
        Me.gpBitRate.TabIndex = 4
        Me.gpBitRate.TabStop = False
        Me.gpBitRate.Text = "audio file bitrate"
        '
        'cmbBitRate
        '
        Me.cmbBitRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBitRate.FormattingEnabled = True
        Me.cmbBitRate.Items.AddRange(New Object() {"32k", "48k", "64k", "96k", "128k", "192k", "256k"})
        Me.cmbBitRate.Location = New System.Drawing.Point(10, 19)
        Me.cmbBitRate.Name = "cmbBitRate"
        Me.cmbBitRate.Size = New System.Drawing.Size(209, 21)
        Me.cmbBitRate.TabIndex = 5
        '
        'gpConvertType
        '
        Me.gpConvertType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpConvertType.Controls.Add(Me.rbConvertFuzOut)
        Me.gpConvertType.Controls.Add(Me.rbConvertToFuz)
        Me.gpConvertType.Controls.Add(Me.rbConvertToXWM)
        Me.gpConvertType.Controls.Add(Me.rbConvertXWMOut)
        Me.gpConvertType.Location = New System.Drawing.Point(3, 3)
        Me.gpConvertType.Name = "gpConvertType"
        Me.gpConvertType.Size = New System.Drawing.Size(225, 113)
        Me.gpConvertType.TabIndex = 5
        Me.gpConvertType.TabStop = False
        Me.gpConvertType.Text = "Convert type"
        '
        'rbConvertFuzOut
        '
        Me.rbConvertFuzOut.AutoSize = True
        Me.rbConvertFuzOut.Enabled = False
        Me.rbConvertFuzOut.Location = New System.Drawing.Point(10, 19)
        Me.rbConvertFuzOut.Name = "rbConvertFuzOut"
        Me.rbConvertFuzOut.Size = New System.Drawing.Size(149, 17)
        Me.rbConvertFuzOut.TabIndex = 3
        Me.rbConvertFuzOut.Text = "Skyrim voice (fuz) -> audio"
        Me.rbConvertFuzOut.UseVisualStyleBackColor = True
        '
        'rbConvertToFuz
        '
        Me.rbConvertToFuz.AutoSize = True
        Me.rbConvertToFuz.Location = New System.Drawing.Point(10, 88)
        Me.rbConvertToFuz.Name = "rbConvertToFuz"
        Me.rbConvertToFuz.Size = New System.Drawing.Size(149, 17)
        Me.rbConvertToFuz.TabIndex = 2
        Me.rbConvertToFuz.Text = "audio -> Skyrim voice (fuz)"
        Me.rbConvertToFuz.UseVisualStyleBackColor = True
        '
        'rbConvertToXWM
        '
        Me.rbConvertToXWM.AutoSize = True
        Me.rbConvertToXWM.Location = New System.Drawing.Point(10, 65)
        Me.rbConvertToXWM.Name = "rbConvertToXWM"
        Me.rbConvertToXWM.Size = New System.Drawing.Size(157, 17)
        Me.rbConvertToXWM.TabIndex = 1
        Me.rbConvertToXWM.Text = "audio -> Skyrim music (xwm)"
        Me.rbConvertToXWM.UseVisualStyleBackColor = True
        '
        'rbConvertXWMOut
        '
        Me.rbConvertXWMOut.AutoSize = True
        Me.rbConvertXWMOut.Checked = True
        Me.rbConvertXWMOut.Enabled = False
        Me.rbConvertXWMOut.Location = New System.Drawing.Point(10, 42)
        Me.rbConvertXWMOut.Name = "rbConvertXWMOut"
        Me.rbConvertXWMOut.Size = New System.Drawing.Size(157, 17)
        Me.rbConvertXWMOut.TabIndex = 0
        Me.rbConvertXWMOut.TabStop = True
        Me.rbConvertXWMOut.Text = "Skyrim music (xwm) -> audio"
        Me.rbConvertXWMOut.UseVisualStyleBackColor = True
        '
        'cmbCodec
        '
        Me.cmbCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCodec.FormattingEnabled = True
        Me.cmbCodec.Items.AddRange(New Object() {"AIFF", "mp3", "flac", "ogg", "wav"})
        Me.cmbCodec.Location = New System.Drawing.Point(10, 19)
        Me.cmbCodec.Name = "cmbCodec"
        Me.cmbCodec.Size = New System.Drawing.Size(209, 21)
        Me.cmbCodec.TabIndex = 5
        '
        'gpCodec
        '
        Me.gpCodec.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpCodec.Controls.Add(Me.cmbCodec)
        Me.gpCodec.Location = New System.Drawing.Point(3, 350)
        Me.gpCodec.Name = "gpCodec"
        Me.gpCodec.Size = New System.Drawing.Size(225, 51)
        Me.gpCodec.TabIndex = 6
        Me.gpCodec.TabStop = False
        Me.gpCodec.Text = "Output Codec"
        '
        'btnAddFiles
        '
        Me.btnAddFiles.Location = New System.Drawing.Point(11, 308)
        Me.btnAddFiles.Name = "btnAddFiles"
        Me.btnAddFiles.Size = New System.Drawing.Size(129, 23)
        Me.btnAddFiles.TabIndex = 7
        Me.btnAddFiles.Text = "Add file(s)"
        Me.btnAddFiles.UseVisualStyleBackColor = True
        '
        'btnRemoveFiles
        '
        Me.btnRemoveFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveFiles.Location = New System.Drawing.Point(391, 308)
        Me.btnRemoveFiles.Name = "btnRemoveFiles"
        Me.btnRemoveFiles.Size = New System.Drawing.Size(129, 23)
        Me.btnRemoveFiles.TabIndex = 9
        Me.btnRemoveFiles.Text = "Remove selected"
        Me.btnRemoveFiles.UseVisualStyleBackColor = True
        '
        'dlgGetFiles
        '
        Me.dlgGetFiles.Multiselect = True
        Me.dlgGetFiles.RestoreDirectory = True
        Me.dlgGetFiles.Title = "Select files to convert"
        '
        'gpXWMBitRate
        '
        Me.gpXWMBitRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpXWMBitRate.Controls.Add(Me.cmbXWMBitrate)
        Me.gpXWMBitRate.Location = New System.Drawing.Point(3, 239)
        Me.gpXWMBitRate.Name = "gpXWMBitRate"
        Me.gpXWMBitRate.Size = New System.Drawing.Size(225, 51)
        Me.gpXWMBitRate.TabIndex = 10
        Me.gpXWMBitRate.TabStop = False
        Me.gpXWMBitRate.Text = "xwm/fuz file bitrate"
        '
        'cmbXWMBitrate
        '
        Me.cmbXWMBitrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbXWMBitrate.FormattingEnabled = True
        Me.cmbXWMBitrate.Items.AddRange(New Object() {"32k", "48k", "64k", "96k", "160k", "192k"})
        Me.cmbXWMBitrate.Location = New System.Drawing.Point(10, 19)
        Me.cmbXWMBitrate.Name = "cmbXWMBitrate"
        Me.cmbXWMBitrate.Size = New System.Drawing.Size(209, 21)
        Me.cmbXWMBitrate.TabIndex = 5
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.gpConvertType)
        Me.FlowLayoutPanel1.Controls.Add(Me.gpAudioRate)
        Me.FlowLayoutPanel1.Controls.Add(Me.gpBitRate)
        Me.FlowLayoutPanel1.Controls.Add(Me.gpXWMBitRate)
        Me.FlowLayoutPanel1.Controls.Add(Me.gpChannels)
        Me.FlowLayoutPanel1.Controls.Add(Me.gpCodec)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkKeepLipFile)
        Me.FlowLayoutPanel1.Controls.Add(Me.gpLipFile)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(527, 12)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(230, 433)
        Me.FlowLayoutPanel1.TabIndex = 6
        '
        'gpLipFile
        '
        Me.gpLipFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpLipFile.Controls.Add(Me.btnSelectLip)
        Me.gpLipFile.Controls.Add(Me.txtLipFile)
        Me.gpLipFile.Location = New System.Drawing.Point(3, 432)
        Me.gpLipFile.Name = "gpLipFile"
        Me.gpLipFile.Size = New System.Drawing.Size(225, 51)
        Me.gpLipFile.TabIndex = 11
        Me.gpLipFile.TabStop = False
        Me.gpLipFile.Text = "Lip File"
        '
        'btnSelectLip
        '
        Me.btnSelectLip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnSelectLip.Location = New System.Drawing.Point(195, 19)
        Me.btnSelectLip.Name = "btnSelectLip"
        Me.btnSelectLip.Size = New System.Drawing.Size(24, 20)
        Me.btnSelectLip.TabIndex = 1
        Me.btnSelectLip.Text = "..."
        Me.btnSelectLip.UseVisualStyleBackColor = True
        '
        'txtLipFile
        '
        Me.txtLipFile.BackColor = System.Drawing.SystemColors.Info
        Me.txtLipFile.Location = New System.Drawing.Point(10, 19)
        Me.txtLipFile.Name = "txtLipFile"
        Me.txtLipFile.ReadOnly = True
        Me.txtLipFile.Size = New System.Drawing.Size(179, 20)
        Me.txtLipFile.TabIndex = 0
        '
        'chkKeepLipFile
        '
        Me.chkKeepLipFile.AutoSize = True
        Me.chkKeepLipFile.Location = New System.Drawing.Point(11, 409)
        Me.chkKeepLipFile.Margin = New System.Windows.Forms.Padding(11, 5, 3, 3)
        Me.chkKeepLipFile.Name = "chkKeepLipFile"
        Me.chkKeepLipFile.Size = New System.Drawing.Size(80, 17)
        Me.chkKeepLipFile.TabIndex = 18
        Me.chkKeepLipFile.Text = "Keep lip file"
        Me.chkKeepLipFile.UseVisualStyleBackColor = True
        '
        'picLangPL
        '
        Me.picLangPL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picLangPL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLangPL.Image = Global.SkyrimAudioConverter.My.Resources.Resources.PL
        Me.picLangPL.Location = New System.Drawing.Point(450, 394)
        Me.picLangPL.Name = "picLangPL"
        Me.picLangPL.Size = New System.Drawing.Size(32, 32)
        Me.picLangPL.TabIndex = 11
        Me.picLangPL.TabStop = False
        '
        'picLangENG
        '
        Me.picLangENG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picLangENG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLangENG.Image = Global.SkyrimAudioConverter.My.Resources.Resources.ENG
        Me.picLangENG.Location = New System.Drawing.Point(488, 394)
        Me.picLangENG.Name = "picLangENG"
        Me.picLangENG.Size = New System.Drawing.Size(32, 32)
        Me.picLangENG.TabIndex = 12
        Me.picLangENG.TabStop = False
        '
        'lblLanguage
        '
        Me.lblLanguage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLanguage.Location = New System.Drawing.Point(450, 378)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(70, 13)
        Me.lblLanguage.TabIndex = 13
        Me.lblLanguage.Text = "Language"
        Me.lblLanguage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnInvertSelection
        '
        Me.btnInvertSelection.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnInvertSelection.Location = New System.Drawing.Point(201, 308)
        Me.btnInvertSelection.Name = "btnInvertSelection"
        Me.btnInvertSelection.Size = New System.Drawing.Size(129, 23)
        Me.btnInvertSelection.TabIndex = 14
        Me.btnInvertSelection.Text = "Invert selection"
        Me.btnInvertSelection.UseVisualStyleBackColor = True
        '
        'btnConvert
        '
        Me.btnConvert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnConvert.Location = New System.Drawing.Point(11, 337)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(129, 23)
        Me.btnConvert.TabIndex = 15
        Me.btnConvert.Text = "Convert selected"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'btnCancelAll
        '
        Me.btnCancelAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelAll.Location = New System.Drawing.Point(391, 337)
        Me.btnCancelAll.Name = "btnCancelAll"
        Me.btnCancelAll.Size = New System.Drawing.Size(129, 23)
        Me.btnCancelAll.TabIndex = 16
        Me.btnCancelAll.Text = "Cancel all!"
        Me.btnCancelAll.UseVisualStyleBackColor = True
        '
        'rtbInfo
        '
        Me.rtbInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbInfo.Location = New System.Drawing.Point(11, 366)
        Me.rtbInfo.Name = "rtbInfo"
        Me.rtbInfo.Size = New System.Drawing.Size(433, 73)
        Me.rtbInfo.TabIndex = 17
        Me.rtbInfo.Text = ""
        Me.rtbInfo.WordWrap = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(769, 447)
        Me.Controls.Add(Me.rtbInfo)
        Me.Controls.Add(Me.btnCancelAll)
        Me.Controls.Add(Me.btnConvert)
        Me.Controls.Add(Me.btnInvertSelection)
        Me.Controls.Add(Me.lblLanguage)
        Me.Controls.Add(Me.picLangENG)
        Me.Controls.Add(Me.picLangPL)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.btnRemoveFiles)
        Me.Controls.Add(Me.btnAddFiles)
        Me.Controls.Add(Me.lstFiles)
        Me.MinimumSize = New System.Drawing.Size(675, 485)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Skyrim Audio Converter v. 1.0 by DaltaNor"
        Me.gpAudioRate.ResumeLayout(False)
        Me.gpChannels.ResumeLayout(False)
        Me.gpChannels.PerformLayout()
        Me.gpBitRate.ResumeLayout(False)
        Me.gpConvertType.ResumeLayout(False)
        Me.gpConvertType.PerformLayout()
        Me.gpCodec.ResumeLayout(False)
        Me.gpXWMBitRate.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.gpLipFile.ResumeLayout(False)
        Me.gpLipFile.PerformLayout()
        CType(Me.picLangPL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLangENG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstFiles As System.Windows.Forms.ListView
    Friend WithEvents gpAudioRate As System.Windows.Forms.GroupBox
    Friend WithEvents gpChannels As System.Windows.Forms.GroupBox
    Friend WithEvents cmbAudioRate As System.Windows.Forms.ComboBox
    Friend WithEvents rbChannelTwo As System.Windows.Forms.RadioButton
    Friend WithEvents rbChannelOne As System.Windows.Forms.RadioButton
    Friend WithEvents gpBitRate As System.Windows.Forms.GroupBox
    Friend WithEvents cmbBitRate As System.Windows.Forms.ComboBox
    Friend WithEvents gpConvertType As System.Windows.Forms.GroupBox
    Friend WithEvents rbConvertToXWM As System.Windows.Forms.RadioButton
    Friend WithEvents rbConvertXWMOut As System.Windows.Forms.RadioButton
    Friend WithEvents cmbCodec As System.Windows.Forms.ComboBox
    Friend WithEvents gpCodec As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddFiles As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFiles As System.Windows.Forms.Button
    Friend WithEvents dlgGetFiles As System.Windows.Forms.OpenFileDialog
    Friend WithEvents colFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFileStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents gpXWMBitRate As System.Windows.Forms.GroupBox
    Friend WithEvents cmbXWMBitrate As System.Windows.Forms.ComboBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents rbConvertToFuz As System.Windows.Forms.RadioButton
    Friend WithEvents gpLipFile As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectLip As System.Windows.Forms.Button
    Friend WithEvents txtLipFile As System.Windows.Forms.TextBox
    Friend WithEvents rbConvertFuzOut As System.Windows.Forms.RadioButton
    Friend WithEvents picLangPL As System.Windows.Forms.PictureBox
    Friend WithEvents picLangENG As System.Windows.Forms.PictureBox
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents btnInvertSelection As System.Windows.Forms.Button
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents btnCancelAll As System.Windows.Forms.Button
    Friend WithEvents rtbInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents chkKeepLipFile As System.Windows.Forms.CheckBox

End Class
