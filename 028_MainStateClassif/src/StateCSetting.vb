''' <summary>
''' Keeps the report's settings in Shared fields, so every caller reads and writes one copy without
''' an instance. ApplyParameters in PluginClass fills the two data kinds and two classification
''' numbers from a parameter string. ReturnParametersSelected writes the same four values back out
''' as integers. The properties only pass values through and never check a range.
''' </summary>
Public Class StateCSetting

#Region "Declaration"

    ''' <summary>
    ''' Decimal counts are stored as given: nothing here keeps them positive, or keeps the display
    ''' count at or below the maximum.
    ''' </summary>
    Private Shared iNbDecimalMax As Integer
    Private Shared iNbDecimalDisplay As Integer
    ''' <summary>
    ''' Each starts at the enum's zero value until it is set. ApplyParameters casts the parameter
    ''' text to this enum, so a number outside the enum's members is kept as it is.
    ''' </summary>
    Private Shared oStateCDataType1 As GesFineBdd.BddMod.StateCDataType
    Private Shared oStateCDataType2 As GesFineBdd.BddMod.StateCDataType
    ''' <summary>
    ''' Each starts at 0 until ApplyParameters sets it, and CStr writes it back into the returned
    ''' parameter string.
    ''' </summary>
    Private Shared iClassif1 As Integer
    Private Shared iClassif2 As Integer

    ''' <summary>The prefix of the report's XML keys (and of its data kind combos), and the keys it joins.</summary>
    Public Const S_PartStatic As String = "StateC"
    Public Const S_StateC_DataType1 As String = "DataType1"
    Public Const S_StateC_DataType2 As String = "DataType2"
    Public Const S_StateC_Live As String = "Live"

#End Region

#Region "Property"

    Public Shared Property A_NbDecimalMax As Integer
        Get
            Return iNbDecimalMax
        End Get
        Set(value As Integer)
            iNbDecimalMax = value
        End Set
    End Property

    Public Shared Property A_NbDecimalDisplay As Integer
        Get
            Return iNbDecimalDisplay
        End Get
        Set(value As Integer)
            iNbDecimalDisplay = value
        End Set
    End Property

    Public Shared Property DataType1 As GesFineBdd.BddMod.StateCDataType
        Get
            Return oStateCDataType1
        End Get
        Set(ByVal value As GesFineBdd.BddMod.StateCDataType)
            oStateCDataType1 = value
        End Set
    End Property

    Public Shared Property DataType2 As GesFineBdd.BddMod.StateCDataType
        Get
            Return oStateCDataType2
        End Get
        Set(ByVal value As GesFineBdd.BddMod.StateCDataType)
            oStateCDataType2 = value
        End Set
    End Property

    Public Shared Property Classif1() As Integer
        Get
            Return iClassif1
        End Get
        Set(ByVal value As Integer)
            iClassif1 = value
        End Set
    End Property

    Public Shared Property Classif2() As Integer
        Get
            Return iClassif2
        End Get
        Set(ByVal value As Integer)
            iClassif2 = value
        End Set
    End Property

#End Region

End Class
