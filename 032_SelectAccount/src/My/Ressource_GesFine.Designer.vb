Namespace My.Resources

    ''' <summary>The help keywords of the account dialog's pages (My\Ressource_GesFine.resx).</summary>
    Friend Module Ressource_GesFine

        Private ReadOnly oResourceManager As New Global.System.Resources.ResourceManager("SelectAccount.My.Resources.Ressource_GesFine", GetType(Ressource_GesFine).Assembly)

        Friend ReadOnly Property R00341 As String
            Get
                Return oResourceManager.GetString("R00341")
            End Get
        End Property

        Friend ReadOnly Property R00334 As String
            Get
                Return oResourceManager.GetString("R00334")
            End Get
        End Property

        Friend ReadOnly Property R00397 As String
            Get
                Return oResourceManager.GetString("R00397")
            End Get
        End Property

        Friend ReadOnly Property R00339 As String
            Get
                Return oResourceManager.GetString("R00339")
            End Get
        End Property

        Friend ReadOnly Property R00342 As String
            Get
                Return oResourceManager.GetString("R00342")
            End Get
        End Property

        Friend ReadOnly Property R00422 As String
            Get
                Return oResourceManager.GetString("R00422")
            End Get
        End Property

    End Module

End Namespace
