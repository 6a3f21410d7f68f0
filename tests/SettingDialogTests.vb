Public Class SettingDialogTests
    Inherits WindowTest

    <Fact>
    Public Sub DefaultResetAndCancel_EditNothingUntilOK()
        Dim frm As frmMain = StartMain()
        ' Model index 3 is registered as lane1 on COM3, and Reg leaves it selected, so the
        ' double-click below opens that device.
        RegisterDevice(frm, 3, "lane1", 2, 0)
        Dim afterDefault As String = Nothing
        Dim afterReset As String = Nothing
        WhenSettingShown(Sub(dlg)
                             dlg.txtDeviceName.Text = "lane9"
                             dlg.cboPort.SelectedIndex = 7
                             dlg.btnDefault.PerformClick()
                             afterDefault = dlg.txtDeviceName.Text & " " & dlg.cboPort.Text
                             dlg.btnReset.PerformClick()
                             afterReset = dlg.txtDeviceName.Text & " " & dlg.cboPort.Text
                             dlg.txtDeviceName.Text = "lane9"
                             dlg.btnCancel.PerformClick()
                         End Sub)

        Raise(frm.lstDeviceName, "DoubleClick")

        ' Default fills in the model's name and COM1, Reset brings back the stored lane1 and COM3,
        ' and Cancel then writes nothing, so lane9 is never created.
        Assert.Equal("DSP830_Chinese COM1", afterDefault)
        Assert.Equal("lane1 COM3", afterReset)
        Assert.Equal("COM3", DeviceKey("lane1").GetValue("Port"))
        Assert.Null(DeviceKey("lane9"))
        Assert.Equal({"lane1"}, frm.lstDeviceName.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub CheckHealth_UsesSettingsOfDeviceNamedAsModel()
        Dim frm As frmMain = StartMain()
        RegisterDevice(frm, 0, "DSP840", 2, 0)
        Using sKey As RegistryKey = Registry.LocalMachine.OpenSubKey(LineDisplayKey & "\DSP840", True)
            ' Parity is set outside the form; Check Health sending E for EVEN shows that its
            ' settings come from the stored device named like the model.
            sKey.SetValue("Parity", "EVEN")
        End Using

        CheckHealthThenCancel()
        Raise(frm.lstDeviceName, "DoubleClick")

        Assert.Equal("840 CheckHealth 19200,E,8,1" & vbCrLf, File.ReadAllText(Path.Combine(TempFolder, "COM3")))
    End Sub

    <Fact>
    Public Sub CheckHealth_UsesFixedSettingsWithoutDeviceNamedAsModel()
        Dim frm As frmMain = StartMain()
        frm.lstModelName.SelectedIndex = 1

        CheckHealthThenCancel()
        ' No device bears the model's name here, so the line goes to COM1 with N parity.
        frm.btnReg.PerformClick()

        Assert.Equal("830 CheckHealth 19200,N,8,1" & vbCrLf, File.ReadAllText(Path.Combine(TempFolder, "COM1")))
    End Sub

    <Fact>
    Public Sub CheckHealth_RefusesUnknownModel()
        ' The device is written before the form starts, with a model name the form doesn't know.
        Using sKey As RegistryKey = Registry.LocalMachine.CreateSubKey(LineDisplayKey & "\lane1")
            sKey.SetValue("Port", "COM2")
            sKey.SetValue("Mode", "DSP999")
        End Using
        Dim frm As frmMain = StartMain()
        Dim sMessage As String = Nothing
        WhenMessageShown(Sub(s) sMessage = s)

        CheckHealthThenCancel()
        Raise(frm.lstDeviceName, "DoubleClick")

        Assert.Equal("ERR_DEVICE_MODE_NAME", sMessage)
        ' No COM file exists, so nothing was sent after the refusal.
        Assert.Empty(Directory.GetFiles(TempFolder, "COM*"))
    End Sub

    ''' <summary>Answers the next dialog by clicking Check Health, then Cancel.</summary>
    Private Sub CheckHealthThenCancel()
        ' Cancel follows so the dialog closes without registering or changing a device.
        WhenSettingShown(Sub(dlg)
                             dlg.btnCheckHealth.PerformClick()
                             dlg.btnCancel.PerformClick()
                         End Sub)
    End Sub

End Class
