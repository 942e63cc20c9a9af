Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.EOS_Remote_Controler.Fenetre
        End Sub

    End Class

End Namespace
