' Stand-in for the online exam service, not the real one. A small HTTP server: onlinecheck.cgi
' answers ONLINE; startexamdemo.cgi answers a short quiz for the wid it is given, and marks the
' answers that the quiz form posts back to it. All answers right gives a page holding PASSED and a
' ##########wid#score########## block, as Quiz reads it; otherwise the page shows the score.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web

Module Program

    Private ReadOnly Questions As (Text As String, Choices As String(), Answer As Integer)() = {
        ("Which document sets out the terms of an audit engagement?",
            {"The management letter", "The engagement letter", "The auditor's report"}, 1),
        ("An audit gives reasonable assurance that the financial statements are free from:",
            {"Material misstatement", "Any error at all", "Every kind of fraud"}, 0),
        ("Compared with evidence from the client, evidence the auditor obtains directly is usually:",
            {"Less reliable", "Equally reliable", "More reliable"}, 2)}

    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add(If(args.Length > 0, args(0), "http://+:80/"))
        listener.Start()
        Console.WriteLine("Exam service stand-in listening on " & listener.Prefixes.First())
        Do
            Dim context = listener.GetContext()
            Dim path = context.Request.Url.AbsolutePath
            Dim page As String
            If path.EndsWith("/onlinecheck.cgi") Then
                page = "ONLINE"
            ElseIf path.EndsWith("/startexamdemo.cgi") AndAlso context.Request.HttpMethod = "POST" Then
                page = Mark(HttpUtility.ParseQueryString(New StreamReader(context.Request.InputStream).ReadToEnd()))
            ElseIf path.EndsWith("/startexamdemo.cgi") Then
                page = QuizPage(CInt(Val(context.Request.QueryString("wid"))))
            Else
                context.Response.StatusCode = 404
                page = "Not found"
            End If
            Dim body = Encoding.UTF8.GetBytes("<html><body>" & page & "</body></html>")
            context.Response.ContentType = "text/html; charset=utf-8"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function QuizPage(wid As Integer) As String
        Dim html As New StringBuilder()
        html.Append("<h2>Quiz " & wid & "</h2><form method=""post"" action=""startexamdemo.cgi"">")
        html.Append("<input type=""hidden"" name=""wid"" value=""" & wid & """>")
        For q = 0 To Questions.Length - 1
            html.Append("<p>" & HttpUtility.HtmlEncode(Questions(q).Text) & "</p>")
            For c = 0 To Questions(q).Choices.Length - 1
                html.Append("<label><input type=""radio"" name=""q" & q & """ value=""" & c & """> " &
                            HttpUtility.HtmlEncode(Questions(q).Choices(c)) & "</label><br>")
            Next
        Next
        Return html.Append("<p><input type=""submit"" value=""Submit answers""></p></form>").ToString()
    End Function

    Private Function Mark(form As Specialized.NameValueCollection) As String
        Dim wid = CInt(Val(form("wid")))
        Dim score = Enumerable.Range(0, Questions.Length).Count(Function(q) form("q" & q) = CStr(Questions(q).Answer))
        If score = Questions.Length Then
            Return "<h2>PASSED</h2><p>##########" & wid & "#" & score & "##########</p>"
        End If
        Return "<h2>Quiz " & wid & "</h2><p>You scored " & score & " of " & Questions.Length & ".</p>" &
               "<p><a href=""startexamdemo.cgi?wid=" & wid & """>Try again</a></p>"
    End Function

End Module
