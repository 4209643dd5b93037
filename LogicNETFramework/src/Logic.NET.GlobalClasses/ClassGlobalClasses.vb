Imports System.IO
Imports System.Reflection
Imports Logic.NET.LogicCommDll
Imports Logic.NET.ReportGrid

Namespace Logic.NET.GlobalClasses

    Public Class ClassGlobalClasses
        Public Sub New(ByVal ClsGlobalBase As ClassGlobalBase)
            ClsGetReportClasses = New ClassGetReportClasses(ClsGlobalBase)
        End Sub

        Public ReadOnly Property ClsGetReportClasses As ClassGetReportClasses
    End Class

    ''' <summary>Makes report classes by class name, from the program's assemblies.</summary>
    Public Class ClassGetReportClasses
        Private ReadOnly ClsGlobalBase As ClassGlobalBase
        ''' <summary>
        ''' Cache of created reports keyed by the requested name, ignoring case, so "SalesReport"
        ''' and "salesreport" share one entry. It is read only when AlwaysCreateNewInstance is
        ''' False.
        ''' </summary>
        Private ReadOnly Instances As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Shared by every instance. FindReportTypes fills it once and never refreshes it, so DLLs
        ''' added to the folder later are not seen until the process restarts.
        ''' </summary>
        Private Shared ReportTypes As Dictionary(Of String, Type)

        Public Sub New(ByVal ClsGlobalBase As ClassGlobalBase)
            Me.ClsGlobalBase = ClsGlobalBase
        End Sub

        ''' <summary>False: one instance per name is kept and given again.</summary>
        Public Property AlwaysCreateNewInstance As Boolean

        ''' <summary>A report class (ILogicReport) by its class name, in any case; Nothing for an unknown name.</summary>
        Public Function GetReportClass(ByVal Name As String) As Object
            Dim ReportType As Type = Nothing
            ' An unknown name returns Nothing before any instance is made.
            If Not FindReportTypes().TryGetValue(Name, ReportType) Then Return Nothing
            ' An instance made while AlwaysCreateNewInstance is True is still stored below,
            ' replacing the cached one. Switching back to False then returns the most recent one.
            If Not AlwaysCreateNewInstance AndAlso Instances.ContainsKey(Name) Then Return Instances(Name)
            ' A constructor taking ClassGlobalBase is preferred; otherwise the parameterless one
            ' is used. A type with neither makes Activator throw MissingMethodException.
            Dim Report As Object = If(ReportType.GetConstructor({GetType(ClassGlobalBase)}) Is Nothing, Activator.CreateInstance(ReportType), Activator.CreateInstance(ReportType, ClsGlobalBase))
            Instances(Name) = Report
            Return Report
        End Function

        Private Shared Function FindReportTypes() As Dictionary(Of String, Type)
            If ReportTypes IsNot Nothing Then Return ReportTypes
            Dim Found As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase)
            ' Only the application's base directory is scanned, not its subfolders.
            For Each Dll In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
                ' Files that are not .NET assemblies, or that fail to load, are skipped. Any other
                ' exception propagates and leaves ReportTypes unset, so the next call scans again.
                Try
                    For Each T In Assembly.LoadFrom(Dll).GetExportedTypes
                        ' Types are keyed by their short name, without the namespace. If two
                        ' assemblies export the same name, the file scanned later replaces the
                        ' earlier one.
                        If T.IsClass AndAlso Not T.IsAbstract AndAlso GetType(ILogicReport).IsAssignableFrom(T) Then Found(T.Name) = T
                    Next
                Catch ex As Exception When TypeOf ex Is BadImageFormatException OrElse TypeOf ex Is ReflectionTypeLoadException OrElse TypeOf ex Is FileLoadException OrElse TypeOf ex Is FileNotFoundException
                End Try
            Next
            ' The cache is assigned only after a complete scan.
            ReportTypes = Found
            Return Found
        End Function
    End Class

End Namespace
