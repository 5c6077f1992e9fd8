Imports System.Reflection
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.Types
Imports Microsoft.Modeling.Languages.TypeMembers

Namespace Modeling.Languages

''' <summary>
''' A type parameter of a declared generic type or method, with its constraints. Builder is set by
''' code generation.
''' </summary>
Public Class GenericParameter
    Inherits TypeDelegator

    Private _name As String
    Private _position As Integer
    Private _owner As SourceType
    Private _method As MethodSymbol
    Private _classConstraint As Type
    Private _interfaceConstraints As New List(Of Type)
    Private _referenceConstraint As Boolean
    Private _valueConstraint As Boolean
    Private _constructorConstraint As Boolean
    Private _builder As GenericTypeParameterBuilder

    Public Sub New(ByVal name As String, ByVal position As Integer, ByVal owner As SourceType)
        MyBase.New(GetType(Object))
        _name = name
        _position = position
        _owner = owner
    End Sub

    ''' <summary>The generic method declaring the parameter; Nothing for a parameter of a type.</summary>
    Public Property Method() As MethodSymbol
        Get
            Return _method
        End Get
        Set(ByVal value As MethodSymbol)
            _method = value
        End Set
    End Property

    ''' <summary>The class named as constraint ("where T : Base"); Nothing when none.</summary>
    Public Property ClassConstraint() As Type
        Get
            Return _classConstraint
        End Get
        Set(ByVal value As Type)
            _classConstraint = value
        End Set
    End Property

    Public ReadOnly Property InterfaceConstraints() As List(Of Type)
        Get
            Return _interfaceConstraints
        End Get
    End Property

    ''' <summary>"where T : class".</summary>
    Public Property ReferenceConstraint() As Boolean
        Get
            Return _referenceConstraint
        End Get
        Set(ByVal value As Boolean)
            _referenceConstraint = value
        End Set
    End Property

    ''' <summary>"where T : struct".</summary>
    Public Property ValueConstraint() As Boolean
        Get
            Return _valueConstraint
        End Get
        Set(ByVal value As Boolean)
            _valueConstraint = value
        End Set
    End Property

    ''' <summary>"where T : new()".</summary>
    Public Property ConstructorConstraint() As Boolean
        Get
            Return _constructorConstraint
        End Get
        Set(ByVal value As Boolean)
            _constructorConstraint = value
        End Set
    End Property

    Public Property Builder() As GenericTypeParameterBuilder
        Get
            Return _builder
        End Get
        Set(ByVal value As GenericTypeParameterBuilder)
            _builder = value
        End Set
    End Property

    ''' <summary>Known to be a reference type: a class constraint or "class".</summary>
    Public ReadOnly Property IsReferenceType() As Boolean
        Get
            Return _referenceConstraint OrElse (_classConstraint IsNot Nothing AndAlso Not _classConstraint.IsValueType)
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public Overrides ReadOnly Property [Namespace]() As String
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property FullName() As String
        Get
            Return _name
        End Get
    End Property

    Public Overrides ReadOnly Property IsGenericParameter() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ContainsGenericParameters() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property GenericParameterPosition() As Integer
        Get
            Return _position
        End Get
    End Property

    Public Overrides ReadOnly Property DeclaringType() As Type
        Get
            Return _owner
        End Get
    End Property

    Public Overrides ReadOnly Property BaseType() As Type
        Get
            If _classConstraint IsNot Nothing Then Return _classConstraint
            Return If(_valueConstraint, GetType(ValueType), GetType(Object))
        End Get
    End Property

    Public Overrides ReadOnly Property UnderlyingSystemType() As Type
        Get
            Return Me
        End Get
    End Property

    Public Overrides Function GetInterfaces() As Type()
        Return SourceType.AllInterfaces(_classConstraint, _interfaceConstraints)
    End Function

    ''' <summary>A type parameter has no members of its own: lookup goes through its constraints.</summary>
    Public Overrides Function GetMember(ByVal name As String, ByVal type As MemberTypes, ByVal bindingAttr As BindingFlags) As MemberInfo()
        Return New MemberInfo() {}
    End Function

    Public Overrides Function GetConstructors(ByVal bindingAttr As BindingFlags) As ConstructorInfo()
        Return New ConstructorInfo() {}
    End Function

    Protected Overrides Function IsValueTypeImpl() As Boolean
        Return _valueConstraint
    End Function

    Protected Overrides Function GetAttributeFlagsImpl() As TypeAttributes
        Return TypeAttributes.Public
    End Function

    Public Overrides Function ToString() As String
        Return _name
    End Function
End Class

Partial Public Class SourceType
    Private _genericParameters As GenericParameter()

    ''' <summary>The type parameters of a generic type declaration; Nothing for other types.</summary>
    Public Property GenericParameters() As GenericParameter()
        Get
            Return _genericParameters
        End Get
        Set(ByVal value As GenericParameter())
            _genericParameters = value
        End Set
    End Property

    Public Overrides ReadOnly Property IsGenericType() As Boolean
        Get
            Return _genericParameters IsNot Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property IsGenericTypeDefinition() As Boolean
        Get
            Return _genericParameters IsNot Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ContainsGenericParameters() As Boolean
        Get
            Return _genericParameters IsNot Nothing
        End Get
    End Property

    Public Overrides Function GetGenericArguments() As Type()
        If _genericParameters Is Nothing Then Return Type.EmptyTypes
        Return New List(Of Type)(_genericParameters).ToArray()
    End Function

    Public Overrides Function GetGenericTypeDefinition() As Type
        Return Me
    End Function
