Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.FM302_Control.frmFM302_Control
        End Sub

    End Class

End Namespace
