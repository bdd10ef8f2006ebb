' All tests that may open a dialog stay in this one class, so that xunit runs them one at a time.
' Each test gets a fresh stand-in service from stubs/ on a loopback port, reached as through http_proxy.
Public Class DialogTests
    Implements IDisposable

    ReadOnly Service As Process
    ReadOnly Dll As New GMADLL
    ''' <summary>
    ''' A 50 ms Tick timer whose handlers, added by Drive, act on the dialogs while the DLL call
    ''' under test is blocked in them.
    ''' </summary>
    ReadOnly Driver As New Timer With {.Interval = 50}
    ReadOnly Messages As New List(Of String)

    Public Sub New()
        ' Binding to port 0 lets the system choose a free loopback port, which is released at once
        ' so the service can take it.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        Service = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ScoresService.exe") & """ " & port & " game1 alice:secret") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Waits for the service's first output line, its listening message, so that no request is
        ' sent before the listener has started.
        Service.StandardOutput.ReadLine()
        ' From here on, every request the DLL sends through the default proxy reaches this test's
        ' service.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Driver.Dispose()
        If Not Service.HasExited Then Service.Kill()
    End Sub

    ' Acts as the user on the dialogs as they open: pairs of the form expected (a MsgBox by its title) and what to do on it.
    Private Sub Drive(ParamArray steps() As Object)
        ' i indexes the next expected form in steps, and last keeps a form that is still open from
        ' being acted on twice.
        Dim i = 0, last As Form = Nothing
        AddHandler Driver.Tick,
            Sub()
                ' Once every pair is used, the handler stays attached but does nothing, so a later
                ' Drive call in the same test can add a fresh handler beside it.
                If Application.OpenForms.Count = 0 OrElse i >= steps.Length Then Return
                Dim f = Application.OpenForms(Application.OpenForms.Count - 1)
                If f Is last OrElse (f.Name <> steps(i) AndAlso f.Text <> steps(i)) Then Return
                last = f
                ' BeginInvoke runs the action after this tick returns, so i and last are already
                ' updated when the action opens the next modal dialog; with four steps, i goes 0,
                ' 2, 4.
                f.BeginInvoke(steps(i + 1), f)
                i += 2
            End Sub
        Driver.Start()
    End Sub

    Private Shared Sub Click(f As Form, button As String)
        CType(f.Controls.Find(button, True)(0), Button).PerformClick()
    End Sub

    Private Shared Function LogInAs(user As String, password As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.Find("txtUsername", True)(0).Text = user
                   f.Controls.Find("txtPassword", True)(0).Text = password
                   Click(f, "btnLogIn")
               End Sub
    End Function

    Private Shared Function AddAs(name As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.Find("txtName", True)(0).Text = name
                   Click(f, "btnAddHighscore")
               End Sub
    End Function

    ''' <summary>
    ''' Drive must be set up before ShowLogIn, because ShowLogIn only returns after the dialog
    ''' closes; a result of 1.0 means the login was accepted.
    ''' </summary>
    Private Sub LogInAlice()
        Drive("LogIn", LogInAs("alice", "secret"))
        Assert.Equal(1.0, Dll.ShowLogIn())
    End Sub

    Private Function Answer() As Action(Of Form)
        Return Sub(f)
                   ' Reads the text by reflection from the form's non-public msgbox_text field; if
                   ' the form type has no such field, GetField gives Nothing and the call throws.
                   Messages.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                   f.Close()
               End Sub
    End Function

    <Fact>
    Public Sub EveryJobAnswersNothingUntilSetGameSucceeds()
        Assert.Equal(0.0, Dll.SetGame("anykey"))
        Assert.Equal(0.0, Dll.ShowLogIn())
        Assert.Equal(0.0, Dll.AddScore(100))
        Assert.Equal("", Dll.GetScore(0))
        Assert.Equal(0.0, Dll.AddAchievement(1, "First"))
        Assert.Equal(0.0, Dll.GetAchievement(1))
        Assert.Equal(0.0, Dll.CheckLoggedIn())
    End Sub

    <Fact>
    Public Sub SetGameKnowsOnlyTheServiceGames()
        Assert.Equal(0.0, Dll.SetGame("game2"))
        Assert.Equal(1.0, Dll.SetGame("game1"))
    End Sub

    <Fact>
    Public Sub ShowLogInLogsInWithTheRightPassword()
        Dll.SetGame("game1")
        LogInAlice()
        Assert.Equal(1.0, Dll.CheckLoggedIn())
    End Sub

    <Fact>
    Public Sub ShowLogInShowsEachErrorThenTheDialogAgainUntilCancel()
        Dll.SetGame("game1")
        ' Each failed attempt shows a Log In Error box and then the LogIn dialog again, so three
        ' failures are driven before Cancel makes ShowLogIn return 0.
        Drive("LogIn", LogInAs("alice", "wrong"), "Log In Error", Answer(),
              "LogIn", LogInAs("bob", "secret"), "Log In Error", Answer(),
              "LogIn", LogInAs("", "secret"), "Log In Error", Answer(),
              "LogIn", Sub(f) Click(f, "btnCancel"))
        Assert.Equal(0.0, Dll.ShowLogIn())
        Assert.Equal({"Incorrect Password.", "Incorrect Username.", "You must enter a username and a password."}, Messages)
        Assert.Equal(0.0, Dll.CheckLoggedIn())
        ' The service is gone: the request gets no answer at all
        Service.Kill()
        Service.WaitForExit()
        Drive("LogIn", LogInAs("alice", "secret"), "Log In Error", Answer(), "LogIn", Sub(f) Click(f, "btnCancel"))
        Assert.Equal(0.0, Dll.ShowLogIn())
        Assert.Equal("Incorrect Username.", Messages.Last())
    End Sub

    <Fact>
    Public Sub AddScoreLoggedInAddsUnderTheUser()
        Dll.SetGame("game1")
        LogInAlice()
        Assert.Equal(1.0, Dll.AddScore(500))
        Assert.Equal("alice:500;", Dll.GetScore(0))
    End Sub

    <Fact>
    Public Sub AddScoreAsGuestAsksForANameUntilOneIsGiven()
        Dll.SetGame("game1")
        ' An empty name brings an error box and then the name dialog again; the GetScore assertion
        ' shows that the ampersand in the second name reaches the stored score whole.
        Drive("GetName", AddAs(""), "Add Highscore Error", Answer(), "GetName", AddAs("Tom & Jerry"))
        Assert.Equal(1.0, Dll.AddScore(300))
        Assert.Equal({"You must enter your name."}, Messages)
        Assert.Equal("Tom & Jerry:300;", Dll.GetScore(0))
    End Sub

    <Fact>
    Public Sub AddScoreDontAddStoresNothing()
        Dll.SetGame("game1")
        Drive("GetName", Sub(f) Click(f, "btnDontAdd"))
        Assert.Equal(0.0, Dll.AddScore(300))
        Assert.Equal("", Dll.GetScore(0))
    End Sub

    <Fact>
    Public Sub AddScoreLogInFromTheNameDialogAddsUnderTheUser()
        Dll.SetGame("game1")
        Drive("GetName", Sub(f) Click(f, "btnLogIn"), "LogIn", LogInAs("alice", "secret"))
        Assert.Equal(1.0, Dll.AddScore(200))
        Assert.Equal("alice:200;", Dll.GetScore(0))
    End Sub

    <Fact>
    Public Sub AddScoreNameAfterACanceledLogInIsStillAdded()
        Dll.SetGame("game1")
        ' Cancelling the LogIn dialog opened from the name dialog brings the name dialog back, and
        ' the name given there is still stored.
        Drive("GetName", Sub(f) Click(f, "btnLogIn"), "LogIn", Sub(f) Click(f, "btnCancel"), "GetName", AddAs("Guest"))
        Assert.Equal(1.0, Dll.AddScore(100))
        Assert.Equal("Guest:100;", Dll.GetScore(0))
    End Sub

    <Fact>
    Public Sub GetScoreListsHighestFirstFromStartAt()
        Dll.SetGame("game1")
        LogInAlice()
        ' The service sorts the scores highest first, giving 300, 200, 100, and startat 1 skips
        ' the 300, which leaves the two entries asserted below.
        For Each score In {100, 300, 200}
            Dll.AddScore(score)
        Next
        Assert.Equal("alice:200;alice:100;", Dll.GetScore(1))
        ' Past the end the answer is empty, asked more times than the two connections Mono keeps to a host
        For n = 1 To 3
            Assert.Equal("", Dll.GetScore(3))
        Next
    End Sub

    <Fact>
    Public Sub AchievementsNeedALogIn()
        Dll.SetGame("game1")
        ' Without a login both calls give 0; after logging in, an id that was never added still
        ' gives 0, and id 1 is found once it has been added.
        Assert.Equal(0.0, Dll.AddAchievement(1, "First Win"))
        Assert.Equal(0.0, Dll.GetAchievement(1))
        LogInAlice()
        Assert.Equal(0.0, Dll.GetAchievement(1))
        Assert.Equal(1.0, Dll.AddAchievement(1, "First Win"))
        Assert.Equal(1.0, Dll.GetAchievement(1))
        Assert.Equal(1.0, Dll.AddAchievement(3, "Level #3"))
        Assert.Equal(0.0, Dll.GetAchievement(2))
    End Sub

End Class
