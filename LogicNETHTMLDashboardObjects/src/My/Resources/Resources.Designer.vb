Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Logic.NET.HTMLDashboardObjects.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to {
        '''    region: 0, x: 1, y: 145, label: &apos;A (1)&apos;, color: &quot;#CC0000&quot;
        '''},  {
        '''    region: 0, x: 145, y: 135, label: &apos;A (2)&apos;, color: &quot;#CC0000&quot;
        '''},  {
        '''    region: 0, x: 162, y: 68, label: &apos;A (3)&apos;, color: &quot;#CC0000&quot;
        '''}, {
        '''    region: 1, x: 1, y: 140, label: &apos;B (1)&apos;, color: &quot;#FF0000&quot;
        '''},  {
        '''    region: 1, x: 145, y: 30, label: &apos;B (2)&apos;, color: &quot;#FF0000&quot;
        '''},  {
        '''    region: 1, x: 162, y: 59, label: &apos;B (3)&apos;, color: &quot;#FF0000&quot;
        '''}, {
        '''    region: 2, x: 1, y: 75, label: &apos;C (1)&apos;, color: &quot;#FF5555&quot;
        '''},  {
        '''    region: 2, x: 145, y: 35, label: &apos;C (2)&apos;, color: &quot;#FF5555&quot;
        '''},  {
        '''    region: 2, x: 162, y: 62, label: &apos;C [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property dbflotCharts() As String
            Get
                Return ResourceManager.GetString("dbflotCharts", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
