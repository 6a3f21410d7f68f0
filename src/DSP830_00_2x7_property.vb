''' <summary>
''' Two-row, seven-column mode preset. The constructor passes ModeName to LineDisplayProperty, whose
''' ModeName setter also builds DeviceDescription. InitialPropert then overwrites the inherited
''' defaults with this mode's capabilities, geometry and serial settings.
''' </summary>
Public Class DSP830_00_2x7_property
    Inherits LineDisplayProperty
    Sub New(ByVal ModeName As String)
        MyBase.New(ModeName)
        ' This must run after MyBase.New so these values replace the base field initializers.
        ' ModeName and DeviceDescription are not assigned here, so the text built from the
        ' constructor argument survives.
        Me.InitialPropert()
    End Sub

    Private Overloads Sub InitialPropert()
        ListModeName = frmMain.DSP830_CHINESE2X7
        mDebug = 0
        Command = 1
        CapCompareFirmwareVersion = 0
        CapPowerReporting = 0
        CapStatisticsReporting = 0
        CapUpdateFirmware = 0
        CapUpdateStatistics = 0
        ' CapBlink and CapReverse drop to 0 and CapCursorType becomes 1, replacing the base
        ' defaults of 1, 1 and 8.
        CapBlink = 0
        CapBitmap = 0
        CapBlinkRate = 0
        CapBrightness = 1
        CapCharacterSet = 1
        CapCursorType = 1
        CapCustomGlyph = 0
        CapDescriptors = 0
        CapHMarquee = 1
        CapICharWait = 1
        CapMapCharacterSet = 0
        CapReadBack = 0
        CapReverse = 0
        CapScreenMode = 0
        CapVMarquee = 1

        CharacterSet = 437
        CharacterSetList = "936,950"
        CustomGlyphList = ""

        ' This gives 2 rows by 7 columns with 32-by-32 glyphs, double the glyph size of the other
        ' two presets.
        DeviceColumns = 7
        DeviceRows = 2
        DeviceWindows = 3
        GlyphHeight = 32
        GlyphWidth = 32
        MaximumX = 0
        MaxinumY = 0
        ScreenMode = 0

        PowerState = 2000
        ScreenModeList = "2x7"

        DeviceName = ""
        PortName = "COM1"
        Baudrate = "19200"
        Parity = "NONE"
        Protocol = "Hardware"
        FileName = ""

    End Sub

End Class
