' A desktop window for sending a short text as an email to a phone mailbox address. When shown it
' runs one-time first-use prompts and restores the last address from the registry, and on closing
' it writes the address back. The send button checks the body and address, tests the network with
' a ping and picks one of four sender accounts at random. It then calls fasongrun, sharing the
' subject through zhutix and the failure text through shibaiyuanyin. On load a background worker
' compares a downloaded version string with the window title and, if they differ, offers a
' download and closes the form.
Imports System.Net.Mail

Public Class index

#Region "变量"

    '邮件主题
    Private zhutix As String

    '失败原因
    Private shibaiyuanyin As String

    '程序标题
    Private metext As String

    '是否有新版本
    Private xinbanben As Boolean

#End Region


#Region "实现鼠标单击时清空文本框内容代码块"

    Private Sub zhuti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles zhuti.Click
        ' The hint text is cleared only while it is still exactly the placeholder, so clicking
        ' into typed text keeps it.
        If zhuti.Text = "相当于邮件标题，可忽略不写" Then
            zhuti.Clear()
        End If
    End Sub

    Private Sub dizhi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dizhi.Click
        If dizhi.Text = "在此输入手机邮箱地址" Then
            dizhi.Clear()
        End If
    End Sub

#End Region


#Region "从注册表中读取上一次使用的手机邮箱地址******第一次使用会有提示代码********默认焦点代码块"

    Private Sub index_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '第一次使用会有提示
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ExampleSoft\MPMessenger\", "ok", "") = "" Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ExampleSoft\MPMessenger\", "ok", "ok")
            If System.Windows.Forms.MessageBox.Show("您可能是第一次使用手机信使，需要去手机信使的官方网站了解一下使用帮助吗？", "需要帮助吗？", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Process.Start("http://shoujixinshi.example")
            End If
            MessageBox.Show("如果您在使用过程中有好的意见和建议，可点击窗口右上角的'？'按钮与作者QQ联系。", "欢迎联系作者", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If

        '从注册表中读取上一次使用的手机邮箱地址
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ExampleSoft\MPMessenger\", "dizhi", "") <> "" Then
            dizhi.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ExampleSoft\MPMessenger\", "dizhi", "")
        End If

        zhengwen.Focus()
    End Sub

#End Region


#Region "发件**************有意思之处开始************"

    Private Sub fasong_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fasong.Click
        zhuangtai.Text = ""

        '正文不能为空
        If zhengwen.Text.Replace(" ", "").Length = 0 Then
            zhuangtai.Text = "正文不能为空！"
            zhengwen.Focus()
            Exit Sub
        End If

        '手机邮箱地址不能为空
        If dizhi.Text.Replace(" ", "").Length = 0 Or dizhi.Text = "在此输入手机邮箱地址" Then
            zhuangtai.Text = "手机邮箱地址不能为空！"
            dizhi.Clear()
            dizhi.Focus()
            Exit Sub
        End If

        '主题
        If zhuti.Text.Replace(" ", "").Length = 0 Or zhuti.Text = "相当于邮件标题，可忽略不写" Then
            zhutix = ""
        Else
            zhutix = zhuti.Text
        End If

        '检查网络是否为通，是否能ping通百度官方网站
        Try
            ' Both a False result and a thrown exception, such as a failed name lookup, are
            ' reported as no network.
            If My.Computer.Network.Ping("www.baidu.com") = False Then
                zhuangtai.Text = "发送失败，网络不通！"
                Exit Sub
            End If
        Catch ex As Exception
            zhuangtai.Text = "发送失败，网络不通！"
            Exit Sub
        End Try

        '随意随机选择一个发件邮箱
        Dim zhanghao As Integer
        Randomize()
        ' Rnd is in [0,1), so 4*Rnd+1 falls in [1,5) and Int gives 1 to 4. For example Rnd=0.62
        ' gives 3.48, then 3, which selects xinshi3.
        zhanghao = Int((4 * Rnd()) + 1)

        '状态标签提示
        fasong.Text = "正在发送……"
        ' The button stays disabled until the send returns and is re-enabled below on both
        ' outcomes.
        fasong.Enabled = False
        zhuangtai.Text = "正在发送……"


        '开始发送，发送失败，显示原因
        If fasongrun("xinshi" & zhanghao & "@sender.example") Then
            zhuangtai.Text = "发送成功！"
        Else
            zhuangtai.Text = "发送失败！原因：" & shibaiyuanyin
        End If

        fasong.Enabled = True
        fasong.Text = "发送"
        zhengwen.Focus()
    End Sub

    ''' <summary>
    ''' Returns True after a successful send. On any exception it stores the message in
    ''' shibaiyuanyin and returns False. Both paths dispose the message and the client.
    ''' </summary>
    Private Function fasongrun(ByVal ezhanghao As String) As Boolean
        '建立邮件发送通道
        Dim client As SmtpClient = New SmtpClient("smtp.exmail.qq.com", 25)
        client.EnableSsl = True
        ' The login name is the same address that is used as From below.
        client.Credentials = New System.Net.NetworkCredential(ezhanghao, "YOUR_PASSWORD")

        '创建邮件message对象
        Dim Message As System.Net.Mail.MailMessage
        Message = New System.Net.Mail.MailMessage()

        Message.Subject = zhutix
        ' Subject and body are both encoded as GB2312.
        Message.SubjectEncoding = System.Text.Encoding.GetEncoding("GB2312")
        Message.BodyEncoding = System.Text.Encoding.GetEncoding("GB2312")

        '邮件发件方
        Message.From = New MailAddress(ezhanghao)

        '优先级
        Message.Priority = MailPriority.Normal
        '邮件内容不是html格式
        Message.IsBodyHtml = False

        '正文
        Message.Body = zhengwen.Text

        '邮件收件方地址

        Try
            ' Adding the recipient inside the Try means a malformed address is reported as a
            ' failure instead of escaping the handler.
            Message.To.Add(dizhi.Text)
            client.Send(Message)
        Catch ex As Exception
            shibaiyuanyin = ex.Message

            Message.Dispose()
            client.Dispose()

            Return False
        End Try

        Message.Dispose()
        client.Dispose()

        Return True
    End Function

#End Region


#Region "显示正文高度代码块"

    Private Sub zhengwen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles zhengwen.KeyDown
        ' This only shows a hint; the Enter key still inserts the line break.
        If e.KeyCode = Keys.Enter Then
            zhuangtai.Text = "此处换行后可能并不会在手机上也显示换行,建议用空格分割信息"
        End If

        ' = binds tighter than And, so this is true only for Ctrl held together with A.
        If e.Control And e.KeyCode = Keys.A Then
            zhengwen.SelectAll()
        End If
    End Sub

#End Region


#Region "ToolStrip1代码块"

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Process.Start("http://mail.10086.cn/")
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Process.Start("http://mail.wo.com.cn/")
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Process.Start("http://mail.189.cn/")
    End Sub

#End Region


#Region "关闭程序前将地址写入注册表代码块"

    Private Sub index_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '关闭程序前将地址写入注册表
        If dizhi.Text.Replace(" ", "").Length <> 0 And dizhi.Text <> "在此输入手机邮箱地址" Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ExampleSoft\MPMessenger\", "dizhi", dizhi.Text)
        End If
    End Sub

#End Region


#Region "检查更新代码块"

    Private Sub index_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title is captured on the UI thread so that DoWork can compare against it without
        ' touching the form.
        metext = Me.Text
        gengxin.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' The GET is synchronous inside the worker. Any exception is swallowed, which leaves xinbanben
    ''' False so that no update prompt appears.
    ''' </summary>
    Private Sub gengxin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles gengxin.DoWork
        Dim body() As Byte
        Dim tString As String = ""

        Try
            Dim xmlhttp As Object = CreateObject("MSXML2.XMLHTTP")
            With xmlhttp
                .Open("Get", "http://updates.example/shoujixinshi.txt", False)
                .Send()
                body = .responseBody
            End With
            tString = System.Text.Encoding.GetEncoding("gb2312").GetString(body, 0, body.Length)

            ' Any difference from the window title, apart from whitespace around the downloaded
            ' version such as a trailing newline, counts as a new version.
            If tString.Trim() <> metext Then
                xinbanben = True
            End If

            xmlhttp = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs after DoWork finishes. Either answer closes the hidden form, and Yes also opens the
    ''' download page first.
    ''' </summary>
    Private Sub gengxin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles gengxin.RunWorkerCompleted
        If xinbanben Then
            Me.Hide()
            If System.Windows.Forms.MessageBox.Show("手机信使有更好用的新版本了，现在去下载吗？", "有新版本了", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                Process.Start("http://shoujixinshi.example")
                Me.Close()
            Else
                Me.Close()
            End If
        End If
    End Sub

#End Region


#Region "帮助按钮的链接地址"

    Private Sub index_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ' Starts the browser executable at a fixed path with the link as its argument, without
        ' waiting for it to exit.
        Shell("C:\Program Files\Internet Explorer\iexplore.exe http://sighttp.qq.com/cgi-bin/check?sigkey=YOUR_SIGKEY", AppWinStyle.NormalFocus, False, -1)
    End Sub

#End Region

End Class
