''' <summary>
''' Multinational mode preset using the same pattern as the DSP830_00 classes. The base constructor
''' records ModeName and DeviceDescription, then InitialPropert overwrites the defaults. This preset
''' keeps marquees off, selects a different character set and list, restores the custom glyph range,
''' and uses a wider, narrower-glyph grid.
''' </summary>
Public Class DSP830_DP_prorerty
    Inherits LineDisplayProperty
    Sub New(ByVal ModeName As String)
        MyBase.New(ModeName)
        Me.InitialPropert()
    End Sub

    Private Overloads Sub InitialPropert()
        ListModeName = frmMain.DSP830_MULTINATIONAL
        mDebug = 0
        Command = 1
        CapCompareFirmwareVersion = 0
        CapPowerReporting = 0
        CapStatisticsReporting = 0
        CapUpdateFirmware = 0
        CapUpdateStatistics = 0
        CapBlink = 0
        CapBitmap = 0
        CapBlinkRate = 0
        CapBrightness = 1
        CapCharacterSet = 1
        CapCursorType = 1
        CapCustomGlyph = 0
        CapDescriptors = 0
        ' Unlike both DSP830_00 presets, horizontal and vertical marquee are reported as 0 here.
        CapHMarquee = 0
        CapICharWait = 1
        CapMapCharacterSet = 0
        CapReadBack = 0
        CapReverse = 0
        CapScreenMode = 0
        CapVMarquee = 0

        CharacterSet = 950
        ' This is stored as comma-separated text. Nothing in these classes parses it or checks
        ' CharacterSet against it.
        CharacterSetList = "149,150,151,152,153,154,155,156,158,159,160,437"
        ' This is the same range text as the base default, whereas the DSP830_00 presets clear it
        ' to an empty string.
        CustomGlyphList = "20-FF"

        ' This gives 4 rows by 30 columns with glyphs 8 wide and 16 high.
        DeviceColumns = 30
        DeviceRows = 4
        DeviceWindows = 3
        GlyphHeight = 16
        GlyphWidth = 8
        MaximumX = 0
        MaxinumY = 0
        ScreenMode = 0

        PowerState = 2000
        ScreenModeList = "4x30"

        DeviceName = ""
        PortName = "COM1"
        Baudrate = "19200"
        Parity = "NONE"
        Protocol = "Hardware"
        FileName = ""

    End Sub

End Class
