Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SkyrimAudioConverter.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ENG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ENG", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ENGbtnAddFile() As String
            Get
                Return ResourceManager.GetString("ENGbtnAddFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGbtnCancelAll() As String
            Get
                Return ResourceManager.GetString("ENGbtnCancelAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGbtnConvertSelected() As String
            Get
                Return ResourceManager.GetString("ENGbtnConvertSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGbtnInvertSelection() As String
            Get
                Return ResourceManager.GetString("ENGbtnInvertSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGbtnRemoveSelected() As String
            Get
                Return ResourceManager.GetString("ENGbtnRemoveSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGchkKeepLipFile() As String
            Get
                Return ResourceManager.GetString("ENGchkKeepLipFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGColFilename() As String
            Get
                Return ResourceManager.GetString("ENGColFilename", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGColFilestatus() As String
            Get
                Return ResourceManager.GetString("ENGColFilestatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGdialogConvertTitle() As String
            Get
                Return ResourceManager.GetString("ENGdialogConvertTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGformTitle() As String
            Get
                Return ResourceManager.GetString("ENGformTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGgpAudioRate() As String
            Get
                Return ResourceManager.GetString("ENGgpAudioRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGgpBitrate() As String
            Get
                Return ResourceManager.GetString("ENGgpBitrate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGgpChannels() As String
            Get
                Return ResourceManager.GetString("ENGgpChannels", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGgpCodec() As String
            Get
                Return ResourceManager.GetString("ENGgpCodec", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGgpConvertType() As String
            Get
                Return ResourceManager.GetString("ENGgpConvertType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGgpLipfile() As String
            Get
                Return ResourceManager.GetString("ENGgpLipfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGinfoCancel() As String
            Get
                Return ResourceManager.GetString("ENGinfoCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGinfoFile() As String
            Get
                Return ResourceManager.GetString("ENGinfoFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGinfoINIError() As String
            Get
                Return ResourceManager.GetString("ENGinfoINIError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGinfoNoINI() As String
            Get
                Return ResourceManager.GetString("ENGinfoNoINI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGlblLanguage() As String
            Get
                Return ResourceManager.GetString("ENGlblLanguage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGLipFilter() As String
            Get
                Return ResourceManager.GetString("ENGLipFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGLipWindow() As String
            Get
                Return ResourceManager.GetString("ENGLipWindow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGlstStatusConversionBad() As String
            Get
                Return ResourceManager.GetString("ENGlstStatusConversionBad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGlstStatusConversionGood() As String
            Get
                Return ResourceManager.GetString("ENGlstStatusConversionGood", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGlstStatusNone() As String
            Get
                Return ResourceManager.GetString("ENGlstStatusNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGrbAudioFuz() As String
            Get
                Return ResourceManager.GetString("ENGrbAudioFuz", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGrbAudioXwm() As String
            Get
                Return ResourceManager.GetString("ENGrbAudioXwm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGrbFuzOut() As String
            Get
                Return ResourceManager.GetString("ENGrbFuzOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGrbXwmOut() As String
            Get
                Return ResourceManager.GetString("ENGrbXwmOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGxwmBadParams() As String
            Get
                Return ResourceManager.GetString("ENGxwmBadParams", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ENGxwmBitrate() As String
            Get
                Return ResourceManager.GetString("ENGxwmBitrate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MyVersion() As String
            Get
                Return ResourceManager.GetString("MyVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PLbtnAddFile() As String
            Get
                Return ResourceManager.GetString("PLbtnAddFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLbtnCancelAll() As String
            Get
                Return ResourceManager.GetString("PLbtnCancelAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLbtnConvertSelected() As String
            Get
                Return ResourceManager.GetString("PLbtnConvertSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLbtnInvertSelection() As String
            Get
                Return ResourceManager.GetString("PLbtnInvertSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLbtnRemoveSelected() As String
            Get
                Return ResourceManager.GetString("PLbtnRemoveSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLchkKeepLipFile() As String
            Get
                Return ResourceManager.GetString("PLchkKeepLipFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLColFilename() As String
            Get
                Return ResourceManager.GetString("PLColFilename", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLColFilestatus() As String
            Get
                Return ResourceManager.GetString("PLColFilestatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLdialogConvertTitle() As String
            Get
                Return ResourceManager.GetString("PLdialogConvertTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLformTitle() As String
            Get
                Return ResourceManager.GetString("PLformTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLgpAudioRate() As String
            Get
                Return ResourceManager.GetString("PLgpAudioRate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLgpBitrate() As String
            Get
                Return ResourceManager.GetString("PLgpBitrate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLgpChannels() As String
            Get
                Return ResourceManager.GetString("PLgpChannels", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLgpCodec() As String
            Get
                Return ResourceManager.GetString("PLgpCodec", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLgpConvertType() As String
            Get
                Return ResourceManager.GetString("PLgpConvertType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLgpLipfile() As String
            Get
                Return ResourceManager.GetString("PLgpLipfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLinfoCancel() As String
            Get
                Return ResourceManager.GetString("PLinfoCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLinfoFile() As String
            Get
                Return ResourceManager.GetString("PLinfoFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLinfoINIError() As String
            Get
                Return ResourceManager.GetString("PLinfoINIError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLinfoNoINI() As String
            Get
                Return ResourceManager.GetString("PLinfoNoINI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLlblLanguage() As String
            Get
                Return ResourceManager.GetString("PLlblLanguage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLLipFilter() As String
            Get
                Return ResourceManager.GetString("PLLipFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLLipWindow() As String
            Get
                Return ResourceManager.GetString("PLLipWindow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLlstStatusConversionBad() As String
            Get
                Return ResourceManager.GetString("PLlstStatusConversionBad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLlstStatusConversionGood() As String
            Get
                Return ResourceManager.GetString("PLlstStatusConversionGood", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLlstStatusNone() As String
            Get
                Return ResourceManager.GetString("PLlstStatusNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLrbAudioFuz() As String
            Get
                Return ResourceManager.GetString("PLrbAudioFuz", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLrbAudioXwm() As String
            Get
                Return ResourceManager.GetString("PLrbAudioXwm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLrbFuzOut() As String
            Get
                Return ResourceManager.GetString("PLrbFuzOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLrbXwmOut() As String
            Get
                Return ResourceManager.GetString("PLrbXwmOut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLxwmBadParams() As String
            Get
                Return ResourceManager.GetString("PLxwmBadParams", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PLxwmBitrate() As String
            Get
                Return ResourceManager.GetString("PLxwmBitrate", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
