''' <summary>
''' Holds one line display's settings as plain get/set properties over private fields. Each field
''' starts from an initializer that acts as a fallback. Subclass presets call the ModeName
''' constructor and then assign nearly every property, so these defaults matter mainly for members
''' they leave alone, such as mDefault, and for instances built from this class directly. No setter
''' validates or converts its input. The only coupling is in the ModeName setter, which also
''' rebuilds DeviceDescription. Capabilities are stored as Long or Byte numbers depending on the
''' member, and connection settings are kept as strings.
''' </summary>
Public Class LineDisplayProperty

    ''' <summary>
    ''' The fallback list mode comes from frmMain.DSP840. Each preset replaces it with its own
    ''' frmMain constant.
    ''' </summary>
    Private m_listModeName As String = frmMain.DSP840

    Sub New(ByVal ModeName As String)
        ' This assigns through the ModeName property rather than the field, so DeviceDescription
        ' is filled in too. For example, ModeName "A" yields DeviceDescription "A OPOS
        ' POSLineDisplay.".
        Me.ModeName = ModeName
    End Sub

    Sub New()
        ' On this path the ModeName setter is bypassed, so DeviceDescription keeps its empty
        ' initializer instead of receiving the suffix text.
        m_ModeName = ""
    End Sub

    Public Property ListModeName() As String
        Get
            Return m_listModeName
        End Get
        Set(ByVal value As String)
            m_listModeName = value
        End Set
    End Property

    ''' <summary>
    ''' PowerState falls back to 2000 through m_PowerState, and all three presets assign that same
    ''' value.
    ''' </summary>
    Public Property PowerState() As Long
        Get
            Return m_PowerState
        End Get
        Set(ByVal value As Long)
            m_PowerState = value
        End Set
    End Property

    Public Property CharacterSet() As Long
        Get
            Return m_CharacterSet
        End Get
        Set(ByVal value As Long)
            m_CharacterSet = value
        End Set
    End Property


    Public Property CapCompareFirmwareVersion() As Long
        Get
            Return m_CapCompareFirmwareVersion
        End Get
        Set(ByVal value As Long)
            m_CapCompareFirmwareVersion = value
        End Set
    End Property

    ''' <summary>
    ''' CapBlinkRate and the other Byte-typed capabilities (brightness, descriptors, both marquees
    ''' and ICharWait) can only hold 0 through 255. The remaining capabilities are Long and have no
    ''' such bound.
    ''' </summary>
    Public Property CapBlinkRate() As Byte
        Get
            Return m_CapBlinkRate
        End Get
        Set(ByVal value As Byte)
            m_CapBlinkRate = value
        End Set
    End Property

    Public Property CapBrightness() As Byte
        Get
            Return m_CapBrightness
        End Get
        Set(ByVal value As Byte)
            m_CapBrightness = value
        End Set
    End Property

    Public Property CapDescriptors() As Byte
        Get
            Return m_CapDescriptors
        End Get
        Set(ByVal value As Byte)
            m_CapDescriptors = value
        End Set
    End Property

    Public Property CapHMarquee() As Byte
        Get
            Return m_CapHMarquee
        End Get
        Set(ByVal value As Byte)
            m_CapHMarquee = value
        End Set
    End Property

    Public Property CapVMarquee() As Byte
        Get
            Return m_CapVMarquee
        End Get
        Set(ByVal value As Byte)
            m_CapVMarquee = value
        End Set
    End Property

    Public Property CapICharWait() As Byte
        Get
            Return m_CapICharWait
        End Get
        Set(ByVal value As Byte)
            m_CapICharWait = value
        End Set
    End Property

    ''' <summary>
    ''' mDebug and Command read and write m_Debug and m_Command, whose initializers of 0 and 1 match
    ''' what every preset assigns.
    ''' </summary>
    Public Property mDebug() As Long
        Get
            Return m_Debug
        End Get
        Set(ByVal value As Long)
            m_Debug = value
        End Set
    End Property


    Public Property Command() As Long
        Get
            Return m_Command
        End Get
        Set(ByVal value As Long)
            m_Command = value
        End Set
    End Property

    Public Property CapStatisticsReporting() As Long
        Get
            Return m_CapStatisticsReporting
        End Get
        Set(ByVal value As Long)
            m_CapStatisticsReporting = value
        End Set
    End Property

    Public Property CapUpdateFirmware() As Long
        Get
            Return m_CapUpdateFirmware
        End Get
        Set(ByVal value As Long)
            m_CapUpdateFirmware = value
        End Set
    End Property


    Public Property CapUpdateStatistics() As Long
        Get
            Return m_CapUpdateStatistics
        End Get
        Set(ByVal value As Long)
            m_CapUpdateStatistics = value
        End Set
    End Property

    Public Property CapBitmap() As Long
        Get
            Return m_CapBitmap
        End Get
        Set(ByVal value As Long)
            m_CapBitmap = value
        End Set
    End Property

    Public Property CapCustomGlyph() As Long
        Get
            Return m_CapCustomGlyph
        End Get
        Set(ByVal value As Long)
            m_CapCustomGlyph = value
        End Set
    End Property

    Public Property CapMapCharacterSet() As Long
        Get
            Return m_CapMapCharacterSet
        End Get
        Set(ByVal value As Long)
            m_CapMapCharacterSet = value
        End Set
    End Property

    ''' <summary>
    ''' ScreenMode is a number, while ScreenModeList is text. Nothing here ties one to the other.
    ''' </summary>
    Public Property ScreenMode() As Long
        Get
            Return m_ScreenMode
        End Get
        Set(ByVal value As Long)
            m_ScreenMode = value
        End Set
    End Property

    Public Property CapScreenMode() As Long
        Get
            Return m_CapScreenMode
        End Get
        Set(ByVal value As Long)
            m_CapScreenMode = value
        End Set
    End Property

    ''' <summary>
    ''' This is the fallback text for mDefault. No preset assigns mDefault, so each instance keeps
    ''' this string unless a caller sets it.
    ''' </summary>
    Private m_Default As String = "CYTEREN.OPOSLineDisplay.Service"

    Public Property mDefault() As String
        Get
            Return m_Default
        End Get
        Set(ByVal value As String)
            m_Default = value
        End Set
    End Property

    Private m_Debug As Long = 0

    Private m_Command As Long = 1

    ''' <summary>
    ''' This starts empty so ModeName reads as an empty string until a name is assigned.
    ''' </summary>
    Private m_ModeName As String = ""

    ''' <summary>
    ''' These are capability fallbacks. The three presets assign every Cap property, so these
    ''' initializers take effect only on an instance created from this class itself.
    ''' </summary>
    Private m_CapCompareFirmwareVersion As Long = 0
    Private m_CapPowerReporting As Long = 0
    Private m_CapStatisticsReporting As Long = 0
    Private m_CapUpdateFirmware As Long = 0
    Private m_CapUpdateStatistics As Long = 0
    ''' <summary>
    ''' CapBlink 1, CapReverse 1 and CapCursorType 8 here differ from the 0, 0 and 1 that the DSP830
    ''' presets assign.
    ''' </summary>
    Private m_CapBlink As Long = 1
    Private m_CapBitmap As Long = 0
    Private m_CapBlinkRate As Byte = 1
    Private m_CapBrightness As Byte = 1
    Private m_CapCharacterSet As Long = 1
    Private m_CapCursorType As Long = 8
    Private m_CapCustomGlyph As Long = 0
    Private m_CapDescriptors As Byte = 0
    Private m_CapHMarquee As Byte = 1
    Private m_CapICharWait As Byte = 0
    Private m_CapMapCharacterSet As Long = 0
    Private m_CapReadBack As Long = 0
    Private m_CapReverse As Long = 1
    Private m_CapScreenMode As Long = 0
    Private m_CapVMarquee As Byte = 1

    ''' <summary>
    ''' The character set is kept as one number plus a comma-separated list string, and
    ''' CustomGlyphList as range text. Nothing in this class parses either.
    ''' </summary>
    Private m_CharacterSet As Long = 437
    Private m_CharacterSetList As String = "437,852,858,860,862,863,865"
    Private m_CustomGlyphList As String = "20-FF"

    ''' <summary>
    ''' The fallback geometry is 2 rows by 20 columns with glyphs 5 wide and 7 high, the same grid
    ''' named by the ScreenModeList default "2x20".
    ''' </summary>
    Private m_DeviceColumns As Long = 20
    Private m_DeviceDescription As String = ""
    Private m_DeviceRows As Long = 2
    Private m_DeviceWindows As Long = 3
    Private m_GlyphHeight As Long = 7
    Private m_GlyphWidth As Long = 5
    ''' <summary>
    ''' MaximumX and m_MaxinumY default to 0, and all three presets leave them at 0.
    ''' </summary>
    Private m_MaximumX As Long = 0
    Private m_MaxinumY As Long = 0
    Private m_ScreenMode As Long = 0

    Private m_PowerState As Long = 2000
    Private m_ScreenModeList As String = "2x20"

    ''' <summary>
    ''' Connection settings are strings, including Baudrate, so callers receive "19200" as text
    ''' rather than a number. The defaults are port COM1, no parity and hardware protocol.
    ''' </summary>
    Private m_DeviceName As String = ""
    Private m_PortName As String = "COM1"
    Private m_Baudrate As String = "19200"
    Private m_Parity As String = "NONE"
    Private m_Protocol As String = "Hardware"
    Private m_FileName As String = ""
    ''' <summary>
    ''' FileName is empty in the base and in every preset. This class only stores it.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
        End Set
    End Property

    Public Property DeviceName() As String
        Get
            Return m_DeviceName
        End Get
        Set(ByVal value As String)
            m_DeviceName = value
        End Set
    End Property
    Public Property PortName() As String
        Get
            Return m_PortName
        End Get
        Set(ByVal value As String)
            m_PortName = value
        End Set
    End Property
    Public Property Baudrate() As String
        Get
            Return m_Baudrate
        End Get
        Set(ByVal value As String)
            m_Baudrate = value
        End Set
    End Property
    Public Property Parity() As String
        Get
            Return m_Parity
        End Get
        Set(ByVal value As String)
            m_Parity = value
        End Set
    End Property
    Public Property Protocol() As String
        Get
            Return m_Protocol
        End Get
        Set(ByVal value As String)
            m_Protocol = value
        End Set
    End Property

    ''' <summary>
    ''' ScreenModeList is free text that is not derived from DeviceRows or DeviceColumns. Changing
    ''' the grid size does not update it, and the reverse is also true.
    ''' </summary>
    Public Property ScreenModeList() As String
        Get
            Return m_ScreenModeList
        End Get
        Set(ByVal value As String)
            m_ScreenModeList = value
        End Set
    End Property
    Public Property CustomGlyphList() As String
        Get
            Return m_CustomGlyphList
        End Get
        Set(ByVal value As String)
            m_CustomGlyphList = value
        End Set
    End Property
    Public Property CharacterSetList() As String
        Get
            Return m_CharacterSetList
        End Get
        Set(ByVal value As String)
            m_CharacterSetList = value
        End Set
    End Property
    ''' <summary>
    ''' DeviceDescription can be set directly, but any later ModeName assignment overwrites it with
    ''' the generated text.
    ''' </summary>
    Public Property DeviceDescription() As String
        Get
            Return m_DeviceDescription
        End Get
        Set(ByVal value As String)
            m_DeviceDescription = value
        End Set
    End Property

    Public Property ModeName() As String
        Get
            Return m_ModeName
        End Get
        Set(ByVal value As String)
            ' The name is stored first and then used to build the description, so after each set
            ' the two fields reflect the same name.
            m_ModeName = value
            ' VB string concatenation treats an empty or Nothing name as empty. In that case the
            ' result is just the suffix, " OPOS POSLineDisplay.", with its leading space.
            m_DeviceDescription = m_ModeName & " OPOS POSLineDisplay."
        End Set
    End Property

    Public Property CapPowerReporting() As Long
        Get
            Return m_CapPowerReporting
        End Get
        Set(ByVal value As Long)
            m_CapPowerReporting = value
        End Set
    End Property

    Public Property CapBlink() As Long
        Get
            Return m_CapBlink
        End Get
        Set(ByVal value As Long)
            m_CapBlink = value
        End Set
    End Property


    Public Property CapCharacterSet() As Long
        Get
            Return m_CapCharacterSet
        End Get
        Set(ByVal value As Long)
            m_CapCharacterSet = value
        End Set
    End Property

    ''' <summary>
    ''' CapCursorType is a Long with a base default of 8, not the 0 or 1 used by most other
    ''' capabilities.
    ''' </summary>
    Public Property CapCursorType() As Long
        Get
            Return m_CapCursorType
        End Get
        Set(ByVal value As Long)
            m_CapCursorType = value
        End Set
    End Property


    Public Property CapReadBack() As Long
        Get
            Return m_CapReadBack
        End Get
        Set(ByVal value As Long)
            m_CapReadBack = value
        End Set
    End Property
    Public Property CapReverse() As Long
        Get
            Return m_CapReverse
        End Get
        Set(ByVal value As Long)
            m_CapReverse = value
        End Set
    End Property

    ''' <summary>
    ''' DeviceWindows defaults to 3, and all three presets keep it at 3.
    ''' </summary>
    Public Property DeviceWindows() As Long
        Get
            Return m_DeviceWindows
        End Get
        Set(ByVal value As Long)
            m_DeviceWindows = value
        End Set
    End Property

    Public Property GlyphHeight() As Long
        Get
            Return m_GlyphHeight
        End Get
        Set(ByVal value As Long)
            m_GlyphHeight = value
        End Set
    End Property

    Public Property GlyphWidth() As Long
        Get
            Return m_GlyphWidth
        End Get
        Set(ByVal value As Long)
            m_GlyphWidth = value
        End Set
    End Property

    Public Property DeviceRows() As Long
        Get
            Return m_DeviceRows
        End Get
        Set(ByVal value As Long)
            m_DeviceRows = value
        End Set
    End Property
    Public Property DeviceColumns() As Long
        Get
            Return m_DeviceColumns
        End Get
        Set(ByVal value As Long)
            m_DeviceColumns = value
        End Set
    End Property

    Public Property MaximumX() As Long
        Get
            Return m_MaximumX
        End Get
        Set(ByVal value As Long)
            m_MaximumX = value
        End Set
    End Property

    ''' <summary>
    ''' MaxinumY keeps its spelling in both the property and the field. Callers and presets must use
    ''' this exact name.
    ''' </summary>
    Public Property MaxinumY() As Long
        Get
            Return m_MaxinumY
        End Get
        Set(ByVal value As Long)
            m_MaxinumY = value
        End Set
    End Property

End Class
