Option Strict On
Option Explicit On


'''<summary>
'''  A strongly-typed resource module, for looking up localized resources.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module ResourceAccessor

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this module.
    '''</summary>
    Friend Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringDecoder.DecodeString(-1934166705), GetType(ResourceAccessor).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  Returns the culture used for resource lookups.
    '''</summary>
    Friend Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource module.
    '''</summary>
    Friend Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetLogoBitmap() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.DecodeString(-1934166665), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetLogoLabelBitmap() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.DecodeString(-1934166760), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetVisaBitmap() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.DecodeString(-1934166771), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetPaypalBitmap() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.DecodeString(-1934166722), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetMasterCardBitmap() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringDecoder.DecodeString(-1934166737), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
End Module
