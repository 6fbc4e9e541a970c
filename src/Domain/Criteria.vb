Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Conditions that a BLL turns into a parameterised WHERE clause.
    ''' </summary>
    Public Class Criteria
        Private ReadOnly Conditions As New System.Text.StringBuilder
        Private ReadOnly ConditionValues As New List(Of Object)

        ''' <summary>
        ''' Adds "Field CompareOperator value". Joiner is the word (AND, OR) that joins the condition
        ''' to the previous one; a blank Joiner means AND.
        ''' </summary>
        Public Sub Add(ByVal Field As String, ByVal CompareOperator As String, ByVal Value As Object, ByVal Joiner As String)
            If ConditionValues.Count > 0 Then
                Conditions.Append(" " & IIf(Joiner.Trim.Length > 0, Joiner.Trim, "AND") & " ")
            End If
            Conditions.Append(Field & " " & CompareOperator & " @p" & ConditionValues.Count)
            ConditionValues.Add(Value)
        End Sub

        Public Sub Clear()
            Conditions.Clear()
            ConditionValues.Clear()
        End Sub

        ''' <summary>
        ''' " WHERE …" with the parameters @p0, @p1… in the order of Values, or "" when empty.
        ''' </summary>
        Public ReadOnly Property WhereClause As String
            Get
                Return IIf(ConditionValues.Count > 0, " WHERE " & Conditions.ToString, "")
            End Get
        End Property

        Public ReadOnly Property Values As Object()
            Get
                Return ConditionValues.ToArray
            End Get
        End Property
    End Class
End Namespace
