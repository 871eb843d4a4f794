' The names PluginClass uses for its settings section, its keys and the parameters it saves (declared nowhere in
' the sources). Each saved parameter is "<section>/<KEY>=" followed by its value, the form ApplyParameters reads.
Partial Class PluginClass

    ''' <summary>
    ''' Section name shared by every parameter key below; each key embeds it at compile time, so
    ''' renaming it changes every prefix written and read, and parameters saved under the old prefix
    ''' would no longer match.
    ''' </summary>
    Private Const c_stSectionXml As String = "SecurityTS"
    ''' <summary>
    ''' Same table name that F_TSOTransfers.Names.vb declares as TB_TSO.
    ''' </summary>
    Private Const c_stTableSecurityTS As String = "TransactionSecurityOrigin"
    Private Const c_stTSO As String = "TSO"
    ''' <summary>
    ''' Prefix and suffix placed around a label name to form an environment command item.
    ''' </summary>
    Private Const c_stEnvironmentLbLName As String = "COMMAND|"
    Private Const c_stEnvironmentLbLNameEnd As String = ""
    ''' <summary>
    ''' Command words that turn an item on or off.
    ''' </summary>
    Private Const c_stEnableCmd As String = "ENABLE"
    Private Const c_stDisableCmd As String = "DISABLE"
    ''' <summary>
    ''' Calendar limits: the latest date and the earliest date, each with its own start/end bound.
    ''' </summary>
    Private Const c_stCalendarDateMax As String = c_stSectionXml & "/CALDTX="
    Private Const c_stCalendarStartDateMin As String = c_stSectionXml & "/CALIDMX="
    Private Const c_stCalendarDateMin As String = c_stSectionXml & "/CALDTN="
    Private Const c_stCalendarEndDateMin As String = c_stSectionXml & "/CALIDMN="
    ''' <summary>
    ''' Filter keys: entity, currency, company, security code, legal identifier and transaction
    ''' class. Some come as a name/ID pair.
    ''' </summary>
    Private Const c_stEntityFilter As String = c_stSectionXml & "/ENTITY="
    Private Const c_stEntityID As String = c_stSectionXml & "/ENTITYID="
    Private Const c_stCcyFilter As String = c_stSectionXml & "/DEVICE="
    Private Const c_stCompanyID As String = c_stSectionXml & "/COMPANYID="
    Private Const c_stCompanyFilter As String = c_stSectionXml & "/COMPANY="
    Private Const c_stNominalCurrency As String = c_stSectionXml & "/CURRENCY="
    Private Const c_stCodeFilter As String = c_stSectionXml & "/SECURITY_CODE="
    Private Const c_stLegalFilter As String = c_stSectionXml & "/LEGALID="
    Private Const c_stTSClassFilter As String = c_stSectionXml & "/TSCLASSID="

    ''' <summary>
    ''' Names of the settings nodes for the two intervals, the filters, the column layouts of both
    ''' grids and the help link.
    ''' </summary>
    Private Const stNodeInterval1 As String = "Interval1"
    Private Const stNodeInterval2 As String = "Interval2"
    Private Const stNodeDisplayFilter As String = "DisplayFilter"
    Private Const stNodeFilterHolder As String = "FilterHolder"
    Private Const stNodeColumnDisplayed As String = "ColumnDisplayed"
    Private Const stNodeColumnDisplayedSynthesis As String = "ColumnDisplayedSynthesis"
    Private Const stNodeHelp As String = "Help"

End Class
