''' <summary>
''' Runs Utilitys.ResponseDownloadFile in a real HttpContext over a fake worker request that records
''' status, headers and body bytes in memory. Download builds a fresh worker per call, feeds it the
''' Range header and flushes, so assertions read what the response actually sent.
''' </summary>
Public Class DownloadTests

    ''' <summary>A worker request as an ASP.NET host hands it over, with the Range header the client sent.</summary>
    Private Class RangeWorkerRequest
        Inherits SimpleWorkerRequest

        ''' <summary>
        ''' Nothing means no Range header, which the test expects to yield the whole file with
        ''' status 200.
        ''' </summary>
        Private ReadOnly _range As String
        Public Status As Integer = 200
        ''' <summary>
        ''' Case-insensitive, so lookups match however the response spells a header name.
        ''' </summary>
        Public ReadOnly Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Body As New MemoryStream()

        Public Sub New(range As String)
            MyBase.New("/", Path.GetTempPath(), "download.aspx", "", TextWriter.Null)
            _range = range
        End Sub

        Public Overrides Function GetKnownRequestHeader(index As Integer) As String
            If index = HeaderRange Then Return _range
            Return MyBase.GetKnownRequestHeader(index)
        End Function

        Public Overrides Sub SendStatus(statusCode As Integer, statusDescription As String)
            Status = statusCode
        End Sub

        Public Overrides Sub SendKnownResponseHeader(index As Integer, value As String)
            Headers(GetKnownResponseHeaderName(index)) = value
        End Sub

        Public Overrides Sub SendUnknownResponseHeader(name As String, value As String)
            Headers(name) = value
        End Sub

        Public Overrides Sub SendResponseFromMemory(data As Byte(), length As Integer)
            Body.Write(data, 0, length)
        End Sub
    End Class

    ''' <summary>
    ''' ByRef returns each call's new worker, so status and body never carry over between downloads.
    ''' </summary>
    Private Shared Function Download(range As String, fullPath As String, ByRef worker As RangeWorkerRequest) As Boolean
        worker = New RangeWorkerRequest(range)
        Dim context As New HttpContext(worker)
        Dim result As Boolean = Utilitys.ResponseDownloadFile(context.Request, context.Response, "report 1.txt", fullPath, 10240000)
        ' The response buffers output; Flush pushes headers and body through the worker's Send
        ' overrides.
        context.Response.Flush()
        Return result
    End Function

    <Fact>
    Public Sub ResponseDownloadFileSendsTheFileFromTheRequestedByte()
        Dim fullPath As String = Path.GetTempFileName()
        File.WriteAllText(fullPath, "0123456789")
        Try
            Dim worker As RangeWorkerRequest = Nothing
            Assert.True(Download(Nothing, fullPath, worker))
            Assert.Equal(200, worker.Status)
            Assert.Equal("0123456789", Text.Encoding.ASCII.GetString(worker.Body.ToArray()))
            ' The space in the download name arrives encoded as +.
            Assert.Equal("attachment;filename=report+1.txt", worker.Headers("Content-Disposition"))
            Assert.False(worker.Headers.ContainsKey("Content-Range"))

            ' bytes=4- on the 10-byte file starts at 4 and ends at the last index 9, so
            ' Content-Range reads bytes 4-9/10 and six bytes follow.
            Assert.True(Download("bytes=4-", fullPath, worker))
            Assert.Equal(206, worker.Status)
            Assert.Equal("bytes 4-9/10", worker.Headers("Content-Range").Trim())
            Assert.Equal("456789", Text.Encoding.ASCII.GetString(worker.Body.ToArray()))

            Assert.False(Download(Nothing, fullPath & ".missing", worker))
        Finally
            File.Delete(fullPath)
        End Try
    End Sub

End Class
