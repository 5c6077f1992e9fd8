' Declares the members C# 2.0 adds to a type and emits them: explicit interface member
' implementations (methods, properties, event accessors) and events whose add and remove accessors
' have written bodies. Each explicit implementation is a private member whose name carries the
' interface prefix; it is recorded in _explicitImplementations with its unprefixed interface
' member name. The interface check calls FindExplicitImplementation, which fills in the Target.
' CheckMembers20 then reports entries left without a Target. DefineOverrides runs before the type
' is created, and ResolveOverridesForSave runs after every type is created; both read the same
' dictionary, so the Targets must be set before either runs.
Imports System.Reflection
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.TypeMembers

Namespace Modeling.Languages

''' <summary>An explicit interface member implementation: the interface, the member's name in it, where it is written.</summary>
Friend Class ExplicitImplementation
    Public [Interface] As Type
    Public Name As String
    Public At As IAst
    Public Target As MethodSymbol
End Class

' The members of C# 2.0 beyond the core: explicit interface member implementations and events
' with add and remove accessors.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' Keyed by the private implementing method. A method marked twice keeps only its latest entry,
    ''' and entries are never removed.
    ''' </summary>
    Private _explicitImplementations As New Dictionary(Of MethodSymbol, ExplicitImplementation)

#Region "Explicit interface member implementations"
    ''' <summary>The interface an explicit implementation names; Nothing (reported) when it is no interface.</summary>
    Private Function ExplicitInterface(ByVal prefix As IScopeExpression, ByVal scope As Scope, ByVal modifiers As List(Of MemberModifierCode), ByVal at As IAst) As Type
        ' When the prefix does not resolve, Nothing is returned at once and no modifier is
        ' checked.
        Dim i As Type = ResolveType(prefix, scope)
        If i Is Nothing Then Return Nothing
        If Not i.IsInterface Then
            ReportError(prefix, "'" & N(i) & "' in explicit interface declaration is not an interface")
            Return Nothing
        End If
        If modifiers IsNot Nothing Then
            For Each m As MemberModifierCode In modifiers
                ' Only extern, unsafe, pure, isolated and async are accepted. Each other modifier
                ' is reported, but the interface is still returned, so the member is declared
                ' anyway.
                If m <> MemberModifierCode.Extern AndAlso m <> MemberModifierCode.Unsafe AndAlso m <> MemberModifierCode.Pure AndAlso m <> MemberModifierCode.Isolated AndAlso m <> MemberModifierCode.Async Then
                    ReportError(at, "The modifier '" & m.ToString().ToLowerInvariant() & "' is not valid for this item")
                End If
            Next
        End If
        Return i
    End Function

    ''' <summary>
    ''' Builds the modifiers of the private member. Unsafe is kept, Private is added, and every
    ''' other modifier is dropped; for example {Extern, Unsafe} gives {Unsafe, Private}.
    ''' </summary>
    Private Shared Function PrivateModifiers(ByVal modifiers As List(Of MemberModifierCode)) As List(Of MemberModifierCode)
        Dim result As New List(Of MemberModifierCode)
        If modifiers IsNot Nothing AndAlso modifiers.Contains(MemberModifierCode.Unsafe) Then result.Add(MemberModifierCode.Unsafe)
        result.Add(MemberModifierCode.Private)
        Return result
    End Function

    Private Sub MarkExplicit(ByVal m As MethodSymbol, ByVal i As Type, ByVal name As String, ByVal at As IAst)
        ' A Nothing method is skipped, for example the setter of a property that has only a
        ' getter.
        If m Is Nothing Then Return
        Dim e As New ExplicitImplementation()
        e.Interface = i : e.Name = name : e.At = at
        ' The Interface, Name and At fields are filled here; Target stays Nothing until
        ' FindExplicitImplementation matches this method.
        m.ImplementsInterface = True
        _explicitImplementations(m) = e
    End Sub

    ''' <summary>"R I.M(...) { }": a private method named "I.M" that implements I.M only.</summary>
    Private Sub DeclareExplicitMethod(ByVal t As SourceType, ByVal m As MethodSymbol, ByVal d As MethodDeclaration, ByVal prefix As IScopeExpression, ByVal scope As Scope)
        Dim i As Type = ExplicitInterface(prefix, scope, d.Header.Modifiers, d)
        If i Is Nothing Then Return
        ' The new method copies the signature of m, but its name has the interface prefix, for
        ' example "IFoo.M". That name cannot match the interface method by name, so only the
        ' override recorded later links the two.
        Dim e As New MethodSymbol(N(i) & "." & m.Name, t, False, d, Nothing, PrivateModifiers(d.Header.Modifiers), m.ReturnType, m.ParameterTypes, m.ParameterModes, m.ParameterNames, m.HasParamArray, False)
        e.Body = d.Body
        e.TypeParameters = m.TypeParameters
        If m.TypeParameters IsNot Nothing Then
            For Each p As GenericParameter In m.TypeParameters
                ' The generic parameters are moved to the new method, and its scope is copied from
                ' m, so that names in the body resolve to them. This step needs _memberScopes to
                ' already hold an entry for m.
                p.Method = e
            Next
            _memberScopes(e) = _memberScopes(m)
        End If
        ' The missing body is reported, but the method is still marked and added.
        If d.Body Is Nothing Then ReportError(d, "'" & e.Signature() & "' must declare a body because it is not marked abstract or extern")
        ' The unprefixed name m.Name is recorded, because FindExplicitImplementation compares it
        ' with the interface method's own name.
        MarkExplicit(e, i, m.Name, d.Header.Name)
        AddMember(t, e, d.Header.Name)
    End Sub

    ''' <summary>"T I.P { get; set; }" or "T I.this[...] { }": a private property whose accessors implement I's.</summary>
    Private Sub DeclareExplicitProperty(ByVal t As SourceType, ByVal decl As ModifiedDeclaration, ByVal prefix As IScopeExpression, ByVal name As String, ByVal type As IScopeExpression, ByVal parameters As SignatureDeclaration, ByVal accessors As IList, ByVal scope As Scope)
        Dim i As Type = ExplicitInterface(prefix, scope, decl.Modifiers, decl)
        If i Is Nothing Then Return
        ' DeclareProperty signals nothing when it declares nothing. Comparing the member count
        ' before and after tells whether a property was added; this relies on a new property being
        ' appended as the last member.
        Dim before As Integer = t.Members.Count
        DeclareProperty(t, decl, N(i) & "." & name, type, parameters, PrivateModifiers(decl.Modifiers), accessors, scope)
        If t.Members.Count = before Then Return
        Dim p As PropertySymbol = DirectCast(t.Members(t.Members.Count - 1), PropertySymbol)
        ' Accessors are matched under the names "get_" and "set_" plus the unprefixed name, which
        ' are the interface's accessor method names.
        MarkExplicit(p.Getter, i, "get_" & name, decl)
        MarkExplicit(p.Setter, i, "set_" & name, decl)
    End Sub

    ''' <summary>The explicit implementation in <paramref name="t"/> of the interface method <paramref name="im"/> of <paramref name="i"/>; Nothing when none.</summary>
    Private Function FindExplicitImplementation(ByVal t As SourceType, ByVal i As Type, ByVal im As MethodSymbol) As MethodSymbol
        For Each m As MethodSymbol In AllMethods(t)
            Dim e As ExplicitImplementation = Nothing
            ' The interface is compared by reference, so the prefix must resolve to the very Type
            ' object that the interface check passes in.
            If Not _explicitImplementations.TryGetValue(m, e) OrElse e.Interface IsNot i Then Continue For
            If e.Name = im.Name AndAlso m.SameParameters(im) AndAlso MethodSymbol.SameType(m.ReturnType, im.ReturnType) Then
                ' Setting Target here, as a side effect, is what CheckMembers20, DefineOverrides
                ' and ResolveOverridesForSave read later. The first matching method wins.
                e.Target = im
                Return m
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>After the interfaces are checked: explicit implementations that implement nothing, and the operator pairs.</summary>
    Private Sub CheckMembers20(ByVal t As SourceType)
        For Each m As MethodSymbol In AllMethods(t)
            Dim e As ExplicitImplementation = Nothing
            ' Entries whose Target is set were matched; every other explicit implementation of
            ' this type is reported.
            If Not _explicitImplementations.TryGetValue(m, e) OrElse e.Target IsNot Nothing Then Continue For
            ' The interface not being among the type's interfaces gets its own message; otherwise
            ' the interface lacks a matching member.
            If Array.IndexOf(t.GetInterfaces(), e.Interface) < 0 Then
                ReportError(e.At, "'" & m.Signature() & "': containing type does not implement interface '" & N(e.Interface) & "'")
            Else
                ReportError(e.At, "'" & m.Signature() & "' in explicit interface declaration is not a member of interface")
            End If
        Next
        CheckOperatorPairs(t)
    End Sub

    ''' <summary>The explicit implementations as method overrides of the interface methods, just before the type is created.</summary>
    Private Sub DefineOverrides(ByVal t As SourceType)
        For Each m As MethodSymbol In AllMethods(t)
            Dim e As ExplicitImplementation = Nothing
            If Not _explicitImplementations.TryGetValue(m, e) OrElse e.Target Is Nothing Then Continue For
            ' The body of the private method is bound to the interface method, so a call through
            ' the interface reaches it despite its prefixed name.
            t.Builder.DefineMethodOverride(DirectCast(m.Builder, MethodInfo), DirectCast(ClrMethod(e.Target), MethodInfo))
        Next
    End Sub

    ''' <summary>
    ''' Once every type is created: Mono writes a method override only when the interface method is a
    ''' method of a created type (not a builder, nor a method of a constructed builder), so each
    ''' override recorded by a method builder is replaced by the created interface's method.
    ''' </summary>
    Private Sub ResolveOverridesForSave()
        ' The override list kept by MethodBuilder is read through a non-public field by
        ' reflection. When the runtime has no such field, nothing is changed.
        Dim field As FieldInfo = GetType(MethodBuilder).GetField("override_methods", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field Is Nothing Then Return
        For Each kv As KeyValuePair(Of MethodSymbol, ExplicitImplementation) In _explicitImplementations
            If kv.Value.Target Is Nothing OrElse Not TypeOf kv.Key.Builder Is MethodBuilder Then Continue For
            Dim declared As MethodInfo() = DirectCast(field.GetValue(kv.Key.Builder), MethodInfo())
            If declared Is Nothing Then Continue For
            ' Only a list holding exactly one override is rewritten. Its single interface method
            ' is replaced by the matching method of the created interface type.
            If declared.Length = 1 Then declared(0) = CreatedMethod(kv.Value.Target)
        Next
    End Sub

    ''' <summary>The interface method as a method of the created interface type.</summary>
    Private Function CreatedMethod(ByVal target As MethodSymbol) As MethodInfo
        Dim owner As Type = CreatedType(ClrType(target.DeclaringType))
        Dim original As MemberSymbol = Nothing
        ' When _originals holds an entry for the target, that member's token is used instead of
        ' the target's own.
        If Not _originals.TryGetValue(target, original) Then original = target
        Dim token As Integer
        If original.Info IsNot Nothing Then
            token = original.Info.MetadataToken
        Else
            ' A symbol without reflection info is still being built, so its token comes from its
            ' MethodBuilder.
            token = DirectCast(DirectCast(original, MethodSymbol).Builder, MethodBuilder).GetToken().Token
        End If
        ' Searches the created type's own methods, public or not, for the same metadata token.
        ' When none matches, the method as used during emission is returned.
        For Each c As MethodInfo In owner.GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            If c.MetadataToken = token Then Return c
        Next
        Return DirectCast(ClrMethod(target), MethodInfo)
    End Function

    ''' <summary>The created type for a builder, or a type constructed from builders.</summary>
    Private Shared Function CreatedType(ByVal t As Type) As Type
        If TypeOf t Is TypeBuilder Then Return DirectCast(t, TypeBuilder).CreateType()
        ' A generic parameter of a type, not of a method, becomes the argument at the same
        ' position of its created declaring type.
        If TypeOf t Is GenericTypeParameterBuilder AndAlso t.DeclaringMethod Is Nothing Then Return CreatedType(t.DeclaringType).GetGenericArguments()(t.GenericParameterPosition)
        ' Rank 1 uses MakeArrayType() so that the result is the single-dimensional T[].
        ' MakeArrayType(1) would give a different, multi-dimensional array type of rank 1.
        If t.IsArray Then Return If(t.GetArrayRank() = 1, CreatedType(t.GetElementType()).MakeArrayType(), CreatedType(t.GetElementType()).MakeArrayType(t.GetArrayRank()))
        If t.IsGenericType AndAlso Not t.IsGenericTypeDefinition Then
            Dim args As Type() = t.GetGenericArguments()
            For i As Integer = 0 To args.Length - 1
                args(i) = CreatedType(args(i))
            Next
            ' For example List(Of B), with B a builder, becomes List(Of ) constructed over the
            ' created B. Each argument is converted recursively.
            Return CreatedType(t.GetGenericTypeDefinition()).MakeGenericType(args)
        End If
        Return t
    End Function
#End Region

#Region "Events with accessors"
    ''' <summary>"event D E { add { } remove { } }": an event whose add and remove methods have the bodies written.</summary>
    Private Sub DeclareEventWithAccessors(ByVal t As SourceType, ByVal e As EventDeclaration, ByVal scope As Scope)
        Dim et As Type = ResolveType(e.Type, scope)
        If et Is Nothing Then Return
        ' Only a type whose direct base type is MulticastDelegate counts as a delegate type here.
        If et.BaseType IsNot GetType(MulticastDelegate) Then
            ReportError(e.Type, "'" & N(et) & "': event must be of a delegate type")
            Return
        End If
        Dim i As Type = Nothing
        Dim name As String = e.Name.Name
        Dim modifiers As List(Of MemberModifierCode) = e.Modifiers
        If e.Name.Prefix IsNot Nothing Then
            i = ExplicitInterface(e.Name.Prefix, scope, e.Modifiers, e)
            If i Is Nothing Then Return
            ' An explicit event becomes private and prefixed, as with methods, and its accessors
            ' share those modifiers.
            modifiers = PrivateModifiers(e.Modifiers)
            name = N(i) & "." & name
        End If
        Dim ev As New EventSymbol(name, t, et, HasModifier(modifiers, MemberModifierCode.Static), e, Nothing, modifiers)
        For Each a As EventAccessorDeclaration In e.Accessors
            Dim isAdd As Boolean = a.Kind = EventAccessorType.AddAccessorDeclaration
            ' Each accessor is a void method "add_" or "remove_" plus the (possibly prefixed)
            ' name, with one parameter "value" of the delegate type.
            Dim m As New MethodSymbol(If(isAdd, "add_", "remove_") & name, t, ev.IsStatic, a, Nothing, modifiers, GetType(Void), New Type() {et}, New VariableProperty() {VariableProperty.None}, New String() {"value"}, False, False)
            m.Body = a.Body
            CheckModifiers(t, m, a, a.Body IsNot Nothing)
            ' A second accessor of the same kind replaces the first.
            If isAdd Then ev.Adder = m Else ev.Remover = m
            ' The unprefixed accessor name, for example "add_E", is recorded to match the
            ' interface's accessor.
            If i IsNot Nothing Then MarkExplicit(m, i, If(isAdd, "add_", "remove_") & e.Name.Name, e)
        Next
        ' When either accessor is missing, the error is reported and the event is not added,
        ' although its accessors may already be marked as explicit implementations.
        If ev.Adder Is Nothing OrElse ev.Remover Is Nothing Then
            ReportError(e, "An event property must have both add and remove accessors")
            Return
        End If
        AddMember(t, ev, e)
    End Sub
#End Region
End Class

End Namespace
