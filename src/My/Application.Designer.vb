Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.mykadpro_demo.frmMain
        End Sub
    End Class
End Namespace
