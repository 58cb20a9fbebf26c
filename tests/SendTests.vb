' Sending through the mail server stand-in that setup.sh starts: each message lands in MailFolder.
Public Class SendTests

    Private Const MailFolder As String = RunFolder & "/mail"
    ''' <summary>
    ''' Latin-1 maps each byte to one character and back, so the stored message keeps its raw bytes
    ''' for Gb2312 to decode.
    ''' </summary>
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding("ISO-8859-1")

    <Fact>
    Public Sub ATypedMessageReachesThePhone()
        Using form = Open(False)
            form.zhengwen.Text = "你好 MPMessenger"
            form.zhuti.Text = "晚饭"
            form.dizhi.Text = "13800138001@139.com"
            ' The checks right after PerformClick rely on the send having finished and the button
            ' being reset by the time the click returns.
            form.fasong.PerformClick()
            Assert.Equal("发送成功！", form.zhuangtai.Text)
            Assert.Equal("发送", form.fasong.Text)
            Assert.True(form.fasong.Enabled)
        End Using
        Dim message = LastMessageTo("13800138001@139.com")
        ' (?m) makes ^ and $ work per line, but lines end in CRLF, so the \r must be matched
        ' before $.
        Assert.Matches("(?m)^From: xinshi[1-4]@sender\.example\r$", message)
        Assert.Equal("晚饭", Subject(message))
        ' The body starts 4 characters past the first CRLF CRLF; TrimEnd drops the line break the
        ' server added after the last line.
        Assert.Equal("你好 MPMessenger", Gb2312(message.Substring(message.IndexOf(vbCrLf & vbCrLf) + 4).TrimEnd()))
    End Sub

    <Fact>
    Public Sub TheFormReportsWhatItCannotSend()
        Using form = Open(False)
            form.fasong.PerformClick()
            Assert.Equal("正文不能为空！", form.zhuangtai.Text)

            form.zhengwen.Text = "你好"
            For Each address In {"  ", AddressHint}
                form.dizhi.Text = address
                form.fasong.PerformClick()
                Assert.Equal("手机邮箱地址不能为空！", form.zhuangtai.Text)
            Next

            form.dizhi.Text = "not an address"
            form.fasong.PerformClick()
            Assert.StartsWith("发送失败！原因：", form.zhuangtai.Text)

            form.dizhi.Text = "13800138002@139.com"
            form.fasong.PerformClick()
            Assert.Equal("发送成功！", form.zhuangtai.Text)
        End Using
        ' Subject gives an empty string both for a blank Subject header and for none, so the zhuti
        ' hint, never cleared here, must not have been sent.
        Assert.Equal("", Subject(LastMessageTo("13800138002@139.com")))
    End Sub

    Private Function LastMessageTo(address As String) As String
        ' Files are sorted oldest first, so when several messages name the address the newest one
        ' is returned.
        Return New DirectoryInfo(MailFolder).GetFiles("*.eml").OrderBy(Function(f) f.LastWriteTimeUtc).
            Select(Function(f) File.ReadAllText(f.FullName, Latin1)).Last(Function(m) m.Contains("To: " & address))
    End Function

    ' The subject header, decoded from a quoted-printable encoded word where it is one.
    Private Function Subject(message As String) As String
        Dim header = Text.RegularExpressions.Regex.Match(message, "(?m)^Subject: (?:=\?gb2312\?Q\?(.*)\?=|(.*))\r$", Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' In a Q encoded word an underscore stands for a space, so it is restored before the =XX
        ' bytes are decoded.
        Return If(header.Groups(1).Success, Gb2312(header.Groups(1).Value.Replace("_", " ")), header.Groups(2).Value)
    End Function

    ' Decodes quoted-printable text (=XX bytes, soft line breaks) of the GB2312 charset.
    Private Function Gb2312(quoted As String) As String
        ' Soft breaks go first, then each =XX becomes the character with that code, so =41 becomes
        ' A; only upper-case hex digits are matched.
        Dim bytes = Text.RegularExpressions.Regex.Replace(quoted.Replace("=" & vbCrLf, ""), "=([0-9A-F]{2})", Function(m) ChrW(Convert.ToInt32(m.Groups(1).Value, 16)))
        Return Encoding.GetEncoding("GB2312").GetString(Latin1.GetBytes(bytes))
    End Function

End Class
