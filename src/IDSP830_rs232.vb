' Two LineDisplayProperty subclasses each pass a mode name to the base constructor and then assign
' a fixed set of defaults: capability flags as 0 or 1, character sets, glyph size, display
' geometry and serial-port settings. The two classes share the serial defaults, rows, windows and
' screen mode list, but differ in columns, glyph width, marquee flags, the current and listed
' character sets, and the custom glyph list.
Option Strict Off
Option Explicit On

Public Class DSP830_00_property
    Inherits LineDisplayProperty
    Public Sub New(ByVal ModeName As String)
        MyBase.New(ModeName)
        ' InitialPropert runs only after MyBase.New returns, so its values are the ones in place
        ' when construction ends, replacing any the base constructor set for the same members.
        InitialPropert()
    End Sub
    Private Sub InitialPropert()

        mDebug = 0

        '   register property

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
        CapHMarquee = 1
        CapICharWait = 1
        CapMapCharacterSet = 0
        CapReadBack = 0
        CapReverse = 0
        CapScreenMode = 0
        CapVMarquee = 1
        '2004/09/14 add rs232
        CharacterSet = 437
        CharacterSetList = "936,950"
        CustomGlyphList = ""
        ' 15 columns of 16-pixel-wide glyphs give 240 pixels per row, matching the 30 columns of
        ' 8-pixel glyphs set in the other class.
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

        PortName = "COM1" '   RW
        Baudrate = "19200" '   RW
        Parity = "NONE" '   RW
        Protocol = "Hardware" ' RW

        FileName = ""
    End Sub
End Class
Public Class DSP830_25_prorerty
    Inherits LineDisplayProperty
    Public Sub New(ByVal ModeName As String)
        MyBase.New(ModeName)
        InitialPropert()
    End Sub
    Private Sub InitialPropert()
        mDebug = 0
        '   register property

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
        ' Both marquee capability flags are 0 here, where the first class sets them to 1.
        CapHMarquee = 0
        CapICharWait = 1
        CapMapCharacterSet = 0
        CapReadBack = 0
        CapReverse = 0
        CapScreenMode = 0
        CapVMarquee = 0
        '2004/09/14 add rs232
        CharacterSet = 950
        CharacterSetList = "149,150,151,152,153,154,155,156,158,159,160,437"
        CustomGlyphList = "20-FF"

        ' Twice the columns of the first class, paired with half the glyph width.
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

        PortName = "COM1" '   RW
        Baudrate = "19200" '   RW
        Parity = "NONE" '   RW
        Protocol = "Hardware" ' RW

        FileName = ""
    End Sub
End Class
