' The form's own jobs: the start, the hint texts, the first run, the saved address, the body's keys,
' the carriers' web mail and the help button.
Public Class IndexTests

    <Fact>
    Public Sub TheApplicationStartsWithIndex()
        ' MyApplication builds its main form in the protected OnCreateMainForm, so the test calls
        ' that through Raise and reads the non-public MainForm property by reflection instead of
        ' running the application.
        Dim application As New Global.MPMessenger.My.MyApplication()
        Raise(application, "OnCreateMainForm")
        Dim mainForm = application.GetType().GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(application)
        Assert.IsType(Of index)(mainForm)
        ' The same title text is what UpdateTests publishes as the current version.
        Assert.Equal("手机信使 V1", mainForm.Text)
    End Sub

    <Fact>
    Public Sub ClickingAFieldClearsOnlyItsHint()
        Using form = Open(False)
            ' Open deleted the registry key and wrote back only the first-run flag, so no address
            ' is put back and both fields still show their hint on the first click.
            Raise(form.zhuti, "OnClick", EventArgs.Empty)
            Raise(form.dizhi, "OnClick", EventArgs.Empty)
            Assert.Equal("", form.zhuti.Text)
            Assert.Equal("", form.dizhi.Text)

            form.zhuti.Text = "typed"
            form.dizhi.Text = "13800138000@139.com"
            Raise(form.zhuti, "OnClick", EventArgs.Empty)
            Raise(form.dizhi, "OnClick", EventArgs.Empty)
            Assert.Equal("typed", form.zhuti.Text)
            Assert.Equal("13800138000@139.com", form.dizhi.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AFirstRunAsksOnceAndStoresOk()
        ' The first run asks whether help is wanted, then shows the welcome box; the answers are
        ' Yes and OK, and the home page must be opened.
        Using form = Open(True, "需要帮助吗？", DialogResult.Yes, "欢迎联系作者", DialogResult.OK)
            Assert.Equal({"需要帮助吗？", "欢迎联系作者"}, Asked)
            Assert.True(Browsed("http://shoujixinshi.example"))
            Assert.Equal("ok", Registry.CurrentUser.OpenSubKey(RegistryKey).GetValue("ok"))
        End Using
        ' Open(False) writes the flag itself, so this checks that a present flag suppresses both
        ' questions, not that the first run's value survived.
        Using form = Open(False)
            Assert.Empty(Asked)
        End Using
    End Sub

    <Fact>
    Public Sub TheAddressIsSavedOnCloseAndPutBack()
        ' No Using block here, because the variable is replaced by the new forms opened in the
        ' loop.
        Dim form = Open(False)
        form.dizhi.Text = "13800138000@139.com"
        form.Close()
        ' Each pass reopens, expects the stored address back, then closes with the hint or blanks;
        ' the final check shows neither overwrote the saved value.
        For Each unsaved In {AddressHint, "  "}
            form = New index()
            form.Show()
            Pump(Function() form.dizhi.Text = "13800138000@139.com", 3000)
            Assert.Equal("13800138000@139.com", form.dizhi.Text)
            form.dizhi.Text = unsaved
            form.Close()
        Next
        Assert.Equal("13800138000@139.com", Registry.CurrentUser.OpenSubKey(RegistryKey).GetValue("dizhi"))
    End Sub

    <Fact>
    Public Sub EnterShowsTheLineBreakHintAndCtrlASelectsTheBody()
        Using form = Open(False)
            form.zhengwen.Text = "明天 8 点见"
            Raise(form.zhengwen, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("此处换行后可能并不会在手机上也显示换行,建议用空格分割信息", form.zhuangtai.Text)
            Raise(form.zhengwen, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.A))
            ' The body here is 7 characters long, so Ctrl+A must give a selection length of 7.
            Assert.Equal(form.zhengwen.Text.Length, form.zhengwen.SelectionLength)
        End Using
    End Sub

    <Fact>
    Public Sub EachToolbarButtonOpensItsCarriersMail()
        Using form = Open(False)
            Dim pages As New Dictionary(Of ToolStripButton, String) From {
                {form.ToolStripButton1, "http://mail.10086.cn/"},
                {form.ToolStripButton2, "http://mail.wo.com.cn/"},
                {form.ToolStripButton3, "http://mail.189.cn/"}}
            For Each page In pages
                ' Clearing the log before each click keeps an earlier address from satisfying the
                ' next check.
                File.Delete(BrowserLog)
                page.Key.PerformClick()
                Assert.True(Browsed(page.Value))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheHelpButtonOpensTheContactPage()
        Using form = Open(False)
            ' OnHelpButtonClicked is the protected Form method behind the title bar's help button.
            Raise(form, "OnHelpButtonClicked", New CancelEventArgs())
            Assert.True(Browsed("http://sighttp.qq.com/cgi-bin/check?sigkey=YOUR_SIGKEY"))
        End Using
    End Sub

End Class
