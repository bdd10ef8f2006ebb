Imports System.Net
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
''' <summary>
''' Submits game scores and achievements to a remote web service and reports each outcome to the
''' caller as 1 or 0 (GetScore returns the raw reply text). SetGame must succeed first, because
''' every network method except ShowLogIn's inner requests returns 0 or "" while _Connected is
''' False. ShowLogIn checks the password on the client by hashing it with the salt the server
''' returns, then keeps the "hash:salt" reply as the credential sent with later user requests. If no
''' user is logged in, AddScore opens the GetName dialog, which passes its result back through the
''' public Canceled and _RetName fields. Every request goes through GetResult.
''' </summary>
Public Class GMADLL

    ''' <summary>
    ''' Set only through the write-only properties below; ShowLogIn reads them after its dialog
    ''' closes.
    ''' </summary>
    Dim _Username As String = ""
    Dim _Password As String = ""
    ''' <summary>
    ''' Holds the whole "hash:salt" reply from getcrypt, sent unchanged as the phash parameter.
    ''' </summary>
    Dim _PasswordCrypt As String = ""
    ''' <summary>
    ''' Public so the dialogs can set it; ShowLogIn and AddScore reset it to False before each
    ''' dialog opens.
    ''' </summary>
    Public Canceled As Boolean = False
    Dim _LoggedIn As Boolean = False
    Dim _GameKey As String = ""
    ''' <summary>
    ''' Written by GetName when the user enters a name; AddScore clears it before showing that
    ''' dialog.
    ''' </summary>
    Public _RetName As String = ""
    Dim _Connected As Boolean = False

    Public WriteOnly Property Username() As Object

        Set(ByVal value As Object)

            ' The Object is converted to String when assigned, so any value the caller passes ends
            ' up as text.
            _Username = value

        End Set

    End Property

    Public WriteOnly Property Password() As Object

        Set(ByVal value As Object)

            _Password = value

        End Set

    End Property

    Private Function Connected() As Boolean

        Return _Connected

    End Function

    Public Function SetGame(ByVal pGameKey As String) As Double

        Dim retStr As String

        _GameKey = pGameKey

        ' The key is replaced even if validation fails, and a failed call leaves _Connected as it
        ' was, so an earlier successful connection stays active.
        retStr = GetResult("http://obletec.example/gmadll/validategame.php?gamekey=" + _GameKey)

        If retStr = "good" Then

            _Connected = True
            Return 1

        Else

            Return 0

        End If

    End Function

    Public Function ShowLogIn() As Double

        If Connected() Then

            Dim flogin As New LogIn
            Dim retStr As String
            Dim hashstr As String, hashsalt As String

            ' Clears any cancel left over from an earlier dialog, so this one is not treated as
            ' already cancelled.
            Canceled = False

            flogin.parentDLL = Me

            flogin.ShowDialog()

            ' Three outcomes: both fields are filled and the dialog was not cancelled, so
            ' credentials are checked; a field is empty without a cancel, so the user is asked
            ' again; or the dialog was cancelled, so the method returns 0.
            If _Username <> "" And _Password <> "" And Canceled = False Then

                ' The reply is split at its first colon, for example "abc:xyz" gives hash "abc"
                ' and salt "xyz", and the MD5 of the password followed by the salt must equal the
                ' hash.
                retStr = GetResult("http://obletec.example/gmadll/getcrypt.php?username=" + _Username)
                If retStr <> "ude" And retStr <> "" Then

                    hashstr = retStr.Substring(0, retStr.IndexOf(":"))
                    hashsalt = retStr.Substring(retStr.IndexOf(":") + 1)
                    Dim saltedpass As String = MD5hash(_Password + hashsalt)

                    If hashstr = saltedpass Then

                        _PasswordCrypt = retStr
                        _LoggedIn = True
                        Return 1

                    Else

                        MsgBox("Incorrect Password.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Log In Error")
                        ' Each retry calls ShowLogIn again, reopening the dialog until the user
                        ' logs in or cancels.
                        Return ShowLogIn()

                    End If

                Else

                    MsgBox("Incorrect Username.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Log In Error")
                    Return ShowLogIn()

                End If

            ElseIf Canceled = False Then

                MsgBox("You must enter a username and a password.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Log In Error")
                Return ShowLogIn()

            Else

                Return 0

            End If

        Else

            Return 0

        End If

    End Function

    Public Function AddScore(ByVal pScore As Double) As Double

        If Connected() Then

            If _LoggedIn Then

                'Already logged in, add score as a user
                Dim retStr As String
                retStr = GetResult("http://obletec.example/gmadll/addscore.php?username=" + _Username + "&phash=" + _PasswordCrypt + "&gamekey=" + _GameKey + "&score=" + CStr(pScore))
                If retStr = "good" Then

                    Return 1

                Else

                    Return 0

                End If

            Else 'need to add score as not user

                'Show name box with form's parent as this form
                Dim fgetname As New GetName
                Dim retStr As String

                ' GetName can close without setting either field, for example after a successful
                ' login from inside it; the recursion below then runs AddScore again, which takes
                ' the logged-in branch.
                Canceled = False
                _RetName = ""
                fgetname.parentDLL = Me
                fgetname.ShowDialog()

                If Canceled Then

                    Return 0

                ElseIf Canceled = False And _RetName <> "" Then

                    ' Only the free-text name is escaped here; the score is formatted by CStr.
                    retStr = GetResult("http://obletec.example/gmadll/addscore.php?notuser=1&username=" + Uri.EscapeDataString(_RetName) + "&gamekey=" + _GameKey + "&score=" + CStr(pScore))

                    If retStr = "good" Then

                        Return 1

                    Else

                        Return 0

                    End If

                ElseIf Canceled = False And _RetName = "" Then
                    Return AddScore(pScore)
                End If

            End If

        Else

            Return 0

        End If

    End Function

    Public Function GetScore(ByVal pStartAt As Double) As String

        If Connected() Then

            ' Passes the server's text through unchanged, so a failed request and an empty score
            ' list both give "".
            Return GetResult("http://obletec.example/gmadll/getscores.php?gamekey=" + _GameKey + "&startat=" + CStr(pStartAt))

        End If

        Return ""

    End Function

    Public Function AddAchievement(ByVal pAID As Double, ByVal pAString As String) As Double

        If Connected() Then

            If _LoggedIn Then

                Dim retStr As String
                ' Needs a prior successful ShowLogIn; the achievement text is escaped because it
                ' is free text.
                retStr = GetResult("http://obletec.example/gmadll/addachievement.php?username=" + _Username + "&phash=" & _PasswordCrypt & "&aid=" & CStr(pAID) & "&atext=" & Uri.EscapeDataString(pAString) & "&gamekey=" + _GameKey)
                If retStr = "good" Then

                    Return 1

                Else

                    Return 0

                End If

            Else

                Return 0

            End If

        Else

            Return 0

        End If

    End Function

    Public Function GetAchievement(ByVal pAID As Double) As Double

        If Connected() Then

            If _LoggedIn Then

                Dim retStr As String
                retStr = GetResult("http://obletec.example/gmadll/getachievement.php?username=" + _Username + "&phash=" & _PasswordCrypt & "&aid=" & CStr(pAID) & "&gamekey=" + _GameKey)
                If retStr = "good" Then

                    Return 1

                Else

                    Return 0

                End If

            Else

                Return 0

            End If

        Else

            Return 0

        End If

    End Function

    Public Function CheckLoggedIn() As Double

        ' Set only by a successful ShowLogIn; nothing in this class clears it.
        If _LoggedIn Then Return 1
        Return 0

    End Function

    Private Function GetResult(ByVal sURL As String) As String

        Dim sresult As String = ""
        Dim request As WebRequest = WebRequest.Create(sURL)

        Try

            Dim strLine As String
            Dim response As WebResponse = request.GetResponse
            Dim reader As StreamReader = New StreamReader(response.GetResponseStream)
            strLine = ""

            ' strLine starts as "" so the loop is entered, and ReadLine returns Nothing at end of
            ' stream; line breaks are dropped, so a reply of "go" and "od" on two lines becomes
            ' "good".
            While Not strLine Is Nothing
                sresult = sresult + strLine
                strLine = reader.ReadLine
            End While

            reader.Close()
            response.Close()
            Return sresult

        Catch ex As Exception

            ' Any failure returns "", which callers treat the same as a rejection from the server.
            Return ""

        End Try

    End Function

    Private Function MD5hash(ByVal str As String) As String
        Dim hash As Byte(), bytes As Byte()
        Dim i As Int32
        Dim s As MD5CryptoServiceProvider
        Dim result As String = ""

        'create a new instance of the MD5CryptoServiceProvider object
        s = New MD5CryptoServiceProvider

        'convert the input string to a UTF-8 byte array and compute the hash
        bytes = Encoding.UTF8.GetBytes(str)
        hash = s.ComputeHash(bytes)

        'Clear target MD5 hash provider.
        s.Clear()

        'step through each byte in the hash
        For i = 0 To hash.Length - 1
            'convert each byte to a hexadecimal string
            result += hash(i).ToString("x").PadLeft(2, "0")

        Next

        'return the hexadecimal string

        Return result

    End Function

End Class
