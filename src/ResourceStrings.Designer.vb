<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")>  _
Friend Module ResourceStrings
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this module.
    '''</summary>
    Friend Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(ResourceStringReader.LookupString(517484167), GetType(ResourceStrings).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function
    
    '''<summary>
    '''  Returns the culture used for all resource lookups of this module.
    '''</summary>
    Friend Function GetResourceCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function
    
    '''<summary>
    '''  Overrides the current thread's CurrentUICulture for all
    '''  resource lookups of this module.
    '''</summary>
    Friend Sub SetResourceCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub
    
    Friend Function GetStringResource01() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517484221), resourceCulture)
    End Function
    
    Friend Function GetStringResource02() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517484229), resourceCulture)
    End Function
    
    Friend Function GetStringResource03() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517484270), resourceCulture)
    End Function
    
    Friend Function GetStringResource04() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517484044), resourceCulture)
    End Function
    
    Friend Function GetStringResource05() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517484053), resourceCulture)
    End Function
    
    Friend Function GetStringResource06() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517484083), resourceCulture)
    End Function
    
    Friend Function GetStringResource07() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517484125), resourceCulture)
    End Function
    
    Friend Function GetStringResource08() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517484132), resourceCulture)
    End Function
    
    Friend Function GetStringResource09() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483908), resourceCulture)
    End Function
    
    Friend Function GetStringResource10() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483961), resourceCulture)
    End Function
    
    Friend Function GetStringResource11() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483972), resourceCulture)
    End Function
    
    Friend Function GetStringResource12() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517484004), resourceCulture)
    End Function
    
    Friend Function GetStringResource13() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483778), resourceCulture)
    End Function
    
    Friend Function GetStringResource14() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483813), resourceCulture)
    End Function
    
    Friend Function GetStringResource15() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483841), resourceCulture)
    End Function
    
    Friend Function GetStringResource16() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483874), resourceCulture)
    End Function
    
    Friend Function GetStringResource17() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483658), resourceCulture)
    End Function
    
    Friend Function GetStringResource18() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483668), resourceCulture)
    End Function
    
    Friend Function GetStringResource19() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483699), resourceCulture)
    End Function
    
    Friend Function GetStringResource20() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483743), resourceCulture)
    End Function
    
    Friend Function GetStringResource21() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483760), resourceCulture)
    End Function
    
    Friend Function GetStringResource22() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483551), resourceCulture)
    End Function
    
    Friend Function GetStringResource23() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483569), resourceCulture)
    End Function
    
    Friend Function GetStringResource24() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483601), resourceCulture)
    End Function
    
    Friend Function GetStringResource25() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483646), resourceCulture)
    End Function
    
    Friend Function GetStringResource26() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517483417), resourceCulture)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource01() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483430), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource02() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483445), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource03() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483485), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource04() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483491), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource05() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483277), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource06() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483304), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource07() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483326), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource08() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483333), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource09() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483369), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource10() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483377), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource11() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483162), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource12() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483193), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource13() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483205), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource14() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483244), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource15() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483248), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource16() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483014), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource17() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483055), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource18() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483056), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource19() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483093), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource20() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482888), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource21() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482903), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource22() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482934), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource23() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482960), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource24() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517483003), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource25() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482780), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource26() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482800), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource27() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482859), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource28() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482633), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource29() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482670), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource30() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482700), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource31() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482729), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource32() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482740), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource33() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482512), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource34() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482532), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource35() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482573), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource36() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482580), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource37() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517482620), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource38() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478276), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource39() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478315), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource40() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478335), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource41() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478340), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource42() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478379), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource43() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478399), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource44() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478147), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource45() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478187), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource46() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478193), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource47() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478214), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmapResource48() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(ResourceStringReader.LookupString(517478250), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    Friend Function GetStringResource27() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517478270), resourceCulture)
    End Function
    
    Friend Function GetStringResource28() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517478045), resourceCulture)
    End Function
    
    Friend Function GetStringResource29() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517478065), resourceCulture)
    End Function
    
    Friend Function GetStringResource30() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517478100), resourceCulture)
    End Function
    
    Friend Function GetStringResource31() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477900), resourceCulture)
    End Function
    
    Friend Function GetStringResource32() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477935), resourceCulture)
    End Function
    
    Friend Function GetStringResource33() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477959), resourceCulture)
    End Function
    
    Friend Function GetStringResource34() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477989), resourceCulture)
    End Function
    
    Friend Function GetStringResource35() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477784), resourceCulture)
    End Function
    
    Friend Function GetStringResource36() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477820), resourceCulture)
    End Function
    
    Friend Function GetStringResource37() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477845), resourceCulture)
    End Function
    
    Friend Function GetStringResource38() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477878), resourceCulture)
    End Function
    
    Friend Function GetStringResource39() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477676), resourceCulture)
    End Function
    
    Friend Function GetStringResource40() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477709), resourceCulture)
    End Function
    
    Friend Function GetStringResource41() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477731), resourceCulture)
    End Function
    
    Friend Function GetStringResource42() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477505), resourceCulture)
    End Function
    
    Friend Function GetStringResource43() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477540), resourceCulture)
    End Function
    
    Friend Function GetStringResource44() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477575), resourceCulture)
    End Function
    
    Friend Function GetStringResource45() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477631), resourceCulture)
    End Function
    
    Friend Function GetStringResource46() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477402), resourceCulture)
    End Function
    
    Friend Function GetStringResource47() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477434), resourceCulture)
    End Function
    
    Friend Function GetStringResource48() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477440), resourceCulture)
    End Function
    
    Friend Function GetStringResource49() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477483), resourceCulture)
    End Function
    
    Friend Function GetStringResource50() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477492), resourceCulture)
    End Function
    
    Friend Function GetStringResource51() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477265), resourceCulture)
    End Function
    
    Friend Function GetStringResource52() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477300), resourceCulture)
    End Function
    
    Friend Function GetStringResource53() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477338), resourceCulture)
    End Function
    
    Friend Function GetStringResource54() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477347), resourceCulture)
    End Function
    
    Friend Function GetStringResource55() As String
        Return GetResourceManager().GetString(ResourceStringReader.LookupString(517477124), resourceCulture)
    End Function
End Module
