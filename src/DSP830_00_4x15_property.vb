''' <summary>
''' Four-row, fifteen-column mode preset built the same way as the 2x7 one. MyBase.New stores
''' ModeName and its derived DeviceDescription, then InitialPropert replaces the base defaults.
''' Compared with DSP830_00_2x7_property, only ListModeName, the row, column and glyph sizes, and
''' ScreenModeList change.
''' </summary>
Public Class DSP830_00_4x15_property
    Inherits LineDisplayProperty
    Sub New(ByVal ModeName As String)
        MyBase.New(ModeName)
        ' This call comes after the base constructor, so every assignment below overrides a base
        ' field initializer rather than being overridden by one.
        Me.InitialPropert()
    End Sub

    Private Overloads Sub InitialPropert()
        ListModeName = frmMain.DSP830_CHINESE4X15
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
        ' Both marquee capabilities stay on, as in the 2x7 preset, while the DSP830_DP preset
        ' turns them off.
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

        ' This gives 4 rows by 15 columns with 16-by-16 glyphs. ScreenModeList below is set
        ' independently of these numbers.
        DeviceColumns = 15
        DeviceRows = 4
        DeviceWindows = 3
        GlyphHeight = 16
        GlyphWidth = 16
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
