''' <summary>
''' A settings dialog that lets the user choose a device name and a COM port for a line display
''' model, and run a health check on that port. The caller sets ModelName, DeviceName and PortName
''' before showing the form, then reads IsOK, DeviceName and PortName after it closes. The port list
''' index maps straight to the port number, so index i is always "COM" &amp; (i + 1). The health
''' check first builds the port settings through PrepareCheckHealthMsg and only calls ZoraLDPort
''' when that returns 100.
''' </summary>
Public Class frmSetting

#Region " Function Declarations "

    ''' <summary>
    ''' External Unicode entry point taking the display mode, port name and port init string; both
    ''' strings are passed ByRef, so the library may write back into them.
    ''' </summary>
    Public Declare Unicode Function ZoraLDPort Lib "RegCheckHealth.dll" _
                                   (ByVal iModel As Integer, _
                                    ByRef o_sPortName As String, _
                                    ByRef o_psPortInit As String) As Integer

    ''' <summary>
    ''' Fills the list with COM1 to COM255 in order and then selects the port held in mPortName, so
    ''' PortName must be set before the form loads.
    ''' </summary>
    Private Sub Initial_cboPort()

        ' Initial COM Port List
        Dim DeviceID As Integer
        Dim DeviceArrayLoop As Integer
        Dim strTempString As String
        Dim NotInService(0) As String
        Dim DeviceArraySize As Integer

        ' Clear out the combo box contents
        cboPort.Items.Clear()

        For DeviceID = 1 To 255
            ' Get a Device filename based on the the loop counter - DeviceID
            strTempString = "COM" & DeviceID.ToString

            ' Check if the file is in the Service (array)
            For DeviceArrayLoop = 1 To DeviceArraySize
                ' if its in the array then add "(*)" to the end of the name for display purposes
                If NotInService(DeviceArrayLoop - 1) = strTempString Then
                    ' Only the displayed text gains the marker; the item's position, which the
                    ' rest of the form turns back into a port number, is unchanged.
                    strTempString = strTempString & " (*)"
                End If
            Next
            ' Add the device to the combo box
            cboPort.Items.Add(strTempString)
        Next

        If Not mPortName = "" Then
            ' Skips the "COM" prefix and converts the rest to a zero-based index, e.g. "COM4"
            ' gives Val("4") = 4 and index 3.
            cboPort.SelectedIndex = CInt(Val(mPortName.Substring(3)) - 1)
        Else
            cboPort.SelectedIndex = 0
        End If

    End Sub

#End Region


#Region " Form Level Variablen "

    Private mModelName As String
    Private mDeviceName As String
    Private mPortName As String

    Private mIsOK As Boolean

#End Region


#Region " Form Level Events "

    Private Sub frmSetting_Load _
                (ByVal sender As System.Object, _
                 ByVal e As System.EventArgs) _
                 Handles MyBase.Load

        ' Starts as not confirmed, so closing by any route other than OK reports IsOK as False.
        mIsOK = False

        Initial_cboPort()

        ' Falls back to the first debug choice when the designer left none selected.
        If cmbDebug.SelectedIndex < 0 Then
            cmbDebug.SelectedIndex = 0
        End If

    End Sub

#End Region


#Region " Form Level Property "

    Public WriteOnly Property ModelName() As String
        Set(ByVal Value As String)
            mModelName = Value
            txtModelName.Text = mModelName
        End Set

    End Property

    ''' <summary>
    ''' The getter reads the text box, so it returns the user's edits and also stores them in
    ''' mDeviceName.
    ''' </summary>
    Public Property DeviceName() As String
        Get
            mDeviceName = txtDeviceName.Text
            Return mDeviceName
        End Get
        Set(ByVal Value As String)
            mDeviceName = Value
            txtDeviceName.Text = mDeviceName
        End Set
    End Property

    ''' <summary>
    ''' The getter rebuilds the name from the current selection, e.g. index 2 gives "COM3"; the
    ''' setter only stores the value for Initial_cboPort and Reset to select.
    ''' </summary>
    Public Property PortName() As String
        Get
            mPortName = "COM" & (cboPort.SelectedIndex + 1).ToString
            Return mPortName
        End Get
        Set(ByVal Value As String)
            mPortName = Value
        End Set
    End Property

    Public ReadOnly Property IsOK() As Boolean
        Get
            Return mIsOK
        End Get
    End Property

#End Region