End Class

Partial Public Class ConstructedType
    Public Overrides ReadOnly Property ContainsGenericParameters() As Boolean
        Get
            If IsArray Then Return GetElementType().ContainsGenericParameters
            For Each a As Type In GetGenericArguments()
                If a.ContainsGenericParameters Then Return True
            Next
            Return False
        End Get
    End Property
End Class

Partial Public Class MethodSymbol
    Private _typeParameters As GenericParameter()

    ''' <summary>The type parameters of a declared generic method; Nothing for other methods.</summary>
    Public Property TypeParameters() As GenericParameter()
        Get
            Return _typeParameters
        End Get
        Set(ByVal value As GenericParameter())
            _typeParameters = value
        End Set
    End Property

    ''' <summary>The number of type parameters of a generic method definition (0 for others).</summary>
    Public ReadOnly Property GenericArity() As Integer
        Get
            Return If(IsGenericDefinition, GenericParameters.Length, 0)
        End Get
    End Property

    ''' <summary>The same type, where the type parameters of two generic methods stand for each other by position.</summary>
    Public Shared Function SameType(ByVal a As Type, ByVal b As Type) As Boolean
        If a Is b Then Return True
        If a Is Nothing OrElse b Is Nothing Then Return False
        If a.IsGenericParameter AndAlso b.IsGenericParameter Then
            Return IsMethodParameter(a) AndAlso IsMethodParameter(b) AndAlso a.GenericParameterPosition = b.GenericParameterPosition
        End If
        If a.IsArray OrElse b.IsArray OrElse a.IsByRef OrElse b.IsByRef OrElse a.IsPointer OrElse b.IsPointer Then
            Return a.IsArray = b.IsArray AndAlso a.IsByRef = b.IsByRef AndAlso a.IsPointer = b.IsPointer AndAlso (Not a.IsArray OrElse a.GetArrayRank() = b.GetArrayRank()) AndAlso SameType(a.GetElementType(), b.GetElementType())
        End If
        If a.IsGenericType AndAlso b.IsGenericType AndAlso Not a.IsGenericTypeDefinition AndAlso Not b.IsGenericTypeDefinition AndAlso a.GetGenericTypeDefinition() Is b.GetGenericTypeDefinition() Then
            Dim x As Type() = a.GetGenericArguments(), y As Type() = b.GetGenericArguments()
            For i As Integer = 0 To x.Length - 1
                If Not SameType(x(i), y(i)) Then Return False
            Next
            Return True
        End If
        Return False
    End Function

    Private Shared Function IsMethodParameter(ByVal t As Type) As Boolean
        If TypeOf t Is GenericParameter Then Return DirectCast(t, GenericParameter).Method IsNot Nothing
        Return t.DeclaringMethod IsNot Nothing
    End Function

    ''' <summary>The type parameters of a generic method definition, declared or imported.</summary>
    Public ReadOnly Property GenericParameters() As Type()
        Get
            If _typeParameters IsNot Nothing Then Return _typeParameters
            Return DirectCast(Info, MethodBase).GetGenericArguments()
        End Get
    End Property
End Class

