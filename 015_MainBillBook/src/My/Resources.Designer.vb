' The part's own resources (My/Resources.resx): the names the bill book reads through My.Resources.
Namespace My.Resources

    Friend Module Resources

        Private _resourceManager As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If _resourceManager Is Nothing Then
                    _resourceManager = New Global.System.Resources.ResourceManager("MainBillBook.Resources", GetType(Resources).Assembly)
                End If
                Return _resourceManager
            End Get
        End Property

        Friend ReadOnly Property PSRetrieveSetting() As String
            Get
                Return ResourceManager.GetString("PSRetrieveSetting")
            End Get
        End Property

        Friend ReadOnly Property oDtsPresentationCurrentDate() As String
            Get
                Return ResourceManager.GetString("oDtsPresentationCurrentDate")
            End Get
        End Property

        Friend ReadOnly Property oDtsSelectClose() As String
            Get
                Return ResourceManager.GetString("oDtsSelectClose")
            End Get
        End Property

        Friend ReadOnly Property oDtsTransactionActiveKeySelect() As String
            Get
                Return ResourceManager.GetString("oDtsTransactionActiveKeySelect")
            End Get
        End Property

        Friend ReadOnly Property oDtsTransactionDateOldDeb() As String
            Get
                Return ResourceManager.GetString("oDtsTransactionDateOldDeb")
            End Get
        End Property

        Friend ReadOnly Property oDtsTransactionID() As String
            Get
                Return ResourceManager.GetString("oDtsTransactionID")
            End Get
        End Property

        Friend ReadOnly Property oDtsTransactionIDRow() As String
            Get
                Return ResourceManager.GetString("oDtsTransactionIDRow")
            End Get
        End Property

        Friend ReadOnly Property oDtsTransactionTableName() As String
            Get
                Return ResourceManager.GetString("oDtsTransactionTableName")
            End Get
        End Property

        Friend ReadOnly Property oMsgTitleError() As String
            Get
                Return ResourceManager.GetString("oMsgTitleError")
            End Get
        End Property

        Friend ReadOnly Property oPCClassName() As String
            Get
                Return ResourceManager.GetString("oPCClassName")
            End Get
        End Property

        Friend ReadOnly Property oPCClassNameOptionsTransaction() As String
            Get
                Return ResourceManager.GetString("oPCClassNameOptionsTransaction")
            End Get
        End Property

        Friend ReadOnly Property oPCIAssemblyName() As String
            Get
                Return ResourceManager.GetString("oPCIAssemblyName")
            End Get
        End Property

        Friend ReadOnly Property oPCMethod() As String
            Get
                Return ResourceManager.GetString("oPCMethod")
            End Get
        End Property

        Friend ReadOnly Property oPCMethodGetCurrentUser() As String
            Get
                Return ResourceManager.GetString("oPCMethodGetCurrentUser")
            End Get
        End Property

        Friend ReadOnly Property oPSAccountCode() As String
            Get
                Return ResourceManager.GetString("oPSAccountCode")
            End Get
        End Property

        Friend ReadOnly Property oPSFileName() As String
            Get
                Return ResourceManager.GetString("oPSFileName")
            End Get
        End Property

        Friend ReadOnly Property oPSSub() As String
            Get
                Return ResourceManager.GetString("oPSSub")
            End Get
        End Property

        Friend ReadOnly Property oPSXMLStrKey() As String
            Get
                Return ResourceManager.GetString("oPSXMLStrKey")
            End Get
        End Property

        Friend ReadOnly Property oPluginSettingDirectory() As String
            Get
                Return ResourceManager.GetString("oPluginSettingDirectory")
            End Get
        End Property

        Friend ReadOnly Property oPluginSettingRelativeDirectory() As String
            Get
                Return ResourceManager.GetString("oPluginSettingRelativeDirectory")
            End Get
        End Property

        Friend ReadOnly Property oSQLAnd() As String
            Get
                Return ResourceManager.GetString("oSQLAnd")
            End Get
        End Property

        Friend ReadOnly Property oSQLEqual() As String
            Get
                Return ResourceManager.GetString("oSQLEqual")
            End Get
        End Property

        Friend ReadOnly Property oSQLOr() As String
            Get
                Return ResourceManager.GetString("oSQLOr")
            End Get
        End Property

        Friend ReadOnly Property oSQLOrderByTransactionDate() As String
            Get
                Return ResourceManager.GetString("oSQLOrderByTransactionDate")
            End Get
        End Property

        Friend ReadOnly Property oSQLSelect() As String
            Get
                Return ResourceManager.GetString("oSQLSelect")
            End Get
        End Property

        Friend ReadOnly Property oSQLStarWhere() As String
            Get
                Return ResourceManager.GetString("oSQLStarWhere")
            End Get
        End Property

        Friend ReadOnly Property oSQLTransactionAccountCode() As String
            Get
                Return ResourceManager.GetString("oSQLTransactionAccountCode")
            End Get
        End Property

        Friend ReadOnly Property oSQLTransactionDepthCumulativePeriodic() As String
            Get
                Return ResourceManager.GetString("oSQLTransactionDepthCumulativePeriodic")
            End Get
        End Property

        Friend ReadOnly Property oSQLTransactionValidated() As String
            Get
                Return ResourceManager.GetString("oSQLTransactionValidated")
            End Get
        End Property

        Friend ReadOnly Property otblTransactionDateDeb() As String
            Get
                Return ResourceManager.GetString("otblTransactionDateDeb")
            End Get
        End Property

        Friend ReadOnly Property otblTransactionDateFin() As String
            Get
                Return ResourceManager.GetString("otblTransactionDateFin")
            End Get
        End Property

        Friend ReadOnly Property otblTransactionTCP() As String
            Get
                Return ResourceManager.GetString("otblTransactionTCP")
            End Get
        End Property

    End Module

End Namespace
