' The update check at start, against the update server that setup.sh starts on updates.example.
Public Class UpdateTests

    Private Const UpdateFolder As String = RunFolder & "/updates"

    <Fact>
    Public Sub ANewerVersionIsOfferedAndTheFormCloses()
        Try
            ' V2 differs from the V1 form title, so the start-up check offers it; Finally puts V1
            ' back so other tests see no newer version.
            Publish("手机信使 V2")
            Dim form = Open(False, "有新版本了", DialogResult.Yes)
            Assert.Equal({"有新版本了"}, Asked)
            Assert.True(Browsed("http://shoujixinshi.example"))
            Assert.True(form.IsDisposed)
        Finally
            Publish("手机信使 V1")
        End Try
    End Sub

    <Fact>
    Public Sub TheSameVersionOrNoServerLeavesTheFormOpen()
        NothingIsOfferedAndTheFormStaysOpen()
        Try
            ' A trailing line break must not make the same version look newer.
            Publish("手机信使 V1" & vbCrLf)
            NothingIsOfferedAndTheFormStaysOpen()
            ' With the update server stopped, the start-up check must fail without any message
            ' box.
            Run("pkill -f 'http.server 80'; sleep 0.5")
            NothingIsOfferedAndTheFormStaysOpen()
        Finally
            Publish("手机信使 V1")
            ' setsid in a backgrounded subshell keeps the restarted server alive after bash exits,
            ' and the sleep gives it time to bind.
            Run("(setsid python3 -m http.server 80 --bind 127.0.0.1 --directory " & UpdateFolder & " >> " & RunFolder & "/updates.log 2>&1 &); sleep 1")
        End Try
    End Sub

    Private Sub NothingIsOfferedAndTheFormStaysOpen()
        Using form = Open(False)
            Assert.Empty(Asked)
            Assert.True(form.Visible)
        End Using
    End Sub

    Private Sub Publish(version As String)
        File.WriteAllBytes(UpdateFolder & "/shoujixinshi.txt", Encoding.GetEncoding("GB2312").GetBytes(version))
    End Sub

    Private Sub Run(command As String)
        ' The command is wrapped in double quotes, so it may hold only single quotes, as the calls
        ' above do.
        Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("bash", "-c """ & command & """") With {.UseShellExecute = False}).WaitForExit()
    End Sub

End Class
