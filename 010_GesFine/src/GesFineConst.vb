''' <summary>Constants of the About dialog: the program's name, its private database file and its web pages.</summary>
Friend NotInheritable Class GesFineConst
    Public Const stGesFine As String = "GesFine"
    ''' <summary>The file name of the private copy of the database (in the folder the settings name).</summary>
    Public Const stPrivateDBName As String = "GesFine_Private.db"
    ''' <summary>The page that answers "Current IP Address: x.x.x.x".</summary>
    Public Const stUrlIP As String = "http://checkip.dyndns.org/"
    ''' <summary>The language that gets the French page of the licence.</summary>
    Public Const stLanguageAlternateFr As String = "fr"
    Public Const stUrlAboutFr As String = "https://www.gnu.org/licenses/gpl-3.0.fr.html"
    Public Const stUrlAboutEn As String = "https://www.gnu.org/licenses/gpl-3.0.html"
End Class
