Imports System.Reflection
Imports Microsoft.Modeling.CSharp.CSharpTypes
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Queries
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.TypeMembers

Namespace Modeling.Languages.Tools.QueryRewrite

''' <summary>
''' A compiler extension that rewrites each query expression into the method calls C# 3.0 defines
''' before names are bound: "from x in e where c select s" becomes e.Where(x =&gt; c).Select(x =&gt; s),
''' and so on for every clause, with implicitly typed lambdas and, where a clause brings a second
''' range variable into scope, anonymous objects for the transparent identifiers.
''' </summary>
Public Class QueryTranslator
    Private Const TransparentName As String = "<>h__TransparentIdentifier"

    Private _transparentCount As Integer

    ''' <summary>Rewrites, in place, every query expression in the forest (inner queries first).</summary>
    Public Sub Translate(ByVal forest As CompilationForest)
        MapChildren(forest, AddressOf Visit)
    End Sub

    Private Function Visit(ByVal node As IAst) As IAst
        MapChildren(node, AddressOf Visit)
        Dim query As QueryExpression = TryCast(node, QueryExpression)
        If query Is Nothing OrElse query.From Is Nothing OrElse query.Body Is Nothing Then Return node
        Return TranslateQuery(query)
    End Function

    ''' <summary>
    ''' Replaces each node held by <paramref name="node"/> (in a field or a list item) by what
    ''' <paramref name="map"/> gives for it.
    ''' </summary>
    Private Shared Sub MapChildren(ByVal node As IAst, ByVal map As Func(Of IAst, IAst))
        Dim t As Type = node.GetType()
        While t IsNot Nothing AndAlso t IsNot GetType(Ast)
            For Each f As FieldInfo In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                Dim value As Object = f.GetValue(node)
                Dim mapped As Object = MapValue(value, map)
                If mapped IsNot value Then f.SetValue(node, mapped)
            Next
            t = t.BaseType
        End While
    End Sub

    Private Shared Function MapValue(ByVal value As Object, ByVal map As Func(Of IAst, IAst)) As Object
        If TypeOf value Is IAst Then Return map(DirectCast(value, IAst))
        Dim list As IList = TryCast(value, IList)
        If list IsNot Nothing Then
            For i As Integer = 0 To list.Count - 1
                Dim item As Object = list(i)
                Dim mapped As Object = MapValue(item, map)
                If mapped IsNot item Then list(i) = mapped
            Next
        End If
        Return value
    End Function

    ''' <summary>
    ''' The range variables in scope in a clause, as seen from the one parameter of the clause's
    ''' lambdas: the variable itself, or a transparent identifier whose members (and their members)
    ''' hold them.
    ''' </summary>
    Private Class RangeScope
        Private _parameter As String
        Private _paths As Dictionary(Of String, List(Of String))

        ''' <summary>A single range variable, the lambda parameter itself.</summary>
        Public Sub New(ByVal variable As String)
            _parameter = variable
            _paths = New Dictionary(Of String, List(Of String))()
            _paths.Add(variable, New List(Of String)())
        End Sub

        Private Sub New(ByVal parameter As String, ByVal paths As Dictionary(Of String, List(Of String)))
            _parameter = parameter
            _paths = paths
        End Sub

        Public ReadOnly Property Parameter() As String
            Get
                Return _parameter
            End Get
        End Property

        ''' <summary>For each range variable, the members to access on the parameter to reach it.</summary>
        Public ReadOnly Property Paths() As Dictionary(Of String, List(Of String))
            Get
                Return _paths
            End Get
        End Property

        ''' <summary>
        ''' The scope after "new { Parameter, variable }" was made: the variables so far one member
        ''' deeper, under <paramref name="transparent"/>, and <paramref name="variable"/> beside them.
        ''' </summary>
        Public Function Extend(ByVal transparent As String, ByVal variable As String) As RangeScope
            Dim paths As New Dictionary(Of String, List(Of String))()
            For Each entry As KeyValuePair(Of String, List(Of String)) In _paths
                Dim path As New List(Of String)()
                path.Add(_parameter)
                path.AddRange(entry.Value)
                paths(entry.Key) = path
            Next
            paths(variable) = New List(Of String)(New String() {variable})
            Return New RangeScope(transparent, paths)
        End Function

        ''' <summary>This scope without the variables that <paramref name="names"/> hide.</summary>
        Public Function Hiding(ByVal names As List(Of String)) As RangeScope
            Dim paths As New Dictionary(Of String, List(Of String))(_paths)
            For Each name As String In names
                paths.Remove(name)
            Next
            Return New RangeScope(_parameter, paths)
        End Function
    End Class

    Private Function TranslateQuery(ByVal query As QueryExpression) As IExpression
        Dim from As FromClause = query.From
        Return TranslateBody(RangeSource(from.Type, from.Source, from), New RangeScope(from.Identifier), query.Body, query)
    End Function

    ''' <summary>
    ''' Applies the clauses of <paramref name="body"/> to <paramref name="source"/>, whose elements
    ''' the range variables of <paramref name="scope"/> stand for, then its continuation.
    ''' </summary>
    Private Function TranslateBody(ByVal source As IExpression, ByVal scope As RangeScope, ByVal body As QueryBody, ByVal query As IAst) As IExpression
        Dim current As IExpression = source
        Dim clauses As List(Of IQueryBodyClause) = If(body.Clauses, New List(Of IQueryBodyClause)())
        Dim selector As IExpression = Nothing
        If body.SelectClause IsNot Nothing Then selector = body.SelectClause.Selector
        Dim selected As Boolean = False
        For i As Integer = 0 To clauses.Count - 1
            ' A from or join right before the select computes the selector itself.
            Dim result As IExpression = If(i = clauses.Count - 1, selector, Nothing)
            Dim clause As IQueryBodyClause = clauses(i)
            If TypeOf clause Is FromClause Then
                Dim from As FromClause = DirectCast(clause, FromClause)
                Dim collection As ClosureExpression = Lambda(scope, Nothing, RangeSource(from.Type, from.Source, from), from)
                current = Combine(current, "SelectMany", scope, from.Identifier, result, from, query, collection)
                selected = result IsNot Nothing
            ElseIf TypeOf clause Is JoinClause Then
                Dim join As JoinClause = DirectCast(clause, JoinClause)
                Dim inner As IExpression = RangeSource(join.Type, join.Source, join)
                Dim outerKey As ClosureExpression = Lambda(scope, Nothing, join.OuterKey, join)
                Dim innerKey As ClosureExpression = Lambda(New RangeScope(join.Identifier), Nothing, join.InnerKey, join)
                If join.IntoIdentifier Is Nothing Then
                    current = Combine(current, "Join", scope, join.Identifier, result, join, query, inner, outerKey, innerKey)
                Else
                    current = Combine(current, "GroupJoin", scope, join.IntoIdentifier, result, join, query, inner, outerKey, innerKey)
                End If
                selected = result IsNot Nothing
            ElseIf TypeOf clause Is LetClause Then
                Dim letClause As LetClause = DirectCast(clause, LetClause)
                current = Invoke(current, "Select", letClause, query, Lambda(scope, Nothing, PairObject(scope.Parameter, letClause.Identifier, letClause.Value, letClause), letClause))
                scope = scope.Extend(NewTransparentName(), letClause.Identifier)
            ElseIf TypeOf clause Is WhereClause Then
                Dim where As WhereClause = DirectCast(clause, WhereClause)
                current = Invoke(current, "Where", where, query, Lambda(scope, Nothing, where.Condition, where))
            ElseIf TypeOf clause Is OrderByClause Then
                Dim orderings As List(Of Ordering) = DirectCast(clause, OrderByClause).Orderings
                For n As Integer = 0 To orderings.Count - 1
                    Dim method As String = If(n = 0, "OrderBy", "ThenBy") & If(orderings(n).Ascending, "", "Descending")
                    current = Invoke(current, method, orderings(n), query, Lambda(scope, Nothing, orderings(n).Key, orderings(n)))
                Next
            End If
        Next
        If body.GroupClause IsNot Nothing Then
            Dim group As GroupClause = body.GroupClause
            Dim key As ClosureExpression = Lambda(scope, Nothing, group.Key, group)
            If IsRangeVariable(group.Element, scope) Then
                current = Invoke(current, "GroupBy", group, query, key)
            Else
                current = Invoke(current, "GroupBy", group, query, key, Lambda(scope, Nothing, group.Element, group))
            End If
        ElseIf selector IsNot Nothing AndAlso Not selected Then
            ' "select x" of the range variable x is left out, except in the degenerate
            ' "from x in e select x", which stays e.Select(x => x).
            If Not IsRangeVariable(selector, scope) OrElse clauses.Count = 0 Then
                current = Invoke(current, "Select", body.SelectClause, query, Lambda(scope, Nothing, selector, body.SelectClause))
            End If
        End If
        If body.Into IsNot Nothing Then
            Return TranslateBody(current, New RangeScope(body.Into.Identifier), body.Into.Body, query)
        End If
        Return current
    End Function

    ''' <summary>
    ''' A from or join bringing <paramref name="variable"/> into scope: its call gets
    ''' <paramref name="arguments"/> and a last lambda of (Parameter, variable) giving
    ''' <paramref name="result"/> or, without a result, "new { Parameter, variable }", whose
    ''' transparent identifier becomes the parameter of the later clauses.
    ''' </summary>
    Private Function Combine(ByVal current As IExpression, ByVal method As String, ByRef scope As RangeScope, ByVal variable As String, ByVal result As IExpression, ByVal clause As IAst, ByVal query As IAst, ByVal ParamArray arguments As IExpression()) As IExpression
        Dim all As New List(Of IExpression)(arguments)
        If result IsNot Nothing Then
            all.Add(Lambda(scope, variable, result, clause))
        Else
            all.Add(Lambda(scope, variable, PairObject(scope.Parameter, variable, At(New SimpleName(variable), clause), clause), clause))
            scope = scope.Extend(NewTransparentName(), variable)
        End If
        Return Invoke(current, method, clause, query, all.ToArray())
    End Function

    Private Function NewTransparentName() As String
        _transparentCount += 1
        Return TransparentName & (_transparentCount - 1)
    End Function

    ''' <summary>"new { first = first, second = value }".</summary>
    Private Shared Function PairObject(ByVal first As String, ByVal second As String, ByVal value As IExpression, ByVal clause As IAst) As IExpression
        Dim members As New List(Of MemberDeclarator)()
        members.Add(At(New MemberDeclarator(first, At(New SimpleName(first), clause)), clause))
        members.Add(At(New MemberDeclarator(second, value), clause))
        Return At(New AnonymousObjectCreationExpression(members), clause)
    End Function

    ''' <summary>The source of "from T x in e" or "join T x in e": e, or e.Cast&lt;T&gt;() with a type.</summary>
    Private Shared Function RangeSource(ByVal type As IScopeExpression, ByVal source As IExpression, ByVal clause As IAst) As IExpression
        If type Is Nothing Then Return source
        Dim cast As MemberAccess = At(New MemberAccess(source, "Cast"), clause)
        Dim typeArguments As New List(Of IScopeExpression)()
        typeArguments.Add(type)
        Return At(New InvocationExpression(At(New GenericMethodExpression(cast, typeArguments), clause), Nothing), clause)
    End Function

    ''' <summary>
    ''' "current.method(arguments)": the method name placed at <paramref name="clause"/>, the call
    ''' spanning the query from its start to the end of the clause.
    ''' </summary>
    Private Shared Function Invoke(ByVal current As IExpression, ByVal method As String, ByVal clause As IAst, ByVal query As IAst, ByVal ParamArray arguments As IExpression()) As IExpression
        Dim target As MemberAccess = At(New MemberAccess(current, method), clause)
        Dim invocation As InvocationExpression = At(New InvocationExpression(target, New List(Of IExpression)(arguments)), clause)
        invocation.StartLine = query.StartLine
        invocation.StartColumn = query.StartColumn
        Return invocation
    End Function

    ''' <summary>
    ''' "p =&gt; body" or "(p, second) =&gt; body" with p the parameter of <paramref name="scope"/>;
    ''' in body, a range variable reached through a transparent identifier becomes p.member... .
    ''' </summary>
    Private Shared Function Lambda(ByVal scope As RangeScope, ByVal second As String, ByVal body As IExpression, ByVal clause As IAst) As ClosureExpression
        Dim parameters As New List(Of FixedParameter)()
        parameters.Add(Parameter(scope.Parameter, clause))
        If second IsNot Nothing Then parameters.Add(Parameter(second, clause))
        Dim value As IExpression = DirectCast(Substitute(body, scope), IExpression)
        Dim statements As New List(Of IStatement)()
        statements.Add(At(New ReturnStatement(value), body))
        Dim signature As SignatureDeclaration = At(New SignatureDeclaration(parameters), clause)
        Return At(New ClosureExpression(signature, At(New Block(statements), body), True, True), body)
    End Function

    ''' <summary>An implicitly typed lambda parameter, as the parser makes it.</summary>
    Private Shared Function Parameter(ByVal name As String, ByVal clause As IAst) As FixedParameter
        Dim id As New ParseTokenReference(0, name, clause.FileName, clause.StartLine, clause.StartColumn, clause.EndLine, clause.EndColumn)
        Return At(New FixedParameter(Nothing, VariableProperty.None, At(New CSharpPrimitiveTypeExpression("var"), clause), id), clause)
    End Function

    ''' <summary>
    ''' <paramref name="node"/> with each simple name of a range variable that lies inside a
    ''' transparent identifier replaced by the member access reaching it, except where a lambda's
    ''' own parameter of that name hides it.
    ''' </summary>
    Private Shared Function Substitute(ByVal node As IAst, ByVal scope As RangeScope) As IAst
        Dim name As SimpleName = TryCast(node, SimpleName)
        If name IsNot Nothing Then
            Dim path As List(Of String) = Nothing
            If Not scope.Paths.TryGetValue(name.Name, path) OrElse path.Count = 0 Then Return node
            Dim access As IAst = At(New SimpleName(scope.Parameter), name)
            For Each member As String In path
                access = At(New MemberAccess(access, member), name)
            Next
            Return access
        End If
        Dim closure As ClosureExpression = TryCast(node, ClosureExpression)
        If closure IsNot Nothing AndAlso closure.Signature IsNot Nothing AndAlso closure.Signature.Parameters IsNot Nothing Then
            Dim hidden As New List(Of String)()
            For Each p As FixedParameter In closure.Signature.Parameters
                hidden.Add(CStr(p.Name))
            Next
            scope = scope.Hiding(hidden)
        End If
        Dim inner As RangeScope = scope
        MapChildren(node, Function(child As IAst) Substitute(child, inner))
        Return node
    End Function

    Private Shared Function IsRangeVariable(ByVal expression As IExpression, ByVal scope As RangeScope) As Boolean
        Return TypeOf expression Is SimpleName AndAlso DirectCast(expression, SimpleName).Name = scope.Parameter
    End Function

    ''' <summary><paramref name="node"/> placed where <paramref name="source"/> stands.</summary>
    Private Shared Function At(Of T As Ast)(ByVal node As T, ByVal source As IAst) As T
        node.FileName = source.FileName
        node.StartLine = source.StartLine
        node.StartColumn = source.StartColumn
        node.EndLine = source.EndLine
        node.EndColumn = source.EndColumn
        node.LanguageName = source.LanguageName
        Return node
    End Function
End Class

End Namespace
