' The game's part: calls the library in the order a game does. Start: Example.exe GAMEKEY SCORE
Module Example

    Sub Main(ByVal args() As String)
        Dim dll As New LanviLio.GMADLL
        Console.WriteLine("SetGame: " & dll.SetGame(args(0)))
        Console.WriteLine("ShowLogIn: " & dll.ShowLogIn())
        Console.WriteLine("AddScore: " & dll.AddScore(CDbl(args(1))))
        Console.WriteLine("AddAchievement: " & dll.AddAchievement(1, "First score"))
        Console.WriteLine("GetAchievement: " & dll.GetAchievement(1))
        Console.WriteLine("GetScore: " & dll.GetScore(0))
        Console.WriteLine("CheckLoggedIn: " & dll.CheckLoggedIn())
    End Sub

End Module