' Generic types and methods declared in the source: type parameters, constraints, members of
' constructed types, and their code.
Partial Public Class LanguageCompiler
    ''' <summary>The type parameters of generic methods, by the scope that holds them.</summary>
    Private _methodTypeParameters As New Dictionary(Of Scope, GenericParameter())
    ''' <summary>The declared member each member of a constructed type was made from.</summary>
    Private _originals As New Dictionary(Of MemberSymbol, MemberSymbol)
    Private _substitutedMembers As New Dictionary(Of Type, Dictionary(Of MemberSymbol, MemberSymbol))
    ''' <summary>Constructed types met while declaring, checked against their constraints once all are known.</summary>
    Private _pendingConstraintChecks As New List(Of Object())
    Private _constraintsKnown As Boolean
    Private _instanceTypes As New Dictionary(Of SourceType, Type)
    ''' <summary>
    ''' While the members of a generated generic class are defined and written: the class's own
    ''' parameter for each type parameter of the type or method it was made for (Nothing elsewhere).
    ''' </summary>
    Private _typeMap As Dictionary(Of GenericParameter, Type)
    Private _typeMaps As New Dictionary(Of SourceType, Dictionary(Of GenericParameter, Type))

    ''' <summary>"Name`n" for a generic type of arity n.</summary>
    Private Shared Function GenericName(ByVal name As String, ByVal arity As Integer) As String
        Return If(arity > 0, name & "`" & arity, name)
    End Function

    ''' <summary>The name as written, without "`n".</summary>
    Friend Shared Function PlainName(ByVal t As Type) As String
        Dim n As String = t.Name
        Return If(n.IndexOf("`"c) >= 0, n.Substring(0, n.IndexOf("`"c)), n)
    End Function

#Region "Declaration"
    ''' <summary>
    ''' The type parameters of a generic type, or of a type (not an enum) nested in one: those of the
    ''' enclosing type come first (the same parameters, so inside the enclosing type the nested type's
    ''' name is its own instance), then its own, numbered after them.
    ''' </summary>
    Private Sub DeclareTypeParameters(ByVal t As SourceType, ByVal typeParameters As List(Of TypeParameter), ByVal enclosing As SourceType)
        If t.GenericParameters IsNot Nothing Then Return
        Dim ps As New List(Of GenericParameter)
        If enclosing IsNot Nothing AndAlso enclosing.GenericParameters IsNot Nothing AndAlso t.Kind <> TypeKind.Enum Then ps.AddRange(enclosing.GenericParameters)
        If typeParameters IsNot Nothing Then
            Dim outer As Integer = ps.Count
            For i As Integer = 0 To typeParameters.Count - 1
                ps.Add(New GenericParameter(typeParameters(i).Name.GetTextString(), outer + i, t))
            Next
            CheckTypeParameterNames(typeParameters)
        End If
        If ps.Count > 0 Then t.GenericParameters = ps.ToArray()
    End Sub

    ''' <summary>
    ''' A type <paramref name="n"/> nested in a generic type, found in <paramref name="level"/> (the
    ''' generic type, or a type constructed from it): constructed with the level's type arguments
    ''' (its own parameters still open); other types as they are.
    ''' </summary>
    Private Function NestedInstance(ByVal n As SourceType, ByVal level As Type) As Type
        If n.GenericParameters Is Nothing OrElse Not level.IsGenericType Then Return n
        Dim outer As Type() = level.GetGenericArguments()
        If outer.Length > n.GenericParameters.Length Then Return n
        Dim args As Type() = n.GetGenericArguments()
        Array.Copy(outer, args, outer.Length)
        Return MakeGenericType(n, args)
    End Function

    ''' <summary>The type arguments written after a name, after those a nested type takes from its enclosing type.</summary>
    Private Shared Function WithOuterArguments(ByVal found As Type, ByVal args As Type()) As Type()
        Dim definition As Type = If(TypeOf found Is ConstructedType, found.GetGenericTypeDefinition(), found)
        If Not TypeOf definition Is SourceType Then Return args
        Dim all As Type() = found.GetGenericArguments()
        Dim outer As Integer = all.Length - args.Length
        If outer <= 0 Then Return args
        ReDim Preserve all(outer - 1)
        Dim result As New List(Of Type)(all)
        result.AddRange(args)
        Return result.ToArray()
    End Function

    Private Sub CheckTypeParameterNames(ByVal typeParameters As List(Of TypeParameter))
        Dim seen As New List(Of String)
        For Each p As TypeParameter In typeParameters
            If seen.Contains(p.Name.GetTextString()) Then ReportError(p, "Duplicate type parameter '" & p.Name.GetTextString() & "'")
            seen.Add(p.Name.GetTextString())
        Next
    End Sub

    ''' <summary>
    ''' The type parameters in view in a method of <paramref name="t"/>: the type's, then the method's.
    ''' The class generated for an iterator or an anonymous function there has one type parameter for
    ''' each (Nothing when there are none).
    ''' </summary>
    Private Shared Function ContextTypeParameters(ByVal t As SourceType, ByVal m As MethodSymbol) As GenericParameter()
        Dim all As New List(Of GenericParameter)
        If t IsNot Nothing AndAlso t.GenericParameters IsNot Nothing Then all.AddRange(t.GenericParameters)
        If m IsNot Nothing AndAlso m.TypeParameters IsNot Nothing Then all.AddRange(m.TypeParameters)
        Return If(all.Count = 0, Nothing, all.ToArray())
    End Function

    ''' <summary>A type parameter named in the scope (of the type or of a generic method).</summary>
    Private Function LookupTypeParameter(ByVal scope As Scope, ByVal name As String, ByVal arity As Integer) As Type
        If arity > 0 Then Return Nothing
        Dim ps As GenericParameter() = Nothing
        If scope.Type IsNot Nothing Then
            ps = scope.Type.GenericParameters
        ElseIf scope.Locals IsNot Nothing Then
            _methodTypeParameters.TryGetValue(scope, ps)
        End If
        If ps Is Nothing Then Return Nothing
        For Each p As GenericParameter In ps
            If p.Name = name Then Return p
        Next
        Return Nothing
    End Function

    ''' <summary>Where the base types of a declaration are resolved: outside the type, its type parameters in view.</summary>
    Private Function BaseScope(ByVal t As SourceType, ByVal k As Integer) As Scope
        If t.GenericParameters Is Nothing Then Return t.Scopes(k).Parent
        Dim s As New Scope(t.Scopes(k).Parent)
        _methodTypeParameters(s) = t.GenericParameters
        Return s
    End Function

    ''' <summary>The constraints of the type parameters of a generic type (every declaration of a partial one).</summary>
    Private Sub ResolveTypeConstraints(ByVal t As SourceType)
        If t.GenericParameters Is Nothing Then Return
        For k As Integer = 0 To t.Declarations.Count - 1
            Dim d As Object = t.Declarations(k)
            Dim constraints As List(Of TypeParameterConstraint) = Nothing
            If TypeOf d Is ClassDeclaration Then constraints = DirectCast(d, ClassDeclaration).Constraints
            If TypeOf d Is StructDeclaration Then constraints = DirectCast(d, StructDeclaration).Constraints
            If TypeOf d Is InterfaceDeclaration Then constraints = DirectCast(d, InterfaceDeclaration).Constraints
            ResolveConstraints(t.GenericParameters, constraints, t.Scopes(k))
        Next
    End Sub

    Private Sub ResolveConstraints(ByVal ps As GenericParameter(), ByVal constraints As List(Of TypeParameterConstraint), ByVal scope As Scope)
        If constraints Is Nothing Then Return
        For Each c As TypeParameterConstraint In constraints
            Dim p As GenericParameter = Nothing
            For Each q As GenericParameter In ps
                If q.Name = c.Name.GetTextString() Then p = q
            Next
            If p Is Nothing Then
                ReportError(c, "'" & c.Name.GetTextString() & "' does not define type parameter '" & c.Name.GetTextString() & "'")
                Continue For
            End If
            If c.Constraints Is Nothing Then Continue For
            For Each e As IScopeExpression In c.Constraints
                If TypeOf e Is TypeConstraint Then
                    Dim tc As TypeConstraint = DirectCast(e, TypeConstraint)
                    If tc.ReferenceType Then p.ReferenceConstraint = True
                    If tc.ValueType Then p.ValueConstraint = True
                    If tc.DefaultConstructor Then p.ConstructorConstraint = True
                ElseIf TypeOf e Is TypeAccessConstraint Then
                    ' the project's access constraints are recorded in the tree and have no effect
                Else
                    Dim ct As Type = ResolveType(e, scope)
                    If ct Is Nothing Then Continue For
                    If ct.IsInterface OrElse ct.IsGenericParameter Then
                        If Not p.InterfaceConstraints.Contains(ct) Then p.InterfaceConstraints.Add(ct)
                    ElseIf ct.IsSealed OrElse ct.IsValueType OrElse ct Is GetType(Object) OrElse ct Is GetType(ValueType) OrElse ct Is GetType([Enum]) OrElse ct Is GetType(Array) OrElse ct Is GetType([Delegate]) Then
                        ReportError(e, "'" & MemberSymbol.TypeName(ct) & "' is not a valid constraint. A type used as a constraint must be an interface, a non-sealed class or a type parameter.")
                    Else
                        p.ClassConstraint = ct
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>The type parameters of a generic method: a scope holding them, in which its signature is resolved.</summary>
    Private Function DeclareMethodTypeParameters(ByVal typeParameters As List(Of TypeParameter), ByVal scope As Scope, ByRef ps As GenericParameter()) As Scope
        If typeParameters Is Nothing Then Return scope
        Dim methodScope As New Scope(scope)
        ReDim ps(typeParameters.Count - 1)
        For i As Integer = 0 To ps.Length - 1
            ps(i) = New GenericParameter(typeParameters(i).Name.GetTextString(), i, scope.Type)
        Next
        CheckTypeParameterNames(typeParameters)
        _methodTypeParameters(methodScope) = ps
        Return methodScope
    End Function

    ''' <summary>Gives the generic method its type parameters and constraints; its scope becomes the method scope.</summary>
    Private Sub FinishGenericMethod(ByVal m As MethodSymbol, ByVal ps As GenericParameter(), ByVal constraints As List(Of TypeParameterConstraint), ByVal methodScope As Scope)
        If ps Is Nothing OrElse m Is Nothing Then Return
        m.TypeParameters = ps
        For Each p As GenericParameter In ps
            p.Method = m
        Next
        ResolveConstraints(ps, constraints, methodScope)
        _memberScopes(m) = methodScope
    End Sub
#End Region

#Region "Constructed types and their members"
    ''' <summary>A generic type definition with its own type parameters as arguments is the type itself (its instance type).</summary>
    Private Shared Function IsOwnInstance(ByVal definition As Type, ByVal args As Type()) As Boolean
        Dim st As SourceType = TryCast(definition, SourceType)
        If st Is Nothing OrElse st.GenericParameters Is Nothing OrElse st.GenericParameters.Length <> args.Length Then Return False
        For i As Integer = 0 To args.Length - 1
            If args(i) IsNot st.GenericParameters(i) Then Return False
        Next
        Return True
    End Function

    ''' <summary>Substitution for the types of the source: type parameters, generic definitions, pointers. False when the core rules apply.</summary>
    Private Function SubstituteDeclared(ByVal t As Type, ByVal typeArgs As Type(), ByVal methodArgs As Type(), ByRef result As Type) As Boolean
        If TypeOf t Is GenericParameter Then
            Dim p As GenericParameter = DirectCast(t, GenericParameter)
            Dim args As Type() = If(p.Method IsNot Nothing, methodArgs, typeArgs)
            result = If(args Is Nothing OrElse p.GenericParameterPosition >= args.Length, t, args(p.GenericParameterPosition))
            Return True
        End If
        Dim st As SourceType = TryCast(t, SourceType)
        If st IsNot Nothing AndAlso st.GenericParameters IsNot Nothing Then
            Dim ps(st.GenericParameters.Length - 1) As Type
            For i As Integer = 0 To ps.Length - 1
                ps(i) = Substitute(st.GenericParameters(i), typeArgs, methodArgs)
            Next
            result = MakeGenericType(st, ps)
            Return True
        End If
        If TypeOf t Is PointerType Then
            result = MakePointerType(Substitute(t.GetElementType(), typeArgs, methodArgs))
            Return True
        End If
        Return False
    End Function

    ''' <summary>Is <paramref name="t"/> a type constructed from a generic type the sources declare?</summary>
    Private Shared Function IsConstructedDeclared(ByVal t As Type) As Boolean
        Return TypeOf t Is ConstructedType AndAlso Not t.IsArray AndAlso TypeOf t.GetGenericTypeDefinition() Is SourceType
    End Function

    ''' <summary>The members of a constructed declared type: those of the definition with the type arguments put in.</summary>
    Private Function SubstitutedMembers(ByVal owner As Type, ByVal name As String) As List(Of MemberSymbol)
        Dim result As New List(Of MemberSymbol)
        For Each m As MemberSymbol In DirectCast(owner.GetGenericTypeDefinition(), SourceType).Members
            If name Is Nothing OrElse m.Name = name Then result.Add(SubstituteMember(m, owner))
        Next
        Return result
    End Function

    Private Function SubstituteMember(ByVal m As MemberSymbol, ByVal owner As Type) As MemberSymbol
        If m Is Nothing Then Return Nothing
        Dim cache As Dictionary(Of MemberSymbol, MemberSymbol) = Nothing
        If Not _substitutedMembers.TryGetValue(owner, cache) Then
            cache = New Dictionary(Of MemberSymbol, MemberSymbol)
            _substitutedMembers.Add(owner, cache)
        End If
        Dim result As MemberSymbol = Nothing
        If cache.TryGetValue(m, result) Then Return result
        Dim args As Type() = owner.GetGenericArguments()
        If TypeOf m Is FieldSymbol Then
            Dim f As FieldSymbol = DirectCast(m, FieldSymbol)
            Dim r As New FieldSymbol(f.Name, owner, Substitute(f.FieldType, args, Nothing), f.IsStatic, f.IsConstant, f.Declaration, Nothing, f.Modifiers, Nothing)
            If f.IsConstant Then
                EvaluateConstant(f)
                r.ConstantValue = f.ConstantValue
                r.State = 2
            End If
            result = r
        ElseIf TypeOf m Is MethodSymbol Then
            Dim ms As MethodSymbol = DirectCast(m, MethodSymbol)
            Dim r As New MethodSymbol(ms.Name, owner, ms.IsStatic, ms.Declaration, Nothing, ms.Modifiers, Substitute(ms.ReturnType, args, Nothing), SubstituteAll(ms.ParameterTypes, args, Nothing), ms.ParameterModes, ms.ParameterNames, ms.HasParamArray, ms.IsConstructor)
            r.TypeParameters = ms.TypeParameters
            result = r
        ElseIf TypeOf m Is PropertySymbol Then
            Dim p As PropertySymbol = DirectCast(m, PropertySymbol)
            Dim r As New PropertySymbol(p.Name, owner, Substitute(p.PropertyType, args, Nothing), SubstituteAll(p.ParameterTypes, args, Nothing), p.IsStatic, p.Declaration, Nothing, p.Modifiers)
            r.Getter = DirectCast(SubstituteMember(p.Getter, owner), MethodSymbol)
            r.Setter = DirectCast(SubstituteMember(p.Setter, owner), MethodSymbol)
            result = r
        ElseIf TypeOf m Is EventSymbol Then
            Dim e As EventSymbol = DirectCast(m, EventSymbol)
            Dim r As New EventSymbol(e.Name, owner, Substitute(e.EventType, args, Nothing), e.IsStatic, e.Declaration, Nothing, e.Modifiers)
            r.Adder = DirectCast(SubstituteMember(e.Adder, owner), MethodSymbol)
            r.Remover = DirectCast(SubstituteMember(e.Remover, owner), MethodSymbol)
            result = r
        End If
        cache.Add(m, result)
        _originals(result) = m
        Return result
    End Function

    Private Function SubstituteAll(ByVal ts As Type(), ByVal typeArgs As Type(), ByVal methodArgs As Type()) As Type()
        Dim result(ts.Length - 1) As Type
        For i As Integer = 0 To ts.Length - 1
            result(i) = Substitute(ts(i), typeArgs, methodArgs)
        Next
        Return result
    End Function

    ''' <summary>A declared generic method with its type arguments.</summary>
    Private Function InstantiateDeclaredMethod(ByVal definition As MethodSymbol, ByVal typeArguments As Type()) As MethodSymbol
        Dim m As New MethodSymbol(definition.Name, definition.DeclaringType, definition.IsStatic, definition.Declaration, Nothing, definition.Modifiers, _
            Substitute(definition.ReturnType, Nothing, typeArguments), SubstituteAll(definition.ParameterTypes, Nothing, typeArguments), definition.ParameterModes, definition.ParameterNames, definition.HasParamArray, False)
        m.GenericDefinition = definition
        m.TypeArguments = typeArguments
        Return m
    End Function

    ''' <summary>The lookup chain of a type parameter: itself, its class constraint's chain, its interfaces, then object.</summary>
    Private Shared Function TypeParameterChain(ByVal t As Type) As List(Of Type)
        Dim result As New List(Of Type)
        result.Add(t)
        Dim b As Type = t.BaseType
        While b IsNot Nothing AndAlso b IsNot GetType(Object)
            result.Add(b)
            b = b.BaseType
        End While
        result.AddRange(t.GetInterfaces())
        result.Add(GetType(Object))
        Return result
    End Function
#End Region

#Region "Constraints"
    ''' <summary>Checks the type arguments of a constructed type or method against the constraints of its type parameters.</summary>
    Private Sub CheckConstraints(ByVal parameters As Type(), ByVal args As Type(), ByVal methodArgs As Boolean, ByVal at As IAst, ByVal name As String)
        If Not _constraintsKnown Then
            _pendingConstraintChecks.Add(New Object() {parameters, args, methodArgs, at, name})
            Return
        End If
        For i As Integer = 0 To Math.Min(parameters.Length, args.Length) - 1
            Dim p As Type = parameters(i)
            Dim a As Type = args(i)
            Dim valueType As Boolean, referenceType As Boolean, ctor As Boolean
            Dim bounds As New List(Of Type)
            Dim gp As GenericParameter = TryCast(p, GenericParameter)
            If gp IsNot Nothing Then
                valueType = gp.ValueConstraint : referenceType = gp.ReferenceConstraint : ctor = gp.ConstructorConstraint
                If gp.ClassConstraint IsNot Nothing Then bounds.Add(gp.ClassConstraint)
                bounds.AddRange(gp.InterfaceConstraints)
            Else
                Dim attrs As GenericParameterAttributes = p.GenericParameterAttributes
                valueType = (attrs And GenericParameterAttributes.NotNullableValueTypeConstraint) <> 0
                referenceType = (attrs And GenericParameterAttributes.ReferenceTypeConstraint) <> 0
                ctor = (attrs And GenericParameterAttributes.DefaultConstructorConstraint) <> 0 AndAlso Not valueType
                For Each c As Type In p.GetGenericParameterConstraints()
                    If c IsNot GetType(ValueType) Then bounds.Add(c)
                Next
            End If
            Dim what As String = "in the generic " & If(methodArgs, "method", "type or method") & " '" & name & "'"
            If valueType AndAlso (Not a.IsValueType OrElse CSharp.CSharpProvider.IsNullable(a)) Then
                ReportError(at, "The type '" & MemberSymbol.TypeName(a) & "' must be a non-nullable value type in order to use it as parameter '" & p.Name & "' " & what)
            ElseIf referenceType AndAlso Not CSharp.CSharpProvider.IsReferenceType(a) Then
                ReportError(at, "The type '" & MemberSymbol.TypeName(a) & "' must be a reference type in order to use it as parameter '" & p.Name & "' " & what)
            End If
            For Each b As Type In bounds
                Dim bound As Type = Substitute(b, If(methodArgs, Nothing, args), If(methodArgs, args, Nothing))
                If Not CSharp.CSharpProvider.ImplicitType(a, bound) Then
                    ReportError(at, "The type '" & MemberSymbol.TypeName(a) & "' must be convertible to '" & MemberSymbol.TypeName(bound) & "' in order to use it as parameter '" & p.Name & "' " & what)
                End If
            Next
            If ctor AndAlso Not a.IsValueType AndAlso Not (a.IsGenericParameter AndAlso TypeOf a Is GenericParameter AndAlso DirectCast(a, GenericParameter).ConstructorConstraint) Then
                Dim hasDefault As Boolean = False
                If Not a.IsAbstract Then
                    For Each c As MethodSymbol In LookupConstructors(a)
                        If c.ParameterTypes.Length = 0 AndAlso c.HasModifier(MemberModifierCode.Public) OrElse (c.ParameterTypes.Length = 0 AndAlso c.Info IsNot Nothing AndAlso DirectCast(c.Info, MethodBase).IsPublic) Then hasDefault = True
                    Next
                End If
                If Not hasDefault Then ReportError(at, "The type '" & MemberSymbol.TypeName(a) & "' must have a public parameterless constructor in order to use it as parameter '" & p.Name & "' " & what)
            End If
        Next
    End Sub

    ''' <summary>After declaration: the constraint checks that waited for every constraint to be known.</summary>
    Private Sub RunPendingConstraintChecks()
        _constraintsKnown = True
        For Each c As Object() In _pendingConstraintChecks
            CheckConstraints(DirectCast(c(0), Type()), DirectCast(c(1), Type()), CBool(c(2)), DirectCast(c(3), IAst), CStr(c(4)))
        Next
        _pendingConstraintChecks.Clear()
    End Sub

    ''' <summary>A constructed type named in the source: its arguments checked against the definition's constraints.</summary>
    Private Sub CheckTypeArguments(ByVal definition As Type, ByVal args As Type(), ByVal at As IAst)
        If IsOwnInstance(definition, args) Then Return
        Dim ps As Type() = definition.GetGenericArguments()
        CheckConstraints(ps, args, False, at, MemberSymbol.TypeName(definition))
    End Sub

    ''' <summary>The generic method chosen by overload resolution: its type arguments checked against its constraints.</summary>
    Private Sub CheckMethodTypeArguments(ByVal m As MethodSymbol, ByVal at As IAst)
        If m Is Nothing OrElse m.GenericDefinition Is Nothing Then Return
        CheckConstraints(m.GenericDefinition.GenericParameters, m.TypeArguments, True, at, m.GenericDefinition.Signature())
    End Sub
#End Region

#Region "Code generation"
    ''' <summary>The runtime types for the declared type parameters, generic types, constructed declared types and pointers; Nothing for other types.</summary>
    Private Function ClrDeclaredType(ByVal t As Type) As Type
        If TypeOf t Is GenericParameter Then
            Dim mapped As Type = Nothing
            If _typeMap IsNot Nothing AndAlso _typeMap.TryGetValue(DirectCast(t, GenericParameter), mapped) Then Return mapped
            Return DirectCast(t, GenericParameter).Builder
        End If
        If TypeOf t Is PointerType Then Return ClrType(t.GetElementType()).MakePointerType()
        Dim st As SourceType = TryCast(t, SourceType)
        If st IsNot Nothing AndAlso st.GenericParameters IsNot Nothing Then
            Dim result As Type = Nothing
            If _typeMap IsNot Nothing Then Return st.Builder.MakeGenericType(ClrTypes(st.GenericParameters, Nothing))
            If Not _instanceTypes.TryGetValue(st, result) Then
                result = st.Builder.MakeGenericType(ClrTypes(st.GenericParameters, Nothing))
                _instanceTypes.Add(st, result)
            End If
            Return result
        End If
        If IsConstructedDeclared(t) Then
            Return DirectCast(t.GetGenericTypeDefinition(), SourceType).Builder.MakeGenericType(ClrTypes(t.GetGenericArguments(), Nothing))
        End If
        Return Nothing
    End Function

    ''' <summary>A member of a generic declared type as the IL refers to it: on the instantiation; Nothing for other members.</summary>
    Private Function ClrGenericMember(ByVal m As MemberSymbol, ByVal builder As Object) As Object
        Dim original As MemberSymbol = Nothing
        Dim owner As Type
        If _originals.TryGetValue(m, original) Then
            owner = ClrType(m.DeclaringType)
            If TypeOf original Is FieldSymbol Then builder = DirectCast(original, FieldSymbol).Builder Else builder = DirectCast(original, MethodSymbol).Builder
        ElseIf builder IsNot Nothing AndAlso TypeOf m.DeclaringType Is SourceType AndAlso DirectCast(m.DeclaringType, SourceType).GenericParameters IsNot Nothing Then
            owner = ClrType(m.DeclaringType)
        Else
            Return Nothing
        End If
        If TypeOf builder Is FieldInfo Then Return TypeBuilder.GetField(owner, DirectCast(builder, FieldInfo))
        If TypeOf builder Is ConstructorInfo Then Return TypeBuilder.GetConstructor(owner, DirectCast(builder, ConstructorInfo))
        Return TypeBuilder.GetMethod(owner, DirectCast(builder, MethodInfo))
    End Function

    ''' <summary>Before a type is defined: the declared generic definitions and arguments its base types are made of.</summary>
    Private Sub DefineTypesUsedBy(ByVal t As SourceType)
        Dim bases As New List(Of Type)(t.Interfaces)
        If t.BaseType IsNot Nothing Then bases.Add(t.BaseType)
        For Each b As Type In bases
            If TypeOf b Is ConstructedType AndAlso Not b.IsArray Then
                Dim parts As New List(Of Type)(b.GetGenericArguments())
                parts.Add(b.GetGenericTypeDefinition())
                For Each p As Type In parts
                    If TypeOf p Is SourceType AndAlso p IsNot t Then DefineType(DirectCast(p, SourceType))
                Next
            End If
        Next
    End Sub

    ''' <summary>A generic type's parameters, defined right after its builder (its base type is set afterwards, as it may use them).</summary>
    Private Sub DefineTypeParameters(ByVal t As SourceType)
        If t.GenericParameters Is Nothing Then Return
        Dim names(t.GenericParameters.Length - 1) As String
        For i As Integer = 0 To names.Length - 1
            names(i) = t.GenericParameters(i).Name
        Next
        Dim builders As GenericTypeParameterBuilder() = t.Builder.DefineGenericParameters(names)
        Dim map As New Dictionary(Of GenericParameter, Type)
        For i As Integer = 0 To names.Length - 1
            If t.GenericParameters(i).DeclaringType Is t AndAlso t.GenericParameters(i).Method Is Nothing Then t.GenericParameters(i).Builder = builders(i) Else map(t.GenericParameters(i)) = builders(i)
        Next
        If map.Count > 0 Then _typeMaps(t) = map
        If t.Kind <> TypeKind.Interface AndAlso Undefined(t.BaseType) Then
            _deferredParents.Add(t)
        ElseIf t.Kind <> TypeKind.Interface Then
            t.Builder.SetParent(ClrType(t.BaseType))
        End If
    End Sub

    ''' <summary>The map of a type whose type parameters stand for others (Nothing for the rest).</summary>
    Private Function TypeMapOf(ByVal t As SourceType) As Dictionary(Of GenericParameter, Type)
        Dim map As Dictionary(Of GenericParameter, Type) = Nothing
        _typeMaps.TryGetValue(t, map)
        Return map
    End Function

    Private Sub SetConstraints(ByVal ps As GenericParameter())
        If ps Is Nothing Then Return
        For Each p As GenericParameter In ps
            Dim attrs As GenericParameterAttributes = GenericParameterAttributes.None
            If p.ReferenceConstraint Then attrs = attrs Or GenericParameterAttributes.ReferenceTypeConstraint
            If p.ValueConstraint Then attrs = attrs Or GenericParameterAttributes.NotNullableValueTypeConstraint Or GenericParameterAttributes.DefaultConstructorConstraint
            If p.ConstructorConstraint Then attrs = attrs Or GenericParameterAttributes.DefaultConstructorConstraint
            Dim b As GenericTypeParameterBuilder = DirectCast(ClrType(p), GenericTypeParameterBuilder)
            b.SetGenericParameterAttributes(attrs)
            If p.ClassConstraint IsNot Nothing Then b.SetBaseTypeConstraint(ClrType(p.ClassConstraint))
            If p.InterfaceConstraints.Count > 0 Then b.SetInterfaceConstraints(ClrTypes(p.InterfaceConstraints.ToArray(), Nothing))
        Next
    End Sub

    ''' <summary>A generic method: its builder, type parameters and constraints first, then its signature.</summary>
    Private Function DefineGenericMethod(ByVal t As SourceType, ByVal m As MethodSymbol, ByVal attrs As MethodAttributes) As MethodBuilder
        Dim mb As MethodBuilder = t.Builder.DefineMethod(m.Name, attrs)
        Dim names(m.TypeParameters.Length - 1) As String
        For i As Integer = 0 To names.Length - 1
            names(i) = m.TypeParameters(i).Name
        Next
        Dim builders As GenericTypeParameterBuilder() = mb.DefineGenericParameters(names)
        For i As Integer = 0 To names.Length - 1
            m.TypeParameters(i).Builder = builders(i)
        Next
        SetConstraints(m.TypeParameters)
        mb.SetReturnType(ClrType(m.ReturnType))
        mb.SetParameters(ClrTypes(m.ParameterTypes, m.ParameterModes))
        Return mb
    End Function

    ''' <summary>"new T()": Activator.CreateInstance&lt;T&gt;().</summary>
    Private Sub EmitNewTypeParameter(ByVal t As Type)
        Dim create As MethodInfo = Nothing
        For Each mi As MethodInfo In GetType(Activator).GetMethods(BindingFlags.Public Or BindingFlags.Static)
            If mi.Name = "CreateInstance" AndAlso mi.IsGenericMethodDefinition AndAlso mi.GetParameters().Length = 0 Then create = mi
        Next
        _il.Emit(OpCodes.Call, create.MakeGenericMethod(ClrType(t)))
    End Sub
#End Region
End Class

End Namespace
