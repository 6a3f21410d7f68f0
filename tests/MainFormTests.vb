''' <summary>
''' Drives the main form through its default instance and checks what it writes to the registry.
''' Each test starts from the empty LineDisplay and CLSID keys that the WindowTest constructor
''' leaves. It acts through RegisterDevice, Raise and the dialog and message answers, then reads
''' keys back with DeviceKey. Answers are queued before the action that opens the window, because
''' the action returns only after that modal window has closed.
''' </summary>
Public Class MainFormTests
    Inherits WindowTest

    <Fact>
    Public Sub Start_ListsModelsStoredDevicesAndControlObjectState()
        ' Both keys are written before StartMain, as the assertions check what the form shows
        ' straight after starting; the CLSID key is the same InprocServer32 key that
        ' ClickAndReadServer watches.
        Registry.LocalMachine.CreateSubKey(LineDisplayKey & "\lane7").Close()
        Registry.ClassesRoot.CreateSubKey("CLSID\{CCB90102-B81E-11D2-AB74-0040054C3719}\InprocServer32").Close()

        Dim frm As frmMain = StartMain()

        Assert.Equal({"DSP840", "DSP830_MultiNational", "DSP830_Chinese(2x7)", "DSP830_Chinese(4x15)"}, frm.lstModelName.Items.Cast(Of String)())
        ' The test makes no selection, so index 3, the last model, is the one the form selects on
        ' start.
        Assert.Equal(3, frm.lstModelName.SelectedIndex)
        Assert.Equal({"lane7"}, frm.lstDeviceName.Items.Cast(Of String)())
        Assert.True(frm.chkRegControlObject.Checked)
    End Sub

    <Fact>
    Public Sub Reg_WritesModelPresetWithPortAndDebug()
        Dim frm As frmMain = StartMain()

        RegisterDevice(frm, 1, "lane1", 2, 1)

        Dim sKey As RegistryKey = DeviceKey("lane1")
        ' Port index 2 gives COM3, as the port list counts from COM1; debug index 1 is stored as
        ' 1.
        Assert.Equal("COM3", sKey.GetValue("Port"))
        Assert.Equal("1", CStr(sKey.GetValue("Debug")))
        Assert.Equal("4", CStr(sKey.GetValue("DeviceRows")))
        Assert.Equal("30", CStr(sKey.GetValue("DeviceColumns")))
        Assert.Equal("149,150,151,152,153,154,155,156,158,159,160,437", sKey.GetValue("CharacterSetList"))
        Assert.Equal("DSP830_MultiNational", sKey.GetValue("Mode"))
        Assert.Equal("DSP830_MultiNational OPOS POSLineDisplay.", sKey.GetValue("DeviceDescription"))
        Assert.Equal("lane1", frm.lstDeviceName.SelectedItem)
        Assert.True(frm.btnUnreg.Enabled)
    End Sub

    <Fact>
    Public Sub Reg_RefusesNameAlreadyListed()
        Dim frm As frmMain = StartMain()
        RegisterDevice(frm, 0, "lane1", 2, 0)
        Dim sMessage As String = Nothing
        WhenMessageShown(Sub(s) sMessage = s)

        ' The upper-case name is refused, so names are compared without regard to case, and the
        ' first device's port and model stay as first written.
        RegisterDevice(frm, 1, "LANE1", 4, 1)

        Assert.Equal("[LANE1] is already used.", sMessage)
        Assert.Equal("COM3", DeviceKey("lane1").GetValue("Port"))
        Assert.Equal("DSP840", DeviceKey("lane1").GetValue("Mode"))
        Assert.Equal(1, frm.lstDeviceName.Items.Count)
    End Sub

    <Fact>
    Public Sub DoubleClick_ShowsStoredDeviceAndRewritesItUnderNewName()
        Dim frm As frmMain = StartMain()
        RegisterDevice(frm, 2, "lane1", 2, 1)
        RegisterDevice(frm, 0, "lane2", 0, 0)
        frm.lstDeviceName.SelectedIndex = 0
        Dim shown As String = Nothing
        WhenSettingShown(Sub(dlg)
                             shown = dlg.txtDeviceName.Text & " " & dlg.cboPort.Text & " " & dlg.txtModelName.Text & " " & dlg.cmbDebug.Text
                             dlg.txtDeviceName.Text = "lane9"
                             dlg.cboPort.SelectedIndex = 5
                             dlg.cmbDebug.SelectedIndex = 0
                             dlg.btnOK.PerformClick()
                         End Sub)

        Raise(frm.lstDeviceName, "DoubleClick")

        ' Model index 2 is listed as DSP830_Chinese(2x7) but is shown and stored as
        ' DSP830_Chinese, and debug index 1 is shown as True.
        Assert.Equal("lane1 COM3 DSP830_Chinese True", shown)
        Assert.Null(DeviceKey("lane1"))
        Dim sKey As RegistryKey = DeviceKey("lane9")
        Assert.Equal("COM6", sKey.GetValue("Port"))
        Assert.Equal("0", CStr(sKey.GetValue("Debug")))
        Assert.Equal("DSP830_Chinese", sKey.GetValue("Mode"))
        Assert.Equal("7", CStr(sKey.GetValue("DeviceColumns")))
        ' The renamed device takes lane1's place in the list rather than going to the end.
        Assert.Equal({"lane9", "lane2"}, frm.lstDeviceName.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub DoubleClick_RefusesAnotherDevicesNameAndKeepsStoredValues()
        Dim frm As frmMain = StartMain()
        RegisterDevice(frm, 0, "lane1", 0, 0)
        RegisterDevice(frm, 1, "lane2", 1, 0)
        Using sKey As RegistryKey = Registry.LocalMachine.OpenSubKey(LineDisplayKey & "\lane1", True)
            ' Values the form never writes are added outside it, to show that a later rewrite
            ' keeps them.
            sKey.SetValue("", "Other.Service")
            sKey.SetValue("PowerState", 2001)
        End Using
        frm.lstDeviceName.SelectedIndex = 0
        Dim sMessage As String = Nothing
        WhenMessageShown(Sub(s) sMessage = s)
        WhenSettingShown(Sub(dlg)
                             dlg.txtDeviceName.Text = "LANE2"
                             dlg.btnOK.PerformClick()
                         End Sub)

        Raise(frm.lstDeviceName, "DoubleClick")

        Assert.Equal("[LANE2] is already used.", sMessage)
        Assert.Equal("DSP830_MultiNational", DeviceKey("lane2").GetValue("Mode"))
        Assert.Equal({"lane1", "lane2"}, frm.lstDeviceName.Items.Cast(Of String)())

        ' The dialog opens afresh after the refused rename and only the port changes, so lane1
        ' itself is rewritten.
        WhenSettingShown(Sub(dlg)
                             dlg.cboPort.SelectedIndex = 4
                             dlg.btnOK.PerformClick()
                         End Sub)
        Raise(frm.lstDeviceName, "DoubleClick")

        Dim sKept As RegistryKey = DeviceKey("lane1")
        Assert.Equal("COM5", sKept.GetValue("Port"))
        Assert.Equal("Other.Service", sKept.GetValue(""))
        Assert.Equal("2001", CStr(sKept.GetValue("PowerState")))
    End Sub

    <Fact>
    Public Sub Unreg_RemovesDeviceMovesSelectionAndDisablesWhenEmpty()
        Dim frm As frmMain = StartMain()
        RegisterDevice(frm, 0, "lane1", 0, 0)
        RegisterDevice(frm, 0, "lane2", 1, 0)
        RegisterDevice(frm, 0, "lane3", 2, 0)
        RegisterDevice(frm, 0, "lane4", 3, 0)

        ' Each removal keeps the selected index, moved back to the last item when it runs past the
        ' end: removing lane4 at index 3 leaves three items, so index 2, lane3, is selected;
        ' removing lane2 at index 1 leaves lane3 at that index.
        frm.btnUnreg.PerformClick()
        Assert.Null(DeviceKey("lane4"))
        Assert.Equal("lane3", frm.lstDeviceName.SelectedItem)

        frm.lstDeviceName.SelectedIndex = 1
        frm.btnUnreg.PerformClick()
        Assert.Equal("lane3", frm.lstDeviceName.SelectedItem)

        ' These two clicks remove lane3 and then lane1; the empty list leaves the button disabled.
        frm.btnUnreg.PerformClick()
        frm.btnUnreg.PerformClick()
        Assert.Null(DeviceKey("lane1"))
        Assert.Empty(frm.lstDeviceName.Items)
        Assert.False(frm.btnUnreg.Enabled)
    End Sub

    <Fact>
    Public Sub ControlObject_RegistersAndUnregistersTheOcx()
        ' In the program the exe is the entry assembly, whose folder My.Application.Info gives; here
        ' the test host is, so Mono's VB runtime is handed the program's assembly instead.
        GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(
            OPOS_POSLineDisplay_Register.My.MyProject.Application, New ApplicationServices.AssemblyInfo(GetType(frmMain).Assembly))
        ' The constructor deleted the CLSID key, so the box starts unchecked.
        Dim frm As frmMain = StartMain()
        Assert.False(frm.chkRegControlObject.Checked)

        ' The first click registers the control from the program's folder, the second removes the
        ' key, and the third registers it again so the new instance started below finds it.
        Assert.Equal(Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "OPOSLineDisplay.ocx"), ClickAndReadServer(frm))
        Assert.Null(ClickAndReadServer(frm))
        ClickAndReadServer(frm)

        CloseMain()
        Assert.True(StartMain().chkRegControlObject.Checked)
    End Sub

    ''' <summary>
    ''' Clicks the Control Object box and waits for Regsvr32 to change the control's registration;
    ''' returns the server path then registered, or Nothing. Each read closes its key, as Mono
    ''' keeps an open key's state for the process.
    ''' </summary>
    Private Shared Function ClickAndReadServer(ByVal frm As frmMain) As String
        ' The state before the click is kept so the loop can tell when the registration has
        ' changed.
        Dim bWasRegistered As Boolean = frm.chkRegControlObject.Checked
        Raise(frm.chkRegControlObject, "Click")
        Dim deadline As Date = Now.AddSeconds(20)
        Do
            Threading.Thread.Sleep(100)
            Using sKey As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID\{CCB90102-B81E-11D2-AB74-0040054C3719}\InprocServer32")
                ' On timeout the current value is returned instead, Nothing when the key is
                ' absent, so a stalled Regsvr32 fails the assertion rather than hanging the test.
                If (sKey IsNot Nothing) <> bWasRegistered OrElse Now > deadline Then Return CStr(sKey?.GetValue(""))
            End Using
        Loop
    End Function

End Class
