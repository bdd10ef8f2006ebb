Imports LanviLio
Imports Xunit

' All tests that may open a dialog stay in this one class, so that xunit runs them one at a time.
Public Class DialogTests

    <Fact>
    Public Sub EveryJobAnswersNothingUntilSetGameSucceeds()
        Dim dll As New GMADLL
        Assert.Equal(0.0, dll.SetGame("anykey"))
        Assert.Equal(0.0, dll.ShowLogIn())
        Assert.Equal(0.0, dll.AddScore(100))
        Assert.Equal("", dll.GetScore(0))
        Assert.Equal(0.0, dll.AddAchievement(1, "First"))
        Assert.Equal(0.0, dll.GetAchievement(1))
        Assert.Equal(0.0, dll.CheckLoggedIn())
    End Sub

End Class
