''' <summary>
''' The result of F_Login.CheckVersion, comparing the version of a database with the one this program
''' expects: CheckOk (0) opens it, CheckHight (1, a newer database) opens it once the user agrees, the
''' others refuse it. The other members are the states of the database's own check (F_Login.ValidateDatabase).
''' </summary>
Public Enum LoginPathResult
    CheckOk = 0
    CheckHight = 1
    CheckLow = 2
    error5 = 5
    OK = 6
    CheckAveryFail = 7
    CheckNotMade = 8
    UpToDate = 9
End Enum
