Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.OPOS_POSLineDisplay_Register.frmMain
        End Sub

    End Class
End Namespace