#Region " Button Event "

    Private Sub btnOK_Click _
                (ByVal sender As System.Object, _
                 ByVal e As System.EventArgs) _
                 Handles btnOK.Click

        mIsOK = True
        Me.Close()

    End Sub

    Private Sub btnCancel_Click _
                (ByVal sender As System.Object, _
                 ByVal e As System.EventArgs) _
                 Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub btnDefault_Click _
                (ByVal sender As System.Object, _
                 ByVal e As System.EventArgs) _
                 Handles btnDefault.Click

        ' Default settings are a device name equal to the model name and port COM1.
        txtDeviceName.Text = txtModelName.Text
        cboPort.SelectedIndex = 0

    End Sub

    Private Sub btnReset_Click _
                (ByVal sender As System.Object, _
                 ByVal e As System.EventArgs) _
                 Handles btnReset.Click

        ' Restores the last stored device name and port, using the same prefix-to-index conversion
        ' as Initial_cboPort.
        txtDeviceName.Text = mDeviceName

        If Not mPortName = "" Then
            cboPort.SelectedIndex = CInt(Val(mPortName.Substring(3)) - 1)
        Else
            cboPort.SelectedIndex = 0
        End If

    End Sub

    Private Sub CheckHealth_Click _
                (ByVal sender As System.Object, _
                 ByVal e As System.EventArgs) _
                 Handles btnCheckHealth.Click

        Dim iCheckHealthResult As Integer = 0
        Dim iDSPMode As Integer
        Dim sPortName As String

        sPortName = "COM" & (cboPort.SelectedIndex + 1).ToString

        iDSPMode = 0

        Dim sPortInit As String = ""

        Cursor = Cursors.WaitCursor

        ' Prepare Check Health Message
        iCheckHealthResult = PrepareCheckHealthMsg(iDSPMode, sPortInit)

        ' 100 means the model was recognised and sPortInit was built; any other result skips the
        ' port call.
        If iCheckHealthResult = 100 Then
            iCheckHealthResult = ZoraLDPort(iDSPMode, sPortName, sPortInit)
        Else
            MsgBox("ERR_DEVICE_MODE_NAME", MsgBoxStyle.Exclamation, "CheckHealth")
        End If

        Cursor = Cursors.Default

    End Sub

#End Region


    ''' <summary>
    ''' Builds sPortInit as "baud,parity,8,1" and sets iDSPMode from the model name, returning 100
    ''' on success or -1 for an unknown model. For example, 9600 baud with EVEN parity gives
    ''' "9600,E,8,1".
    ''' </summary>
    Public Function PrepareCheckHealthMsg(ByRef iDSPMode As Integer, ByRef sPortInit As String) As Integer
        Dim LineDisplayRec As LineDisplayProperty

        ' PortInit's Variables
        Dim LD_PORT_BAUDRATE As String = ""
        Dim LD_PORT_DATABITS As String
        Dim LD_PORT_PARITY As String = ""
        Dim LD_PORT_STOPBITS As String

        ' Define DSP Name
        Dim DSPName As String

        LD_PORT_DATABITS = "8"              ' Fix => 8
        LD_PORT_STOPBITS = "1"              ' Fix => 1

        '////////////////////////////////////////////////////////////////////////////////////////////////////
        LineDisplayRec = New LineDisplayProperty

        DSPName = Me.txtModelName.Text

        ' When the device info lookup does not return 100, the fixed values are used instead,
        ' giving "19200,N,8,1".
        If frmMain.GetDeviceInfo(DSPName, LineDisplayRec) = 100 Then
            LD_PORT_BAUDRATE = LineDisplayRec.Baudrate

            ' Converts the parity name to its single-letter form; any other name becomes a space.
            Select Case LineDisplayRec.Parity
                Case "NONE"
                    LD_PORT_PARITY = "N"
                Case "ODD"
                    LD_PORT_PARITY = "O"
                Case "EVEN"
                    LD_PORT_PARITY = "E"
                Case "MARK"
                    LD_PORT_PARITY = "M"
                Case Else
                    LD_PORT_PARITY = " "
            End Select
            '////////////////////////////////////////////////////////////////////////////////////////////////////

        Else    ' Can't get terminal device info
            LD_PORT_BAUDRATE = "19200"          ' Fix Baudrate => 19200
            LD_PORT_PARITY = "N"                ' Fix Parity => "N"
        End If

        ' Both 830 variants share mode 830; for any other model the method returns early and
        ' leaves sPortInit unchanged.
        Select Case Me.txtModelName.Text
            Case frmMain.DSP840
                iDSPMode = 840
            Case frmMain.DSP830_MULTINATIONAL
                iDSPMode = 830
            Case frmMain.DSP830_CHINESE
                iDSPMode = 830
            Case Else
                Return -1
        End Select

        sPortInit = LD_PORT_BAUDRATE & "," & LD_PORT_PARITY & "," & LD_PORT_DATABITS & "," & LD_PORT_STOPBITS

        Return 100

    End Function

End Class
