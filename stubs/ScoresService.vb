' Stand-in for the scores service at obletec.example that GMADLL calls: a small HTTP server on this
' machine, reached through http_proxy, that answers GMADLL's six pages from data held in memory.
' Start: mono ScoresService.exe PORT GAMEKEY[,GAMEKEY...] [USER:PASSWORD ...]

Module ScoresService

    ReadOnly Scores As New Dictionary(Of String, List(Of KeyValuePair(Of String, Double)))
    ReadOnly Crypts As New Dictionary(Of String, String)
    ReadOnly Achievements As New Dictionary(Of String, String)

    Sub Main(ByVal args() As String)
        For Each key In args(1).Split(","c)
            Scores(key) = New List(Of KeyValuePair(Of String, Double))
        Next
        For Each user In args.Skip(2)
            Dim parts = user.Split(":"c), salt = Guid.NewGuid().ToString("N").Substring(0, 8)
            Crypts(parts(0)) = MD5Hex(parts(1) & salt) & ":" & salt
        Next
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://+:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("listening on port " & args(0))
        Do
            Dim context = listener.GetContext()
            Dim text = Answer(IO.Path.GetFileName(context.Request.Url.AbsolutePath), context.Request.QueryString)
            If text Is Nothing Then
                context.Response.StatusCode = 404
            Else
                Dim body = Encoding.UTF8.GetBytes(text)
                context.Response.OutputStream.Write(body, 0, body.Length)
            End If
            context.Response.Close()
        Loop
    End Sub

    Function Answer(ByVal page As String, ByVal q As Specialized.NameValueCollection) As String
        Dim game = If(q("gamekey"), ""), user = If(q("username"), ""), crypt As String = Nothing
        Dim known = Scores.ContainsKey(game)
        Dim userChecked = known AndAlso Crypts.TryGetValue(user, crypt) AndAlso crypt = q("phash")
        Select Case page
            Case "validategame.php"
                Return If(known, "good", "bad")
            Case "getcrypt.php"
                Return If(Crypts.TryGetValue(user, crypt), crypt, "ude")
            Case "addscore.php"
                If Not (userChecked Or (q("notuser") = "1" And known)) Then Return "bad"
                Scores(game).Add(New KeyValuePair(Of String, Double)(user, CDbl(q("score"))))
                Return "good"
            Case "getscores.php"
                If Not known Then Return ""
                Return String.Concat(Scores(game).OrderByDescending(Function(s) s.Value).Skip(CInt(q("startat"))).Take(10).Select(Function(s) s.Key & ":" & s.Value & ";"))
            Case "addachievement.php"
                If Not userChecked Then Return "bad"
                Achievements(game & vbTab & user & vbTab & q("aid")) = q("atext")
                Return "good"
            Case "getachievement.php"
                Return If(Achievements.ContainsKey(game & vbTab & user & vbTab & q("aid")), "good", "bad")
        End Select
        Return Nothing
    End Function

    Function MD5Hex(ByVal text As String) As String
        Return String.Concat(MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(text)).Select(Function(b) b.ToString("x2")))
    End Function

End Module
