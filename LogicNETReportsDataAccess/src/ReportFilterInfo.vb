Imports System.ComponentModel
Imports System.Text

Imports LogicADONET
Imports System.Data.Common
Imports Logic.NET.Win.Base
Public Class ReportFilterInfo

    ''' <summary>
    ''' The left side of every generated condition. For FieldValue filters, its FieldType picks the
    ''' date, boolean or general branch.
    ''' </summary>
    Public Property Field As ReportFieldInfo
    ''' <summary>
    ''' The right side, read only for FieldComparison filters.
    ''' </summary>
    Public Property Field2 As ReportFieldInfo
    Public Property Criteria As FilterCriteria
    ''' <summary>
    ''' Value1 is the compared value, or for In a comma-separated list. Value2 is read only for
    ''' Between.
    ''' </summary>
    Public Property Value1 As Object
    Public Property Value2 As Object
    Public Property FilterType As FilterType
    ''' <summary>
    ''' Copied verbatim into FilterQuery for FilterType.FilterString, with no parameters.
    ''' </summary>
    Public Property FilterString As String

    ''' <summary>
    ''' Parameters made by the last Build. Build replaces the list, so repeated calls do not pile up
    ''' parameters.
    ''' </summary>
    Private _Parameters As New List(Of DbParameter)

    Public ReadOnly Property Parameters() As List(Of DbParameter)
        Get
            Return _Parameters
        End Get
    End Property

    Private _FilterQuery As String = ""
    Public ReadOnly Property FilterQuery As String
        Get
            Return _FilterQuery
        End Get
    End Property

    Private Function GetParameter(ByVal Conn As LogicDataConnection, ByVal Value As Object) As DbParameter

        Dim ParName As String = "@p_" & Mid(Guid.NewGuid().ToString("N"), 1, 8)
        Dim Par As DbParameter = Conn.CreateParameter(ParName, Value)

        Return Par

    End Function

    Private Function ParseToDate(ByVal Conn As LogicDataConnection, ByVal Value As String) As String

        If Conn.IsSqlDatabase() Then
            Return "CONVERT(DATETIME," & Value & ",103)"
        Else
            Return "CDATE(" & Value & ")"
        End If


    End Function

    ''' <summary>
    ''' Must run before FilterQuery or Parameters are read. It resets both, then chooses its output
    ''' by FilterType, then by the field's type, then by Criteria.
    ''' </summary>
    Public Sub Build(ByVal conn As LogicDataConnection)

        _Parameters = New List(Of DbParameter)
        _FilterQuery = ""
        Dim FilterQuery As New StringBuilder
        Select Case Me.FilterType

            Case FilterType.FieldValue

                If Me.Field.FieldType Is GetType(Date) Then


                    ' Value1 must convert with CDate, or this throws before anything is added.
                    Dim P1 As DbParameter = GetParameter(conn, ModWinBase.FormatDate(CDate(Value1), "dd/MM/yyyy"))
                    _Parameters.Add(P1)

                    Dim P2 As DbParameter = Nothing
                    ' A second parameter exists only for Between, so P2 is Nothing in every other
                    ' case.
                    If Criteria = FilterCriteria.Between Then
                        P2 = GetParameter(conn, ModWinBase.FormatDate(CDate(Value2), "dd/MM/yyyy"))
                        _Parameters.Add(P2)
                    End If


                    Select Case Me.Criteria
                        Case FilterCriteria.Equals
                            FilterQuery.Append(Me.Field.ToString & " = " & ParseToDate(conn, P1.ParameterName) & "  ")

                        Case FilterCriteria.NotEquals
                            FilterQuery.Append(Me.Field.ToString & " <> " & ParseToDate(conn, P1.ParameterName) & "  ")

                        Case FilterCriteria.GreaterThan
                            FilterQuery.Append(Me.Field.ToString & " > " & ParseToDate(conn, P1.ParameterName) & "  ")

                        Case FilterCriteria.GreaterThanOrEqualTo
                            FilterQuery.Append(Me.Field.ToString & " >= " & ParseToDate(conn, P1.ParameterName) & "  ")

                        Case FilterCriteria.LessThan
                            FilterQuery.Append(Me.Field.ToString & " < " & ParseToDate(conn, P1.ParameterName) & "  ")

                        Case FilterCriteria.LessThanOrEqualTo
                            FilterQuery.Append(Me.Field.ToString & " <= " & ParseToDate(conn, P1.ParameterName) & "  ")

                        Case FilterCriteria.Between
                            FilterQuery.Append(Me.Field.ToString & " Between " & ParseToDate(conn, P1.ParameterName) & " AND " & ParseToDate(conn, P2.ParameterName))

                        ' The Like cases compare against the formatted text parameter directly,
                        ' without ParseToDate, and build the pattern with + concatenation.
                        Case FilterCriteria.Contains
                            FilterQuery.Append(Me.Field.ToString & " Like '%' + " & P1.ParameterName & " + '%' ")

                        Case FilterCriteria.StartsWith
                            FilterQuery.Append(Me.Field.ToString & " Like " & P1.ParameterName & " + '%' ")

                        Case FilterCriteria.EndsWith
                            FilterQuery.Append(Me.Field.ToString & " Like '%' + " & P1.ParameterName & " ")

                        ' In, and any criteria not listed, is rejected for date fields.
                        Case Else
                            Throw New WarningException("Criteria '" & Criteria.ToString() & "' is not valid for date field")
                    End Select


                ElseIf Me.Field.FieldType Is GetType(Boolean) Then

                    ' No parameter is made for booleans. conn.Parse.ToBoolean writes the
                    ' comparison text from the field text and the value, and NotEquals is built by
                    ' passing Not Value1.
                    Select Case Me.Criteria
                        Case FilterCriteria.Equals
                            FilterQuery.Append(conn.Parse.ToBoolean(Me.Field.ToString(), Value1) & "  ")

                        Case FilterCriteria.NotEquals
                            FilterQuery.Append(conn.Parse.ToBoolean(Me.Field.ToString(), Not Value1) & "  ")

                        Case Else
                            Throw New WarningException("Criteria '" & Criteria.ToString() & "' is not valid for boolean field")
                    End Select

                Else
                    Dim P1 As DbParameter = Nothing
                    ' In makes its own parameter for each list item below, so the single P1 is
                    ' skipped.
                    If Criteria <> FilterCriteria.In Then
                        P1 = GetParameter(conn, Value1)
                        _Parameters.Add(P1)
                    End If

                    Dim P2 As DbParameter = Nothing
                    If Criteria = FilterCriteria.Between Then
                        P2 = GetParameter(conn, Value2)
                        _Parameters.Add(P2)
                    End If

                    ' There is no Case Else here, so an unlisted criteria appends nothing while P1
                    ' stays in Parameters.
                    Select Case Me.Criteria
                        Case FilterCriteria.Equals
                            FilterQuery.Append(Me.Field.ToString & " = " & P1.ParameterName & "  ")

                        Case FilterCriteria.NotEquals
                            FilterQuery.Append(Me.Field.ToString & " <> " & P1.ParameterName & "  ")

                        Case FilterCriteria.GreaterThan
                            FilterQuery.Append(Me.Field.ToString & " > " & P1.ParameterName & "  ")

                        Case FilterCriteria.GreaterThanOrEqualTo
                            FilterQuery.Append(Me.Field.ToString & " >= " & P1.ParameterName & "  ")

                        Case FilterCriteria.LessThan
                            FilterQuery.Append(Me.Field.ToString & " < " & P1.ParameterName & "  ")

                        Case FilterCriteria.LessThanOrEqualTo
                            FilterQuery.Append(Me.Field.ToString & " <= " & P1.ParameterName & "  ")

                        ' For alias t1 and field Qty this gives "t1.Qty  Between", then the two
                        ' generated parameter names joined by AND. SQL Between includes both
                        ' bounds.
                        Case FilterCriteria.Between
                            FilterQuery.Append(Me.Field.ToString & " Between " & P1.ParameterName & " AND " & P2.ParameterName)

                        ' For Value1 abc, the database builds the pattern %abc% from '%' +
                        ' parameter + '%', so the value itself is never inlined in the text.
                        Case FilterCriteria.Contains
                            FilterQuery.Append(Me.Field.ToString & " Like '%' + " & P1.ParameterName & " + '%' ")

                        Case FilterCriteria.StartsWith
                            FilterQuery.Append(Me.Field.ToString & " Like " & P1.ParameterName & " + '%' ")

                        Case FilterCriteria.EndsWith
                            FilterQuery.Append(Me.Field.ToString & " Like '%' + " & P1.ParameterName & " ")

                        Case FilterCriteria.In
                            ' Each item of the comma-separated list, quoted or not, is a parameter of its own.
                            Dim InNames As New List(Of String)
                            ' For Value1 "'A', B" the items "'A'" and " B" trim to A and B. That
                            ' gives two parameters and t1.Code IN(@p_x,@p_y) with generated names.
                            For Each Item In Split(CStr(Value1), ",")
                                P1 = GetParameter(conn, Trim(Item).Trim("'"c))
                                _Parameters.Add(P1)
                                InNames.Add(P1.ParameterName)
                            Next
                            FilterQuery.Append(Me.Field.ToString & " IN(" & String.Join(",", InNames) & ") ")

                    End Select
                End If

            ' Compares two fields with no parameters. Field2 prints through its own ToString, so
            ' its aggregate and alias apply. Between has no case here and appends nothing.
            Case FilterType.FieldComparison

                Select Case Me.Criteria
                    Case FilterCriteria.Equals
                        FilterQuery.Append(Me.Field.ToString & " = " & Me.Field2.ToString() & "  ")

                    Case FilterCriteria.NotEquals
                        FilterQuery.Append(Me.Field.ToString & " <> " & Me.Field2.ToString() & "  ")

                    Case FilterCriteria.GreaterThan
                        FilterQuery.Append(Me.Field.ToString & " > " & Me.Field2.ToString() & "  ")

                    Case FilterCriteria.GreaterThanOrEqualTo
                        FilterQuery.Append(Me.Field.ToString & " >= " & Me.Field2.ToString() & "  ")

                    Case FilterCriteria.LessThan
                        FilterQuery.Append(Me.Field.ToString & " < " & Me.Field2.ToString() & "  ")

                    Case FilterCriteria.LessThanOrEqualTo
                        FilterQuery.Append(Me.Field.ToString & " <= " & Me.Field2.ToString() & "  ")

                    Case FilterCriteria.Contains
                        FilterQuery.Append(Me.Field.ToString & " Like '%' + " & Me.Field2.ToString() & " + '%' ")

                    Case FilterCriteria.StartsWith
                        FilterQuery.Append(Me.Field.ToString & " Like " & Me.Field2.ToString() & " + '%' ")

                    Case FilterCriteria.EndsWith
                        FilterQuery.Append(Me.Field.ToString & " Like '%' + " & Me.Field2.ToString() & " ")

                    Case FilterCriteria.In
                        ' Field2's text is placed inside IN(), so it must yield a list or subquery
                        ' the database accepts there.
                        FilterQuery.Append(Me.Field.ToString & " IN(" & Me.Field2.ToString() & ") ")

                End Select


            ' Raw text, used as given; Parameters stays empty.
            Case FilterType.FilterString
                FilterQuery.Append(Me.FilterString)

        End Select

        ' The local StringBuilder shadows the property name, so the result reaches FilterQuery
        ' only through this assignment.
        _FilterQuery = FilterQuery.ToString
    End Sub

End Class
