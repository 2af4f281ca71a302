''' <summary>
''' Decides how a database load treats the session of the user logged in.
''' </summary>
Friend Class PasswordHelper

    ''' <summary>
    ''' Tells DbManager.LoadDatabase whether the load runs in locked mode, keeping the logged-in
    ''' user and the interface and asking for no login. Every load the program starts (open, close,
    ''' log out, the reload after a refused User Accounts access) must end the current session and
    ''' ask the accounts of the loaded file for a login, so no load is locked.
    ''' </summary>
    Friend Shared Function AskLockMode() As Boolean
        Return False
    End Function

End Class
