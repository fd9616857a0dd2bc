''' <summary>
''' Checks the string, validation, mail, XML, time and logging helpers of Utilitys against fixed
''' inputs and expected outputs. The ping and mail tests use loopback and localhost addresses, and
''' the log test writes under the temp folder.
''' </summary>
Public Class UtilitysTests

    <Fact>
    Public Sub HashPasswordGivesUpperCaseSha1Hex()
        ' Forty upper-case hex digits, the length of a SHA-1 digest.
        Assert.Equal("E5937D08C6B48E1212D1437483308CBA6F117DF9", Utilitys.HashPassword("secret"))
    End Sub

    <Fact>
    Public Sub SqlStringsDoubleQuotesAndBackslashesAndDropInjections()
        ' Input with an or-clause comes back as just 1; in O'Brien the quote and backslash are
        ' each doubled, while Replace removes the quote.
        Assert.Equal("1", Utilitys.ReplaceSuitableStringForSQL("1' or 'x'='x"))
        Assert.Equal("O''Brien\\x", Utilitys.ReplaceSuitableStringForSQL("O'Brien\x"))
        Assert.Equal("its", Utilitys.Replace("it's"))
    End Sub

    <Fact>
    Public Sub SqlDateLiteralsUseTheInvariantFormat()
        ' Single-digit minutes and seconds and an afternoon hour show zero padding and a 24-hour
        ' clock.
        Dim d As New DateTime(2024, 2, 29, 13, 5, 9)
        Assert.Equal("{d '2024-02-29'}", Utilitys.FormatDate(d))
        Assert.Equal("{ts '2024-02-29 13:05:09'}", Utilitys.FormatDateTime(d))
        ' The MySQL forms differ only by a space inside each brace.
        Assert.Equal("{ d '2024-02-29' }", Utilitys.FormatDateForMySQL(d))
        Assert.Equal("{ ts '2024-02-29 13:05:09' }", Utilitys.FormatDateTimeForMySQL(d))
    End Sub

    <Fact>
    Public Sub PingIPAddressAnswersForLoopbackOnly()
        Assert.True(Utilitys.PingIPAddress("127.0.0.1", 2000))
        ' Names under the reserved .invalid domain never resolve, so the ping reports False.
        Assert.False(Utilitys.PingIPAddress("nohost.invalid", 2000))
    End Sub

    <Fact>
    Public Sub ValidationAcceptsGoodAndRefusesBadInput()
        Assert.True(Utilitys.FormatUserName("Mary O'Neil"))
        Assert.False(Utilitys.FormatUserName("mary42"))
        Assert.True(Utilitys.FormatPassword("Secret12"))
        Assert.False(Utilitys.FormatPassword("secret12"))
        Assert.True(Utilitys.FormatPhoneNumber("(212) 555-1234"))
        Assert.False(Utilitys.FormatPhoneNumber("123-555-1234"))
        Assert.True(Utilitys.FormatEmail("mary.oneil@example.com"))
        Assert.False(Utilitys.FormatEmail("mary..oneil@example.com"))
        Assert.True(Utilitys.FormatZipCode("12345-6789"))
        Assert.False(Utilitys.FormatZipCode("1234"))
    End Sub

    <Fact>
    Public Sub SendEmailSendsThroughTheGivenServer()
        Dim result As String = ""
        ' On success result stays empty; each failure below returns False and states its cause in
        ' result.
        Assert.True(Utilitys.SendEmail("from@example.com", "to@example.com", "Hello", "cc@example.com", "<b>Hi</b>", "localhost", result))
        Assert.Equal("", result)

        Assert.False(Utilitys.SendEmail("from", "to@example.com", "Hello", "", "Hi", "localhost", result))
        Assert.Equal("Error,Invalid from email address", result)
        Assert.False(Utilitys.SendEmail("from@example.com", "to@", "Hello", "", "Hi", "localhost", result))
        Assert.Equal("Error,Invalid EmailTo email address", result)
        Assert.False(Utilitys.SendEmail("from@example.com", "to@example.com", " ", "", "Hi", "localhost", result))
        Assert.Equal("Error,Subject of email is blank", result)
        Assert.False(Utilitys.SendEmail("from@example.com", "to@example.com", "Hello", "", "Hi", "127.0.0.2", result))
        Assert.StartsWith("<li class=""redText"">Error,There was and error Sending the mail: ", result)
    End Sub

    <Fact>
    Public Sub GetHTableFromXMLReadsTheRootsChildren()
        ' Each child of the root becomes a key holding its inner text; a childless root gives
        ' Nothing, not an empty table.
        Dim table As Hashtable = Utilitys.getHTableFromXML("<req><user>mary</user><id>42</id></req>")
        Assert.Equal(2, table.Count)
        Assert.Equal("mary", table("user"))
        Assert.Equal("42", table("id"))
        Assert.Null(Utilitys.getHTableFromXML("<req/>"))
        Assert.Equal("mary", Utilitys.getHTableFromXML("<?xml version=""1.0""?><req><user>mary</user></req>")("user"))
    End Sub

    <Fact>
    Public Sub GenerateGUIDGivesANewGuidEachCall()
        Dim first As String = Utilitys.GenerateGUID()
        Assert.True(Guid.TryParse(first, Nothing))
        Assert.NotEqual(first, Utilitys.GenerateGUID())
    End Sub

    <Fact>
    Public Sub CalculateTimeCountsTheSpan()
        Dim start As New DateTime(2024, 1, 1, 10, 0, 0)
        ' 3723 seconds is 1 h 2 min 3 s: whole hours 1, total minutes 62, total seconds 3723.
        Dim finish As DateTime = start.AddSeconds(3723)
        Assert.Equal("1", Utilitys.CalculateTime(start, finish, Utilitys.ShowTime.Hour))
        Assert.Equal("62", Utilitys.CalculateTime(start, finish, Utilitys.ShowTime.Minute))
        Assert.Equal("3723", Utilitys.CalculateTime(start, finish, Utilitys.ShowTime.Second))
        Assert.Equal("1:02:03", Utilitys.CalculateTime(start, finish, Utilitys.ShowTime.FormatTime))
        ' A zero span returns 0:00:00 even when seconds are asked for.
        Assert.Equal("0:00:00", Utilitys.CalculateTime(start, start, Utilitys.ShowTime.Second))
    End Sub

    <Fact>
    Public Sub WriteErrorLogFileAppendsToTodaysFile()
        ' A fresh GUID-named folder keeps runs apart and is deleted with its contents in Finally.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        Try
            Assert.True(Utilitys.WriteErrorLogFile(folder, "Login.aspx", "first failure", "errors"))
            Assert.True(Utilitys.WriteErrorLogFile(folder, "Order.aspx", "second failure", "errors"))
            ' Both entries share one file named by the last argument plus today's yyyyMMdd; each
            ' is the page, a colon, a newline and the message.
            Dim text As String = File.ReadAllText(Path.Combine(folder, "errors_" & Now.ToString("yyyyMMdd") & ".txt"))
            Assert.Contains("Login.aspx: " & Environment.NewLine & "first failure", text)
            Assert.Contains("Order.aspx: " & Environment.NewLine & "second failure", text)
            ' A folder that does not exist makes the call return False.
            Assert.False(Utilitys.WriteErrorLogFile(Path.Combine(folder, "missing"), "x", "y", "errors"))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
