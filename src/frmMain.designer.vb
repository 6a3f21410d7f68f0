<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.chkRegControlObject = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnUnreg = New System.Windows.Forms.Button
        Me.btnReg = New System.Windows.Forms.Button
        Me.lstDeviceName = New System.Windows.Forms.ListBox
        Me.lstModelName = New System.Windows.Forms.ListBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkRegControlObject
        '
        Me.chkRegControlObject.AutoSize = True
        Me.chkRegControlObject.Location = New System.Drawing.Point(18, 12)
        Me.chkRegControlObject.Name = "chkRegControlObject"
        Me.chkRegControlObject.Size = New System.Drawing.Size(93, 16)
        Me.chkRegControlObject.TabIndex = 0
        Me.chkRegControlObject.Text = "Control Object"
        Me.chkRegControlObject.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnUnreg)
        Me.GroupBox1.Controls.Add(Me.btnReg)
        Me.GroupBox1.Controls.Add(Me.lstDeviceName)
        Me.GroupBox1.Controls.Add(Me.lstModelName)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 34)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(392, 137)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Service Object"
        '
        'btnUnreg
        '
        Me.btnUnreg.Location = New System.Drawing.Point(167, 82)
        Me.btnUnreg.Name = "btnUnreg"
        Me.btnUnreg.Size = New System.Drawing.Size(70, 23)
        Me.btnUnreg.TabIndex = 3
        Me.btnUnreg.Text = "<- Unreg"
        Me.btnUnreg.UseVisualStyleBackColor = True
        '
        'btnReg
        '
        Me.btnReg.Location = New System.Drawing.Point(166, 33)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(70, 23)
        Me.btnReg.TabIndex = 2
        Me.btnReg.Text = "Reg ->"
        Me.btnReg.UseVisualStyleBackColor = True
        '
        'lstDeviceName
        '
        Me.lstDeviceName.FormattingEnabled = True
        Me.lstDeviceName.ItemHeight = 12
        Me.lstDeviceName.Location = New System.Drawing.Point(250, 21)
        Me.lstDeviceName.Name = "lstDeviceName"
        Me.lstDeviceName.Size = New System.Drawing.Size(134, 100)
        Me.lstDeviceName.TabIndex = 1
        '
        'lstModelName
        '
        Me.lstModelName.FormattingEnabled = True
        Me.lstModelName.ItemHeight = 12
        Me.lstModelName.Location = New System.Drawing.Point(8, 21)
        Me.lstModelName.Name = "lstModelName"
        Me.lstModelName.Size = New System.Drawing.Size(147, 100)
        Me.lstModelName.TabIndex = 0
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(114, 180)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(171, 23)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 214)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkRegControlObject)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OPOS POSLineDisplay Register"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkRegControlObject As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnUnreg As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents lstDeviceName As System.Windows.Forms.ListBox
    Friend WithEvents lstModelName As System.Windows.Forms.ListBox
    Friend WithEvents btnExit As System.Windows.Forms.Button

End Class
