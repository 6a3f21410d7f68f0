''' <summary>
''' Stand-in for Windows' Regsvr32.exe, which can't be had here. Like the real tool it takes a
''' control file name, /u and /s. The file is looked for in this program's folder, then in the
''' current one; the class id it names is registered by writing HKCR\CLSID\{class id}\InprocServer32
''' with the file's full path as default value, and /u deletes that CLSID key. Exits 0 on success.
''' </summary>
Module Regsvr32

    Function Main(ByVal args() As String) As Integer
        Dim sFileName As String = ""
        Dim bUnregister As Boolean = False
        Dim bSilent As Boolean = False

        For Each sArg As String In args
            Select Case sArg.ToLower
                Case "/u"
                    bUnregister = True
                Case "/s"
                    bSilent = True
                Case Else
                    sFileName = sArg
            End Select
        Next

        ' Started as "folder\Regsvr32.exe", so the backslash too ends the folder.
        Dim sOwnFolder As String = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar))
        Dim sPath As String = Path.Combine(sOwnFolder, sFileName)
        If sFileName = "" OrElse Not File.Exists(sPath) Then sPath = Path.GetFullPath(sFileName)
        If Not File.Exists(sPath) Then Return Report(bSilent, "[" & sFileName & "] was not found.", 3)

        Dim mClassId As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(File.ReadAllText(sPath), "\{[0-9A-Fa-f]{8}(-[0-9A-Fa-f]{4}){3}-[0-9A-Fa-f]{12}\}")
        If Not mClassId.Success Then Return Report(bSilent, "[" & sPath & "] names no class id.", 4)

        If bUnregister Then
            Registry.ClassesRoot.DeleteSubKeyTree("CLSID\" & mClassId.Value, False)
            Return Report(bSilent, "Unregistered " & mClassId.Value & " (" & sPath & ").", 0)
        End If

        Dim sKey As RegistryKey = Registry.ClassesRoot.CreateSubKey("CLSID\" & mClassId.Value & "\InprocServer32")
        sKey.SetValue("", sPath)
        sKey.Close()
        Return Report(bSilent, "Registered " & mClassId.Value & " (" & sPath & ").", 0)
    End Function

    Private Function Report(ByVal bSilent As Boolean, ByVal sMessage As String, ByVal iExitCode As Integer) As Integer
        If Not bSilent Then Console.WriteLine(sMessage)
        Return iExitCode
    End Function

End Module
