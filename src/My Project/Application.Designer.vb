Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MPMessenger.index
        End Sub

    End Class

End Namespace
