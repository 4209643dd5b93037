' Abstract widget base where each subclass must supply its dbObject and implement Build, alongside
' a ParentDashboard reference.
Imports Logic.Net.HTMLDashboardObjects


Public MustInherit Class widgetBase
    Public Property ParentDashboard As DashboardBase
    Public Property InternalName As String
    Public Property Info As String
    MustOverride ReadOnly Property dbObject As dbObjectBase

    Public MustOverride Sub Build()

End Class
