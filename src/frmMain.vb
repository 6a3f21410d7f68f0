' Manages OPOS line display device entries kept as subkeys under
' HKLM\SOFTWARE\OLEforRetail\ServiceOPOS\LineDisplay, and registers or unregisters
' OPOSLineDisplay.ocx. On load, a fixed array of four per-model property templates fills the model
' list, the device list is read from the registry subkey names, and the checkbox shows whether the
' control object's CLSID is registered. Adding a device takes the chosen template, sets port, name
' and debug level from a frmSetting dialog, and writes every property as a registry value. Editing
' reads a device's values into a fresh property object, deletes the old key and rewrites it under
' the possibly new name. The device list box is kept in step with the registry keys and also
' serves as the duplicate-name check.
Imports Microsoft.Win32

Public Class frmMain

    'model names for POSLineDisplay
    Public DSP840 As String = "DSP840"
    Public DSP830_MULTINATIONAL As String = "DSP830_MultiNational"
    Public DSP830_CHINESE As String = "DSP830_Chinese"
    Public DSP830_CHINESE4X15 As String = "DSP830_Chinese(4x15)"
    Public DSP830_CHINESE2X7 As String = "DSP830_Chinese(2x7)"

    ''' <summary>
    ''' The bound of RegValue is ModelNumber - 1, giving four slots, indices 0 to 3. Field
    ''' initialisers run in declaration order, so ModelNumber must stay above RegValue or the bound
    ''' would be read as -1.
    ''' </summary>
    Private ModelNumber As Integer = 4
    Private RegValue(ModelNumber - 1) As LineDisplayProperty

    ''' <summary>
    ''' End stops the whole application at once, without raising form closing events.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        End
    End Sub

    ''' <summary>
    ''' Rebuilds lstDeviceName with one item per subkey name of the LineDisplay key, then selects
    ''' the first; with no devices the remove button is disabled.
    ''' </summary>
    Private Sub Initial_lstDeviceName()
        Dim sSubKeys() As String
        Dim sDeviceName As String
        Dim sRegKey As RegistryKey

        sRegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\OLEforRetail\ServiceOPOS\LineDisplay", True)
        Try
            ' If the LineDisplay key does not exist, OpenSubKey returned Nothing and this call
            ' throws; the empty Catch swallows that, and the list and button keep their previous
            ' state.
            sSubKeys = sRegKey.GetSubKeyNames
            sRegKey.Close()

            lstDeviceName.Items.Clear()
            For Each sDeviceName In sSubKeys
                lstDeviceName.Items.Add(sDeviceName)
            Next

            ' Selecting index 0 gives btnUnreg_Click and the double-click editor a current item to
            ' act on.
            If lstDeviceName.Items.Count > 0 Then
                lstDeviceName.SelectedIndex = 0
            Else
                btnUnreg.Enabled = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    'Check if CCO has bee registered or not
    Private Function CCOisRegistered() As Boolean
        ' The control object counts as registered exactly when its CLSID has an InprocServer32
        ' subkey under HKEY_CLASSES_ROOT; the key is opened only to test that it exists and is
        ' closed at once.
        Dim sKey As RegistryKey
        sKey = Registry.ClassesRoot.OpenSubKey("CLSID\{CCB90102-B81E-11D2-AB74-0040054C3719}\InprocServer32", True)
        If sKey Is Nothing Then
            'Not registered yet
            CCOisRegistered = False
        Else
            'Registered already
            CCOisRegistered = True
            sKey.Close()
        End If

    End Function


    ''' <summary>
    ''' Order matters: the templates must exist before the model list is built from them, and only
    ''' then are the device list and checkbox loaded from the registry.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Long

        ' Each slot holds a LineDisplayProperty or a model-specific type assignable to it.
        ' btnReg_Click uses the selected list index to pick the slot, so list order must match
        ' array order.
        RegValue(0) = New LineDisplayProperty(DSP840)
        RegValue(1) = New DSP830_DP_prorerty(DSP830_MULTINATIONAL)
        RegValue(2) = New DSP830_00_2x7_property(DSP830_CHINESE)
        RegValue(3) = New DSP830_00_4x15_property(DSP830_CHINESE)

        lstModelName.Items.Clear()
        For i = RegValue.GetLowerBound(0) To RegValue.GetUpperBound(0)
            With lstModelName
                .Items.Add(RegValue(i).ListModeName)
                ' SelectedIndex is set on every pass, so after the loop the last model, index 3,
                ' is selected.
                .SelectedIndex = i
            End With
        Next

        Call Initial_lstDeviceName()

        ' Setting Checked in code does not raise Click, so no registration runs here; only a user
        ' click reaches chkRegControlObject_Click.
        If CCOisRegistered() Then
            chkRegControlObject.Checked = True
        Else
            chkRegControlObject.Checked = False
        End If

    End Sub

    'check if device has been created in registry
    Private Function DeviceNotDuplicated(ByVal i_sDeviceName As String) As Boolean
        ' True means the name is free. FindStringExact ignores case and returns -1 when nothing
        ' matches, so "dev1" and "DEV1" count as the same device.
        Dim Index As Integer

        With lstDeviceName
            Index = .FindStringExact(i_sDeviceName, 0)
            If Index >= 0 Then
                DeviceNotDuplicated = False
            Else
                DeviceNotDuplicated = True
            End If
        End With
    End Function

  
    ''' <summary>
    ''' Creates the device's key if absent, or opens it if it already exists, and writes every
    ''' property of the parameter as a named value. The parameter RegValue hides the form's array of
    ''' the same name.
    ''' </summary>
    Private Function AddDeviceIntoReg(ByVal i_sDeviceName As String, ByVal RegValue As LineDisplayProperty) As Boolean
        Dim sKey As RegistryKey

        'Try to add new entry in Registry
        sKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\OLEforRetail\ServiceOPOS\LineDisplay\" + i_sDeviceName, RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' Returns False only when CreateSubKey gives back Nothing; exceptions from CreateSubKey or
        ' SetValue are not caught here and reach the caller.
        If sKey Is Nothing Then
            AddDeviceIntoReg = False
        Else
            With sKey
                ' SetValue picks the registry type from each property's .NET type, so an Integer
                ' is stored as a DWORD and a String as a string value.
                .SetValue("Port", RegValue.PortName)
                .SetValue("Baudrate", RegValue.Baudrate)
                .SetValue("CharacterSetList", RegValue.CharacterSetList)
                .SetValue("Command", RegValue.Command)
                .SetValue("CharacterSet", RegValue.CharacterSet)

                .SetValue("DeviceRows", RegValue.DeviceRows)
                .SetValue("DeviceColumns", RegValue.DeviceColumns)
                .SetValue("DeviceDescription", RegValue.DeviceDescription)
                .SetValue("FileName", RegValue.FileName)
                .SetValue("Parity", RegValue.Parity)
                .SetValue("Protocol", RegValue.Protocol)
                ' The empty name writes the key's default value.
                .SetValue("", RegValue.mDefault)
                .SetValue("CapBlinkRate", RegValue.CapBlinkRate)
                .SetValue("CapBrightness", RegValue.CapBrightness)
                .SetValue("CapDescriptors", RegValue.CapDescriptors)
                .SetValue("CapHMarquee", RegValue.CapHMarquee)
                .SetValue("CapVMarquee", RegValue.CapVMarquee)
                .SetValue("CapICharWait", RegValue.CapICharWait)
                .SetValue("Debug", RegValue.mDebug)
                .SetValue("CapStatisticsReporting", RegValue.CapStatisticsReporting)
                .SetValue("CapUpdateFirmware", RegValue.CapUpdateFirmware)
                .SetValue("CapUpdateStatistics", RegValue.CapUpdateStatistics)
                .SetValue("CapCompareFirmwareVersion", RegValue.CapCompareFirmwareVersion)
                .SetValue("CapBitmap", RegValue.CapBitmap)
                .SetValue("CapCustomGlyph", RegValue.CapCustomGlyph)
                .SetValue("CapMapCharacterSet", RegValue.CapMapCharacterSet)
                .SetValue("CapScreenMode", RegValue.CapScreenMode)
                .SetValue("ScreenMode", RegValue.ScreenMode)
                .SetValue("ScreenModeList", RegValue.ScreenModeList)
                .SetValue("CustomGlyphList", RegValue.CustomGlyphList)
                .SetValue("CapPowerReporting", RegValue.CapPowerReporting)
                .SetValue("CapBlink", RegValue.CapBlink)
                .SetValue("CapCharacterSet", RegValue.CapCharacterSet)
                .SetValue("CapCursorType", RegValue.CapCursorType)
                .SetValue("CapReadBack", RegValue.CapReadBack)
                .SetValue("CapReverse", RegValue.CapReverse)
                .SetValue("DeviceWindows", RegValue.DeviceWindows)
                .SetValue("GlyphHeight", RegValue.GlyphHeight)
                .SetValue("GlyphWidth", RegValue.GlyphWidth)
                .SetValue("MaximumX", RegValue.MaximumX)
                .SetValue("MaximumY", RegValue.MaxinumY)
                ' The value named Mode holds ModeName, which GetDeviceInfo reads back to show the
                ' model in the edit dialog.
                .SetValue("Mode", RegValue.ModeName)
                .SetValue("PowerState", RegValue.PowerState)
                .Close()
            End With
            AddDeviceIntoReg = True
        End If
    End Function

    'delete device from registry
    Private Function DeleteDeviceFromReg(ByVal i_sDeviceName As String) As Boolean
        ' Deletes only the device's own subkey under LineDisplay. On any failure the exception
        ' text is shown and False is returned, so callers leave the list box unchanged.
        Dim sKey As RegistryKey

        sKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\OLEforRetail\ServiceOPOS\LineDisplay", True)
        Try
            ' DeleteSubKey throws if the subkey is missing or has subkeys of its own. A missing
            ' LineDisplay key leaves sKey as Nothing, which also throws here, and every such case
            ' lands in the Catch.
            sKey.DeleteSubKey(i_sDeviceName)
            DeleteDeviceFromReg = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            DeleteDeviceFromReg = False
        Finally
            If Not sKey Is Nothing Then sKey.Close()
        End Try

    End Function


    ''' <summary>
    ''' Registers a new device from the model selected in lstModelName, with the model name offered
    ''' as the default device name.
    ''' </summary>
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Dim MySetting As New frmSetting
        Dim sDeviceName As String


        With MySetting
            .ModelName = RegValue(lstModelName.SelectedIndex).ModeName
            .DeviceName = RegValue(lstModelName.SelectedIndex).ModeName

            Call .ShowDialog()
            If (.IsOK) Then
                If DeviceNotDuplicated(.DeviceName) Then
                    sDeviceName = .DeviceName

                    ' These writes change the shared template in RegValue, so the next
                    ' registration of the same model starts from the port, name and debug level
                    ' entered here.
                    RegValue(lstModelName.SelectedIndex).PortName = .PortName
                    RegValue(lstModelName.SelectedIndex).DeviceName = .DeviceName
                    ' mDebug takes the combo's index, so the first entry stores 0 and the second
                    ' 1.
                    RegValue(lstModelName.SelectedIndex).mDebug = .cmbDebug.SelectedIndex

                    ' The name is added to the list only after the registry write succeeds,
                    ' keeping the two in step. The new item is selected and the remove button
                    ' re-enabled in case the list had been empty.
                    If AddDeviceIntoReg(sDeviceName, RegValue(lstModelName.SelectedIndex)) Then
                        lstDeviceName.Items.Add(sDeviceName)
                        lstDeviceName.SelectedIndex = lstDeviceName.Items.Count - 1
                        btnUnreg.Enabled = True
                    Else
                        MsgBox("Can't create specified device name.", MsgBoxStyle.Exclamation)
                    End If
                Else
                    MsgBox("[" & .DeviceName & "] is already used.", MsgBoxStyle.Exclamation)
                End If
            End If

        End With

    End Sub


    ''' <summary>
    ''' Fills the fields of getRegValue from the named device's key and returns 100 on success. It
    ''' returns -1 when the key is missing or any read or conversion throws; fields assigned before
    ''' such a throw keep their new values.
    ''' </summary>
    Public Function GetDeviceInfo(ByVal i_sOldDeviceName As String, ByRef getRegValue As LineDisplayProperty) As Integer
        Dim sKey As RegistryKey

        sKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\OLEforRetail\ServiceOPOS\LineDisplay\" + i_sOldDeviceName, True)

        If sKey Is Nothing Then
            GetDeviceInfo = -1
        Else
            Try
                With sKey
                    '----------------------------------------------------
                    'Write the properties from registry into propeties.
                    '----------------------------------------------------
                    getRegValue.PortName = .GetValue("Port")
                    ' GetValue returns Nothing for a value the key lacks, and that is assigned
                    ' through implicit conversion. So, up to Mode, a missing value overwrites the
                    ' field rather than keeping it, unlike the two defaulted reads below.
                    getRegValue.Baudrate = .GetValue("Baudrate")
                    getRegValue.CharacterSetList = .GetValue("CharacterSetList")
                    getRegValue.Command = .GetValue("Command")
                    getRegValue.CharacterSet = .GetValue("CharacterSet")
                    getRegValue.DeviceRows = .GetValue("DeviceRows")
                    getRegValue.DeviceColumns = .GetValue("DeviceColumns")
                    getRegValue.DeviceDescription = .GetValue("DeviceDescription")
                    getRegValue.FileName = .GetValue("FileName")
                    getRegValue.Parity = .GetValue("Parity")
                    getRegValue.Protocol = .GetValue("Protocol")
                    getRegValue.CapBlinkRate = .GetValue("CapBlinkRate")
                    getRegValue.CapBrightness = .GetValue("CapBrightness")
                    getRegValue.CapDescriptors = .GetValue("CapDescriptors")
                    getRegValue.CapHMarquee = .GetValue("CapHMarquee")
                    getRegValue.CapVMarquee = .GetValue("CapVMarquee")
                    getRegValue.CapICharWait = .GetValue("CapICharWait")
                    getRegValue.mDebug = .GetValue("Debug")
                    getRegValue.CapStatisticsReporting = .GetValue("CapStatisticsReporting")
                    getRegValue.CapUpdateFirmware = .GetValue("CapUpdateFirmware")
                    getRegValue.CapUpdateStatistics = .GetValue("CapUpdateStatistics")
                    getRegValue.CapCompareFirmwareVersion = .GetValue("CapCompareFirmwareVersion")
                    getRegValue.CapBitmap = .GetValue("CapBitmap")
                    getRegValue.CapCustomGlyph = .GetValue("CapCustomGlyph")
                    getRegValue.CapMapCharacterSet = .GetValue("CapMapCharacterSet")
                    getRegValue.CapScreenMode = .GetValue("CapScreenMode")
                    getRegValue.ScreenMode = .GetValue("ScreenMode")
                    getRegValue.ScreenModeList = .GetValue("ScreenModeList")
                    getRegValue.CustomGlyphList = .GetValue("CustomGlyphList")
                    getRegValue.CapPowerReporting = .GetValue("CapPowerReporting")
                    getRegValue.CapBlink = .GetValue("CapBlink")
                    getRegValue.CapCharacterSet = .GetValue("CapCharacterSet")
                    getRegValue.CapCursorType = .GetValue("CapCursorType")
                    getRegValue.CapReadBack = .GetValue("CapReadBack")
                    getRegValue.CapReverse = .GetValue("CapReverse")
                    getRegValue.DeviceWindows = .GetValue("DeviceWindows")
                    getRegValue.GlyphHeight = .GetValue("GlyphHeight")
                    getRegValue.GlyphWidth = .GetValue("GlyphWidth")
                    getRegValue.MaximumX = .GetValue("MaximumX")
                    getRegValue.MaxinumY = .GetValue("MaximumY")
                    getRegValue.ModeName = .GetValue("Mode")
                    ' A value the key lacks keeps the one getRegValue already holds.
                    getRegValue.mDefault = .GetValue("", getRegValue.mDefault)
                    getRegValue.PowerState = .GetValue("PowerState", getRegValue.PowerState)
                    .Close()
                End With
                GetDeviceInfo = 100
            Catch ex As Exception
                MsgBox(ex.ToString)
                GetDeviceInfo = -1
            End Try

        End If

    End Function


    ''' <summary>
    ''' Edits the selected device: its stored values are loaded and shown in frmSetting, and on OK
    ''' the key is deleted and rewritten under the dialog's name at the same list position.
    ''' </summary>
    Private Sub lstDeviceName_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDeviceName.DoubleClick
        Dim oldDeviceName As String
        Dim newDeviceName As String
        Dim getRegValue As New LineDisplayProperty
        Dim Index As Integer

        If lstDeviceName.Items.Count <= 0 Then Exit Sub

        oldDeviceName = lstDeviceName.Text

        Dim MySetting As New frmSetting

        With MySetting
            'retrive information from registry
            Call GetDeviceInfo(oldDeviceName, getRegValue)
            
            ' The return value of GetDeviceInfo is not checked, so if the read fails the dialog
            ' opens with whatever the new LineDisplayProperty already held.
            .DeviceName = oldDeviceName
            .PortName = getRegValue.PortName
            .ModelName = getRegValue.ModeName
            ' Only 0 and 1 reach the combo; any other stored debug value, such as 5 or -1, shows
            ' as index 0.
            If getRegValue.mDebug >= 0 And getRegValue.mDebug <= 1 Then
                .cmbDebug.SelectedIndex = getRegValue.mDebug
            Else
                .cmbDebug.SelectedIndex = 0
            End If

            Call .ShowDialog()
            If .IsOK Then
                newDeviceName = .DeviceName

                'Remove the item from registry first, unless the new name is another device's;
                'registry key names ignore case.
                If StrComp(newDeviceName, oldDeviceName, CompareMethod.Text) <> 0 And Not DeviceNotDuplicated(newDeviceName) Then
                    MsgBox("[" & newDeviceName & "] is already used.", MsgBoxStyle.Exclamation)
                ElseIf DeleteDeviceFromReg(oldDeviceName) Then
                    ' Index is taken before removal so the renamed item goes back at the same
                    ' position. For a list a, b, c with b renamed to d, Index is 1 and the list
                    ' becomes a, d, c.
                    Index = lstDeviceName.FindStringExact(oldDeviceName)
                    lstDeviceName.Items.RemoveAt(Index)

                    getRegValue.PortName = .PortName
                    getRegValue.mDebug = .cmbDebug.SelectedIndex

                    ' The key is rebuilt from getRegValue as GetDeviceInfo read it. If the new key
                    ' can't be made, the device is written back under its old name.
                    If Not AddDeviceIntoReg(newDeviceName, getRegValue) Then
                        MsgBox("Can't create specified device name.", MsgBoxStyle.Exclamation)
                        newDeviceName = oldDeviceName
                        ' The fallback write uses the same values, so the device stays under its
                        ' old name and the list shows that name again.
                        Call AddDeviceIntoReg(newDeviceName, getRegValue)
                    End If
                    lstDeviceName.Items.Insert(Index, newDeviceName)
                End If
            End If
        End With
    End Sub

    'Register OPOSLineDisplay.ocx file
    Private Sub chkRegControlObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRegControlObject.Click
        ' Checked already holds the new state when Click is raised, so checking registers and
        ' unchecking unregisters. Regsvr32.exe is taken from the application's folder and quoted
        ' in case that path has spaces; /s suppresses its message boxes and /u unregisters.
        If chkRegControlObject.Checked Then
            ' Shell starts the process and returns without waiting, so the checkbox shows the
            ' requested state, not a confirmed result.
            Call Shell(ControlChars.Quote & My.Application.Info.DirectoryPath + "\Regsvr32.exe" & ControlChars.Quote & " OPOSLineDisplay.ocx /s", AppWinStyle.NormalNoFocus)
        Else
            Call Shell(ControlChars.Quote & My.Application.Info.DirectoryPath + "\Regsvr32.exe" & ControlChars.Quote & " OPOSLineDisplay.ocx /u /s", AppWinStyle.NormalNoFocus)
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected device's key, then its list item, and moves the selection to the item
    ''' that took its place.
    ''' </summary>
    Private Sub btnUnreg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnreg.Click
        Dim Index As Integer

        With lstDeviceName
            'First remove it from registry; if that fails, the list keeps it too.
            If Not DeleteDeviceFromReg(.Text) Then Exit Sub

            'Remove the item from listbox
            Index = lstDeviceName.SelectedIndex
            .Items.RemoveAt(Index)

            ' After removal the same index points at the next item. When the last item was
            ' removed, that index is out of range and the new last item is chosen: removing index
            ' 2 of 3 leaves a count of 2 and selects index 1.
            If .Items.Count > 0 Then
                If Index < .Items.Count Then
                    .SelectedIndex = Index
                Else
                    .SelectedIndex = .Items.Count - 1
                End If
            Else                                'If no item, then disable unreg button
                btnUnreg.Enabled = False
            End If
        End With

    End Sub

End Class
