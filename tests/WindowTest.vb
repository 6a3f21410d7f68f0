<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs frmMain as the program's default instance, under Xvfb, with Mono's registry and the
''' stand-in serial ports in a fresh temporary folder. Modal windows are answered by a timer
''' that ticks inside their message loop.
''' </summary>
Public MustInherit Class WindowTest
    Implements IDisposable

    Protected Const LineDisplayKey As String = "SOFTWARE\OLEforRetail\ServiceOPOS\LineDisplay"
    Protected Shared ReadOnly TempFolder As String = CreateTempFolder()

    Private Shared Function CreateTempFolder() As String
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(sFolder)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(sFolder, "registry"))
        Environment.SetEnvironmentVariable("REGCHECKHEALTH_PORT_DIR", sFolder)
        Return sFolder
    End Function

    Protected Sub New()
        ' TempFolder comes first, as it points the registry at its folder.
        For Each sPort As String In Directory.GetFiles(TempFolder, "COM*")
            File.Delete(sPort)
        Next
        Registry.LocalMachine.DeleteSubKeyTree(LineDisplayKey, False)
        Registry.ClassesRoot.DeleteSubKeyTree("CLSID", False)
    End Sub

    Protected Function StartMain() As frmMain
        Dim frm As frmMain = OPOS_POSLineDisplay_Register.My.MyProject.Forms.frmMain
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Closes the default instance, so the next StartMain loads a new one.</summary>
    Protected Sub CloseMain()
        OPOS_POSLineDisplay_Register.My.MyProject.Forms.frmMain.Dispose()
    End Sub

    ''' <summary>Calls answer with the next frmSetting that opens.</summary>
    Protected Sub WhenSettingShown(ByVal answer As Action(Of frmSetting))
        WhenShown(Function(f) TypeOf f Is frmSetting, Sub(f) answer(DirectCast(f, frmSetting)))
    End Sub

    ''' <summary>Closes the next message box that opens and calls answer with its text.</summary>
    Protected Sub WhenMessageShown(ByVal answer As Action(Of String))
        WhenShown(Function(f) f.GetType().Name = "MessageBoxForm",
                  Sub(f)
                      answer(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)))
                      f.Close()
                  End Sub)
    End Sub

    Private Sub WhenShown(ByVal match As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If f.Visible AndAlso match(f) Then
                                         tmr.Dispose()
                                         answer(f)
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>Raises a control's event as a user's action would, e.g. "Click" or "DoubleClick".</summary>
    Protected Shared Sub Raise(ByVal ctl As Control, ByVal sEvent As String)
        GetType(Control).GetMethod("On" & sEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>Reg -> for the model at modelIndex, answering the dialog with name, port and debug.</summary>
    Protected Sub RegisterDevice(ByVal frm As frmMain, ByVal modelIndex As Integer, ByVal sName As String, ByVal portIndex As Integer, ByVal debugIndex As Integer)
        frm.lstModelName.SelectedIndex = modelIndex
        WhenSettingShown(Sub(dlg)
                             dlg.txtDeviceName.Text = sName
                             dlg.cboPort.SelectedIndex = portIndex
                             dlg.cmbDebug.SelectedIndex = debugIndex
                             dlg.btnOK.PerformClick()
                         End Sub)
        frm.btnReg.PerformClick()
    End Sub

    Protected Shared Function DeviceKey(ByVal sName As String) As RegistryKey
        Return Registry.LocalMachine.OpenSubKey(LineDisplayKey & "\" & sName)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMain()
    End Sub

End Class
