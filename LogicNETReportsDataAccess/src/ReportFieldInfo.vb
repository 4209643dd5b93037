Imports System.ComponentModel
Public Class ReportFieldInfo
    Public Property FieldName As String
    Public Property GroupBy As String
    Public Property FieldType As Type
    Public Property Parent As ReportTableInfo
    Public Property FieldAs As String
    Public Property Aggregate As Aggregate
    Public Property Distinct As Boolean
    ''' <summary>
    ''' Only the Select overloads set this, through the backing field _Selected. Nothing here clears
    ''' it once it is set.
    ''' </summary>
    Public ReadOnly Property Selected As Boolean
    Public Property IsCalculated As Boolean
    Public Property IsFixed As Boolean

    ''' <summary>
    ''' The query builder that the Select overloads report to. It comes from the parent table or is
    ''' passed in directly. When it is Nothing, Select only records state on this field.
    ''' </summary>
    Private Builder As ReportQueryBuilder

    ''' <summary>
    ''' The assigned value is ignored: any assignment marks the parent table as in use. For a field
    ''' without a parent it does nothing.
    ''' </summary>
    Private WriteOnly Property InUse As Boolean
        Set(value As Boolean)
            If Parent IsNot Nothing Then
                Parent.InUse = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Field of a table. It reads Parent.QueryBuilder, so Parent must not be Nothing here.
    ''' </summary>
    Public Sub New(Parent As ReportTableInfo, FieldName As String, FieldType As Type)
        Me.FieldName = FieldName
        Me.FieldType = FieldType
        Me.Parent = Parent
        Me.Builder = Parent.QueryBuilder

    End Sub

    ''' <summary>
    ''' Each overload works in the same order: mark the field selected, store the options, register
    ''' with the builder, then flag the parent table as in use.
    ''' </summary>
    Public Sub [Select]()
        _Selected = True
        If Builder IsNot Nothing Then Builder.Select(Me)
        InUse = True
    End Sub


    Public Sub [Select](Aggregate As Aggregate, FieldAs As String)
        _Selected = True
        Me.Aggregate = Aggregate
        Me.FieldAs = FieldAs
        If Builder IsNot Nothing Then Builder.Select(Aggregate, Me, FieldAs)
        InUse = True
    End Sub
    ''' <summary>
    ''' Distinct is stored here but not passed to the builder. It only changes ToString, and only
    ''' for Count.
    ''' </summary>
    Public Sub [Select](Aggregate As Aggregate, FieldAs As String, Distinct As Boolean)
        _Selected = True
        Me.Aggregate = Aggregate
        Me.Distinct = Distinct
        Me.FieldAs = FieldAs
        If Builder IsNot Nothing Then Builder.Select(Aggregate, Me, FieldAs)
        InUse = True
    End Sub
    Public Sub [Select](FieldAs As String)
        _Selected = True
        Me.FieldAs = FieldAs
        If Builder IsNot Nothing Then Builder.Select(Me, FieldAs)
        InUse = True
    End Sub


    ''' <summary>
    ''' Calculated field with no parent. FieldName is printed as written, so it can hold a whole
    ''' expression. The arithmetic operators throw WarningException for such a field because Parent
    ''' is Nothing.
    ''' </summary>
    Public Sub New(Builder As ReportQueryBuilder, FieldName As String, GroupBy As String)
        Me.FieldName = FieldName
        Me.Builder = Builder
        Me.GroupBy = GroupBy
        IsCalculated = True
        Aggregate = Aggregate.None
        IsFixed = True
    End Sub

    ''' <summary>
    ''' Builds the select-list text: calculated fields use FieldName verbatim, and other fields get
    ''' the parent alias in front. For alias t1, field Amount and Aggregate Sum the result is "
    ''' SUM(t1.Amount) ", and with Count plus Distinct it is " Count(Distinct t1.Amount) ".
    ''' </summary>
    Public Overrides Function ToString() As String
        If IsCalculated Then
            Select Case Aggregate
                Case Aggregate.Sum
                    Return " SUM(" & Me.FieldName & ") "
                Case Aggregate.Count
                    If Distinct Then
                        Return " Count(Distinct " & FieldName & ") "
                    Else
                        Return " Count(" & FieldName & ") "
                    End If
                Case Aggregate.Min
                    Return " Min(" & FieldName & ") "
                Case Aggregate.Max
                    Return " Max(" & FieldName & ") "
                Case Else
                    Return FieldName & " "
            End Select
        Else
            Select Case Aggregate
                Case Aggregate.Sum
                    Return " SUM(" & Me.Parent.Alias & "." & Me.FieldName & ") "
                Case Aggregate.Count
                    If Distinct Then
                        Return " Count(Distinct " & Me.Parent.Alias & "." & FieldName & ") "
                    Else
                        Return " Count(" & Me.Parent.Alias & "." & FieldName & ") "
                    End If
                Case Aggregate.Min
                    Return " Min(" & Me.Parent.Alias & "." & FieldName & ") "
                Case Aggregate.Max
                    Return " Max(" & Me.Parent.Alias & "." & FieldName & ") "
                Case Else
                    Return Me.Parent.Alias & "." & Me.FieldName & " "
            End Select
        End If

    End Function

    ''' <summary>
    ''' Ignores Aggregate and IsCalculated and always gives alias.field. The operators use it to
    ''' write their expressions.
    ''' </summary>
    Public Function ToStringOriginalFieldName() As String

        Return Me.Parent.Alias & "." & Me.FieldName & " "

    End Function


    ''' <summary>
    ''' Adds " As " plus FieldAs only when FieldAs is non-blank. VB Trim turns Nothing into an empty
    ''' string, so an unset FieldAs adds nothing.
    ''' </summary>
    Public Function ToStringWithAlias() As String

        Dim Result As String = ToString()
        If Trim(FieldAs) <> "" Then
            Result &= " As " & FieldAs
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Builds a new calculated field whose name is the expression text, e.g. "t1.Qty  + t2.Qty ",
    ''' where each side keeps its trailing space. Parent and type come from f1, so the result shares
    ''' f1's builder and prints verbatim. It is not selected until one of its Select overloads is
    ''' called.
    ''' </summary>
    Public Shared Operator +(ByVal f1 As ReportFieldInfo, ByVal f2 As ReportFieldInfo) As ReportFieldInfo

        If f1.Parent Is Nothing Then Throw New WarningException("Field " & f1.FieldName & " does not support operators. Parent not set for field")
        If f2.Parent Is Nothing Then Throw New WarningException("Field " & f2.FieldName & " does not support operators. Parent not set for field")

        Dim NewField As New ReportFieldInfo(f1.Parent, f1.ToStringOriginalFieldName() & " + " & f2.ToStringOriginalFieldName(), f1.FieldType)

        NewField.IsCalculated = True

        Return NewField

    End Operator


    ''' <summary>
    ''' Same as +, joined with a minus sign.
    ''' </summary>
    Public Shared Operator -(ByVal f1 As ReportFieldInfo, ByVal f2 As ReportFieldInfo) As ReportFieldInfo

        If f1.Parent Is Nothing Then Throw New WarningException("Field " & f1.FieldName & " does not support operators. Parent not set for field")
        If f2.Parent Is Nothing Then Throw New WarningException("Field " & f2.FieldName & " does not support operators. Parent not set for field")

        Dim NewField As New ReportFieldInfo(f1.Parent, f1.ToStringOriginalFieldName() & " - " & f2.ToStringOriginalFieldName(), f1.FieldType)

        NewField.IsCalculated = True

        Return NewField

    End Operator

    ''' <summary>
    ''' Same as +, joined with an asterisk; the type still comes from f1 alone.
    ''' </summary>
    Public Shared Operator *(ByVal f1 As ReportFieldInfo, ByVal f2 As ReportFieldInfo) As ReportFieldInfo

        If f1.Parent Is Nothing Then Throw New WarningException("Field " & f1.FieldName & " does not support operators. Parent not set for field")
        If f2.Parent Is Nothing Then Throw New WarningException("Field " & f2.FieldName & " does not support operators. Parent not set for field")


        Dim NewField As New ReportFieldInfo(f1.Parent, f1.ToStringOriginalFieldName() & " * " & f2.ToStringOriginalFieldName(), f1.FieldType)

        NewField.IsCalculated = True

        Return NewField

    End Operator

    ''' <summary>
    ''' Same as +, joined with a slash, and typed as f1.
    ''' </summary>
    Public Shared Operator /(ByVal f1 As ReportFieldInfo, ByVal f2 As ReportFieldInfo) As ReportFieldInfo

        If f1.Parent Is Nothing Then Throw New WarningException("Field " & f1.FieldName & " does not support operators. Parent not set for field")
        If f2.Parent Is Nothing Then Throw New WarningException("Field " & f2.FieldName & " does not support operators. Parent not set for field")

        Dim NewField As New ReportFieldInfo(f1.Parent, f1.ToStringOriginalFieldName() & " / " & f2.ToStringOriginalFieldName(), f1.FieldType)

        NewField.IsCalculated = True

        Return NewField


    End Operator


End Class
