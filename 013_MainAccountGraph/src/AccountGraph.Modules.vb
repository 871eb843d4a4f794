''' <summary>State shared by the account graph's plug-in and form.</summary>
Public Module AccountGraphVariable
    ''' <summary>Raised while the code itself sets the criteria, so that their events reload nothing.</summary>
    Public bGlobalInProgress As Boolean = False
End Module

''' <summary>The account graph's current settings.</summary>
Public Module AccountGraphSetting
    ''' <summary>One curve for each ticked account (True) or the first ticked account only.</summary>
    Public EnableMultiAccount As Boolean = True
    ''' <summary>The third party the curves are limited to (empty: all), as the view parameters give it.</summary>
    Public stThirdparty As String = String.Empty
End Module
