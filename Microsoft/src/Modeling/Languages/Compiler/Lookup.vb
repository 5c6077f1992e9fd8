' Answers C# member lookup over two kinds of types: those declared in the sources, whose Members
' lists are read directly, and imported CLR types, read through reflection and wrapped as field,
' method, property and event symbols. TypeChain fixes the order in which the levels of a type are
' searched. MembersAt gives one level's members of a name, and LookupMembers, LookupIndexers and
' LookupConstructors build candidate sets from it. ResolveMethodGroup passes such candidates to
' the provider's overload resolution. CheckImplementations walks the same chain through MethodsOf
' to check overrides, interface members and inherited abstract members.
Imports System.Reflection
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

' Member lookup in declared and imported types, and the imported members as symbols.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' DeclaredOnly keeps each level to its own members, because TypeChain already supplies the
    ''' bases. NonPublic is included so that protected members come back too; Wrap and Accessible
    ''' then drop private and internal ones.
    ''' </summary>
    Private Const DeclaredMembers As BindingFlags = BindingFlags.DeclaredOnly Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    ''' <summary>The type, then its base types; an interface: itself, its base interfaces, then object.</summary>
    Private Shared Function TypeChain(ByVal t As Type) As List(Of Type)
        ' A type parameter has no usable BaseType chain, so its levels come from
        ' TypeParameterChain.
        If t.IsGenericParameter Then Return TypeParameterChain(t)
        Dim result As New List(Of Type)
        If t.IsInterface Then
            result.Add(t)
            ' Each interface before those it inherits (these have fewer interfaces), so its members hide theirs.
            result.AddRange(t.GetInterfaces().OrderByDescending(Function(i) i.GetInterfaces().Length))
            ' Object comes last, so members such as ToString are still found on a receiver of
            ' interface type.
            result.Add(GetType(Object))
            Return result
        End If
        ' Follows BaseType until Nothing. For class C : B the chain is C, B, Object; for a struct
        ' it is the struct, ValueType, Object.
        While t IsNot Nothing
            result.Add(t)
            t = t.BaseType
        End While
        Return result
    End Function

    ''' <summary>The imported type whose members an imported or constructed type has; Nothing for an array of a declared type (its members are System.Array's).</summary>
    Private Shared Function Definition(ByVal t As Type) As Type
        ' A constructed type's members are read from its generic definition; Wrap and WrapMethod
        ' then substitute the owner's type arguments. An array returns Nothing, so callers yield
        ' no members.
        If TypeOf t Is ConstructedType Then Return If(t.IsArray, Nothing, t.GetGenericTypeDefinition())
        Return t
    End Function

    Private Shared Function Accessible(ByVal m As MethodBase) As Boolean
        ' Public, protected and protected internal pass. A Nothing method, such as a missing
        ' accessor, counts as not accessible.
        Return m IsNot Nothing AndAlso (m.IsPublic OrElse m.IsFamily OrElse m.IsFamilyOrAssembly)
    End Function

    ''' <summary>The members named <paramref name="name"/> that <paramref name="level"/> itself declares (accessors and constructors have no member name).</summary>
    Private Function MembersAt(ByVal level As Type, ByVal name As String) As List(Of MemberSymbol)
        Dim result As New List(Of MemberSymbol)
        If TypeOf level Is SourceType Then
            For Each m As MemberSymbol In DirectCast(level, SourceType).Members
                If m.Name = name Then result.Add(m)
            Next
            Return result
        End If
        ' A constructed generic of a declared type has no reflection metadata to read, so its
        ' members come substituted from SubstitutedMembers.
        If IsConstructedDeclared(level) Then Return SubstitutedMembers(level, name)
        Dim def As Type = Definition(level)
        If def Is Nothing Then Return result
        For Each mi As MemberInfo In def.GetMember(name, DeclaredMembers)
            ' Wrap gets level, not def, as owner, so the level's type arguments go into the
            ' member's types. Members Wrap rejects come back as Nothing and are dropped.
            Dim m As MemberSymbol = Wrap(mi, level)
            If m IsNot Nothing Then result.Add(m)
        Next
        Return result
    End Function

    ''' <summary>
    ''' C# member lookup: the methods of that name in the type and its bases (overrides and methods
    ''' hidden by the same signature left out), or else the first field, property or event found.
    ''' </summary>
    Friend Function LookupMembers(ByVal t As Type, ByVal name As String) As List(Of MemberSymbol)
        Dim result As New List(Of MemberSymbol)
        ' The levels are walked from the most derived type outward.
        For Each level As Type In TypeChain(t)
            ' Methods collect across levels. The first level with a field, property or event ends
            ' the walk: that level's non-methods are returned if no method was found yet, else the
            ' methods found so far. Example: D declares new M(int) and base B declares M(int) and
            ' M(string); the result is D.M(int) and B.M(string), because B.M(int) is hidden.
            Dim own As List(Of MemberSymbol) = MembersAt(level, name)
            If own.Count = 0 Then Continue For
            Dim others As New List(Of MemberSymbol)
            For Each m As MemberSymbol In own
                Dim ms As MethodSymbol = TryCast(m, MethodSymbol)
                If ms Is Nothing Then
                    ' A property goes through CompleteOverride, so an override that declares one
                    ' accessor is seen with both.
                    others.Add(If(TypeOf m Is PropertySymbol, CompleteOverride(DirectCast(m, PropertySymbol), level), m))
                ElseIf Not IsOverride(ms) Then
                    Dim hidden As Boolean = False
                    For Each r As MemberSymbol In result
                        If TypeOf r Is MethodSymbol AndAlso DirectCast(r, MethodSymbol).SameParameters(ms) Then hidden = True
                    Next
                    If Not hidden Then result.Add(ms)
                End If
            Next
            If others.Count > 0 Then
                ' This can return several members of one level, for example a field and an event
                ' of the same name, and leaves the ambiguity to the caller.
                If result.Count = 0 Then Return others
                Exit For
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' The method base.M() runs: lookup finds the virtual method first declared, the call runs its
    ''' most derived override in <paramref name="t"/> (the base class) and its bases.
    ''' </summary>
    Friend Function BaseImplementation(ByVal m As MethodSymbol, ByVal t As Type) As MethodSymbol
        ' A static or non-virtual method is called directly, so m itself is the target.
        If m.IsStatic OrElse Not m.IsVirtual Then Return m
        ' A generic instantiation is matched through its definition; the override found is
        ' instantiated again with m's type arguments.
        Dim d As MethodSymbol = If(m.GenericDefinition, m)
        For Each level As Type In TypeChain(t)
            ' No override can sit at or beyond the type that declares the virtual method, so the
            ' search stops there.
            If MethodSymbol.SameType(level, d.DeclaringType) Then Exit For
            For Each c As MethodSymbol In MethodsOf(level)
                ' The chain runs from t outward, so the first override found is the most derived
                ' one. Example: A declares virtual M, B overrides it, and C : B calls base.M();
                ' with t = B, B's M is returned.
                If c.Name = d.Name AndAlso Not c.IsStatic AndAlso c.SameParameters(d) AndAlso IsOverride(c) Then Return If(m.GenericDefinition Is Nothing, c, InstantiateMethod(c, m.TypeArguments))
            Next
        Next
        Return m
    End Function

    ''' <summary>
    ''' A declared override property or indexer with one accessor, as its uses see it: the other
    ''' accessor is the overridden property's (base.P = x where the override only has a getter).
    ''' </summary>
    Private Function CompleteOverride(ByVal p As PropertySymbol, ByVal level As Type) As PropertySymbol
        ' p is returned unchanged when it has both accessors, is imported (Info set), is not an
        ' override, or its level has no base type.
        If (p.Getter IsNot Nothing AndAlso p.Setter IsNot Nothing) OrElse p.Info IsNot Nothing OrElse Not p.HasModifier(MemberModifierCode.Override) OrElse level.BaseType Is Nothing Then Return p
        Dim overridden As PropertySymbol = Nothing
        Dim candidates As New List(Of MemberSymbol)
        ' A property is looked up by name in the base. An indexer has parameters and is looked up
        ' among the base's indexers instead.
        If p.ParameterTypes.Length = 0 Then candidates.AddRange(LookupMembers(level.BaseType, p.Name)) Else candidates.AddRange(LookupIndexers(level.BaseType).ToArray())
        For Each c As MemberSymbol In candidates
            ' The first candidate with the same parameter types is the overridden one; later
            ' matches are ignored.
            If TypeOf c Is PropertySymbol AndAlso SameTypes(DirectCast(c, PropertySymbol).ParameterTypes, p.ParameterTypes) AndAlso overridden Is Nothing Then overridden = DirectCast(c, PropertySymbol)
        Next
        If overridden Is Nothing Then Return p
        ' A new symbol is built, so the declared p keeps only the accessor it declares.
        Dim r As New PropertySymbol(p.Name, p.DeclaringType, p.PropertyType, p.ParameterTypes, p.IsStatic, DirectCast(p.Declaration, Ast), Nothing, p.Modifiers)
        r.Getter = If(p.Getter, overridden.Getter)
        r.Setter = If(p.Setter, overridden.Setter)
        Return r
    End Function

    Private Shared Function IsOverride(ByVal m As MethodSymbol) As Boolean
        ' A declared method counts by its Override modifier. For an imported one,
        ' GetBaseDefinition returns the method that introduced the slot; a different declaring
        ' type means this method overrides it.
        If m.Info Is Nothing Then Return m.HasModifier(MemberModifierCode.Override)
        Dim mi As MethodInfo = TryCast(m.Info, MethodInfo)
        Return mi IsNot Nothing AndAlso mi.GetBaseDefinition().DeclaringType IsNot mi.DeclaringType
    End Function

    ''' <summary>The instance constructors of a type.</summary>
    Friend Function LookupConstructors(ByVal t As Type) As List(Of MethodSymbol)
        Dim result As New List(Of MethodSymbol)
        If TypeOf t Is SourceType Then
            For Each m As MemberSymbol In DirectCast(t, SourceType).Members
                If TypeOf m Is MethodSymbol AndAlso m.Name = ".ctor" Then result.Add(DirectCast(m, MethodSymbol))
            Next
        ElseIf IsConstructedDeclared(t) Then
            For Each m As MemberSymbol In SubstitutedMembers(t, ".ctor")
                result.Add(DirectCast(m, MethodSymbol))
            Next
        Else
            Dim def As Type = Definition(t)
            If def Is Nothing Then Return result
            ' BindingFlags.Instance excludes the static type initializer. Inaccessible
            ' constructors are dropped.
            For Each c As ConstructorInfo In def.GetConstructors(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                If Accessible(c) Then result.Add(WrapMethod(c, t, Nothing))
            Next
        End If
        Return result
    End Function

    ''' <summary>The indexers of a type: properties with parameters under its default member name ("Item" for declared types).</summary>
    Friend Function LookupIndexers(ByVal t As Type) As List(Of PropertySymbol)
        Dim result As New List(Of PropertySymbol)
        For Each level As Type In TypeChain(t)
            Dim name As String = "Item"
            ' Declared types, and constructed ones built from them, use "Item". An imported level
            ' without DefaultMemberAttribute contributes no indexer.
            If Not TypeOf level Is SourceType AndAlso Not IsConstructedDeclared(level) Then
                Dim def As Type = Definition(level)
                If def Is Nothing Then Continue For
                Dim a As DefaultMemberAttribute = DirectCast(Attribute.GetCustomAttribute(def, GetType(DefaultMemberAttribute), False), DefaultMemberAttribute)
                If a Is Nothing Then Continue For
                name = a.MemberName
            End If
            ' the indexers of every level, but those an indexer with the same parameters overrides or hides
            Dim found As Integer = result.Count
            For Each m As MemberSymbol In MembersAt(level, name)
                Dim p As PropertySymbol = TryCast(m, PropertySymbol)
                ' The comparison covers only indexers from more derived levels (the first found
                ' entries), so overloads on one level all stay. Example: D has this[int], and B
                ' has this[int] and this[string]; the result is D's this[int] and B's
                ' this[string].
                If p IsNot Nothing AndAlso p.ParameterTypes.Length > 0 AndAlso Not result.GetRange(0, found).Exists(Function(q) SameTypes(q.ParameterTypes, p.ParameterTypes)) Then result.Add(CompleteOverride(p, level))
            Next
        Next
        Return result
    End Function

    ''' <summary>The Invoke method of a delegate type.</summary>
    Friend Function FindInvoke(ByVal delegateType As Type) As MethodSymbol
        ' The first method named Invoke is taken; other members of that name are skipped.
        For Each m As MemberSymbol In MembersAt(delegateType, "Invoke")
            If TypeOf m Is MethodSymbol Then Return DirectCast(m, MethodSymbol)
        Next
        Return Nothing
    End Function

    ''' <summary>The arguments a delegate with parameters of <paramref name="types"/> passes to the group's method: an extension method gets the receiver first.</summary>
    Friend Function GroupArguments(ByVal group As MethodGroup, ByVal types As Type(), ByVal modes As VariableProperty()) As List(Of CSharp.ArgumentInfo)
        Dim args As New List(Of CSharp.ArgumentInfo)
        ' For an extension group the receiver expression becomes the first argument, with its
        ' result type, ahead of the delegate's parameters.
        If IsExtensionGroup(group) Then args.Add(New CSharp.ArgumentInfo(ResultOf(group.Instance), VariableProperty.None, DirectCast(group.Instance, Expressions.Expression)))
        For i As Integer = 0 To types.Length - 1
            ' These arguments have no expression, only the delegate parameter's type and ref/out
            ' mode.
            args.Add(New CSharp.ArgumentInfo(types(i), modes(i), Nothing))
        Next
        Return args
    End Function

    ''' <summary>The method of the group a delegate of the type would call; Nothing when none matches its signature.</summary>
    Public Function ResolveMethodGroup(ByVal group As MethodGroup, ByVal delegateType As Type) As MethodSymbol
        Dim invoke As MethodSymbol = FindInvoke(delegateType)
        If invoke Is Nothing Then Return Nothing
        Dim args As List(Of CSharp.ArgumentInfo) = GroupArguments(group, invoke.ParameterTypes, invoke.ParameterModes)
        Dim expanded As Boolean, ambiguous As Boolean
        Dim m As MethodSymbol = _provider.ResolveOverload(group.Methods, args, group.TypeArguments, expanded, ambiguous)
        ' An expanded params form is rejected, because a delegate call passes exactly its own
        ' parameters.
        If m Is Nothing OrElse expanded Then Return Nothing
        ' The method's return type must equal Invoke's, or convert to it by an implicit reference
        ' conversion.
        If m.ReturnType IsNot invoke.ReturnType AndAlso Not CSharpProvider.ImplicitReference(m.ReturnType, invoke.ReturnType) Then Return Nothing
        ' first is 1 when GroupArguments put a receiver in front, 0 otherwise. Example: an
        ' extension group and a two-parameter delegate give 3 arguments, so first = 1.
        Dim first As Integer = args.Count - invoke.ParameterTypes.Length
        ' A bound receiver must go to a reference-type first parameter, either unchanged or by an
        ' implicit reference conversion.
        If first = 1 AndAlso Not (CSharpProvider.IsReferenceType(m.ParameterTypes(0)) AndAlso (args(0).Type Is m.ParameterTypes(0) OrElse CSharpProvider.ImplicitReference(args(0).Type, m.ParameterTypes(0)))) Then Return Nothing
        For i As Integer = first To args.Count - 1
            ' Each delegate parameter must match exactly or convert by an implicit reference
            ' conversion; ResolveOverload's wider conversions are not enough here.
            If m.ParameterTypes(i) IsNot args(i).Type AndAlso Not CSharpProvider.ImplicitReference(args(i).Type, m.ParameterTypes(i)) Then Return Nothing
        Next
        Return m
    End Function

    ''' <summary>An imported member as a symbol; Nothing when it is not accessible (private or internal) or no C# member.</summary>
    Private Function Wrap(ByVal mi As MemberInfo, ByVal owner As Type) As MemberSymbol
        ' The owner's generic arguments, used for substitution; Nothing when the owner is not
        ' constructed.
        Dim typeArgs As Type() = If(TypeOf owner Is ConstructedType, owner.GetGenericArguments(), Nothing)
        If TypeOf mi Is FieldInfo Then
            Dim f As FieldInfo = DirectCast(mi, FieldInfo)
            If Not (f.IsPublic OrElse f.IsFamily OrElse f.IsFamilyOrAssembly) Then Return Nothing
            Return New FieldSymbol(f.Name, owner, Substitute(f.FieldType, typeArgs, Nothing), f.IsStatic, False, Nothing, f, Nothing, Nothing)
        ElseIf TypeOf mi Is MethodBase Then
            Dim m As MethodBase = DirectCast(mi, MethodBase)
            ' Special-name methods (accessors, operators) are dropped, but constructors are kept;
            ' accessors are reached through their property or event.
            If Not Accessible(m) OrElse m.IsSpecialName AndAlso Not TypeOf m Is ConstructorInfo Then Return Nothing
            Return WrapMethod(m, owner, Nothing)
        ElseIf TypeOf mi Is PropertyInfo Then
            Dim p As PropertyInfo = DirectCast(mi, PropertyInfo)
            ' Non-public accessors are fetched too and then filtered, so a property with a
            ' protected setter keeps that setter.
            Dim getter As MethodInfo = p.GetGetMethod(True)
            Dim setter As MethodInfo = p.GetSetMethod(True)
            If Not Accessible(getter) Then getter = Nothing
            If Not Accessible(setter) Then setter = Nothing
            If getter Is Nothing AndAlso setter Is Nothing Then Return Nothing
            Dim indexes As New List(Of Type)
            For Each pi As ParameterInfo In p.GetIndexParameters()
                indexes.Add(Substitute(pi.ParameterType, typeArgs, Nothing))
            Next
            ' Static-ness is read from whichever accessor remains.
            Dim result As New PropertySymbol(p.Name, owner, Substitute(p.PropertyType, typeArgs, Nothing), indexes.ToArray(), If(getter, setter).IsStatic, Nothing, p, Nothing)
            If getter IsNot Nothing Then result.Getter = WrapMethod(getter, owner, Nothing)
            If setter IsNot Nothing Then result.Setter = WrapMethod(setter, owner, Nothing)
            Return result
        ElseIf TypeOf mi Is EventInfo Then
            Dim e As EventInfo = DirectCast(mi, EventInfo)
            Dim adder As MethodInfo = e.GetAddMethod(True)
            ' An event without an accessible adder is dropped. The remover is wrapped without an
            ' accessibility check.
            If Not Accessible(adder) Then Return Nothing
            Dim result As New EventSymbol(e.Name, owner, Substitute(e.EventHandlerType, typeArgs, Nothing), adder.IsStatic, Nothing, e, Nothing)
            result.Adder = WrapMethod(adder, owner, Nothing)
            result.Remover = WrapMethod(e.GetRemoveMethod(True), owner, Nothing)
            Return result
        End If
        Return Nothing
    End Function

    Private Function WrapMethod(ByVal m As MethodBase, ByVal owner As Type, ByVal methodArgs As Type()) As MethodSymbol
        Dim typeArgs As Type() = If(TypeOf owner Is ConstructedType, owner.GetGenericArguments(), Nothing)
        ' Substitution covers the owner's type arguments and, through methodArgs, the method's own
        ' type arguments for an instantiation.
        Dim ps As ParameterInfo() = m.GetParameters()
        Dim types(ps.Length - 1) As Type
        Dim modes(ps.Length - 1) As VariableProperty
        Dim names(ps.Length - 1) As String
        For i As Integer = 0 To ps.Length - 1
            types(i) = Substitute(ps(i).ParameterType, typeArgs, methodArgs)
            ' A by-ref parameter is Out when marked out, else Ref.
            modes(i) = If(ps(i).ParameterType.IsByRef, If(ps(i).IsOut, VariableProperty.Out, VariableProperty.Ref), VariableProperty.None)
            names(i) = ps(i).Name
        Next
        ' Only the last parameter can carry ParamArrayAttribute for a params call.
        Dim hasParams As Boolean = ps.Length > 0 AndAlso ps(ps.Length - 1).IsDefined(GetType(ParamArrayAttribute), False)
        ' A constructor has no ReturnType, so it is given Void.
        Dim ret As Type = If(TypeOf m Is MethodInfo, Substitute(DirectCast(m, MethodInfo).ReturnType, typeArgs, methodArgs), GetType(Void))
        Return New MethodSymbol(m.Name, owner, m.IsStatic, Nothing, m, Nothing, ret, types, modes, names, hasParams, TypeOf m Is ConstructorInfo)
    End Function

    ''' <summary>An imported generic method definition with its type arguments.</summary>
    Public Function InstantiateMethod(ByVal definition As MethodSymbol, ByVal typeArguments As Type()) As MethodSymbol
        ' Declared methods have no reflection info, so InstantiateDeclaredMethod handles them.
        If definition.Info Is Nothing Then Return InstantiateDeclaredMethod(definition, typeArguments)
        Dim m As MethodSymbol = WrapMethod(DirectCast(definition.Info, MethodBase), definition.DeclaringType, typeArguments)
        m.GenericDefinition = definition
        m.TypeArguments = typeArguments
        Return m
    End Function

    ''' <summary>Every method of a declared type, the accessors of its properties and events included.</summary>
    Friend Shared Function AllMethods(ByVal t As SourceType) As List(Of MethodSymbol)
        ' Members keep their order: each property's getter before its setter, and each event's
        ' adder before its remover.
        Dim result As New List(Of MethodSymbol)
        For Each m As MemberSymbol In t.Members
            If TypeOf m Is MethodSymbol Then result.Add(DirectCast(m, MethodSymbol))
            If TypeOf m Is PropertySymbol Then
                Dim p As PropertySymbol = DirectCast(m, PropertySymbol)
                If p.Getter IsNot Nothing Then result.Add(p.Getter)
                If p.Setter IsNot Nothing Then result.Add(p.Setter)
            End If
            If TypeOf m Is EventSymbol Then
                result.Add(DirectCast(m, EventSymbol).Adder)
                result.Add(DirectCast(m, EventSymbol).Remover)
            End If
        Next
        Return result
    End Function

    ''' <summary>The methods (accessors included) a type declares, imported ones as symbols.</summary>
    Private Function MethodsOf(ByVal t As Type) As List(Of MethodSymbol)
        If TypeOf t Is SourceType Then Return AllMethods(DirectCast(t, SourceType))
        Dim result As New List(Of MethodSymbol)
        If IsConstructedDeclared(t) Then
            For Each m As MethodSymbol In AllMethods(DirectCast(t.GetGenericTypeDefinition(), SourceType))
                result.Add(DirectCast(SubstituteMember(m, t), MethodSymbol))
            Next
            Return result
        End If
        Dim def As Type = Definition(t)
        If def Is Nothing Then Return result
        ' No Static flag is passed, so an imported type contributes only instance methods, unlike
        ' AllMethods for declared types.
        For Each m As MethodInfo In def.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
            If Accessible(m) Then result.Add(WrapMethod(m, t, Nothing))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Checks a class or struct against its interfaces (each member implemented by a public instance
    ''' method of the same signature, which is then emitted virtual) and, when it is not abstract,
    ''' against the abstract members it inherits; and each override against what it overrides.
    ''' </summary>
    Private Sub CheckImplementations(ByVal t As SourceType)
        Dim at As ParseTokenReference = TypeNameToken(t)
        Dim chain As List(Of Type) = TypeChain(t)
        For Each m As MethodSymbol In AllMethods(t)
            If Not m.HasModifier(MemberModifierCode.Override) Then Continue For
            Dim found As MethodSymbol = Nothing
            ' Starts at 1 to skip t itself. The nearest base's virtual method of the same name and
            ' parameters is the one checked.
            For i As Integer = 1 To chain.Count - 1
                For Each b As MethodSymbol In MethodsOf(chain(i))
                    If found Is Nothing AndAlso b.Name = m.Name AndAlso b.SameParameters(m) AndAlso b.IsVirtual Then found = b
                Next
            Next
            If found Is Nothing Then
                ReportError(If(m.Declaration, CType(t.Declarations(0), IAst)), "'" & m.Signature() & "': no suitable method found to override")
            ElseIf Not MethodSymbol.SameType(found.ReturnType, m.ReturnType) Then
                ReportError(If(m.Declaration, CType(t.Declarations(0), IAst)), "'" & m.Signature() & "': return type must be '" & MemberSymbol.TypeName(found.ReturnType) & "' to match overridden member '" & found.Signature() & "'")
            End If
        Next
        ' Direct interfaces plus the interfaces each one inherits, without duplicates.
        Dim interfaces As New List(Of Type)
        For Each i As Type In t.Interfaces
            If Not interfaces.Contains(i) Then interfaces.Add(i)
            For Each j As Type In i.GetInterfaces()
                If Not interfaces.Contains(j) Then interfaces.Add(j)
            Next
        Next
        For Each i As Type In interfaces
            ' An interface implements nothing itself, so the interface check is skipped for it.
            If t.Kind = TypeKind.Interface Then Exit For
            For Each im As MethodSymbol In MethodsOf(i)
                ' An explicit implementation wins. Otherwise the chain is searched from t outward
                ' for a same-signature instance method; imported methods qualify without a Public
                ' modifier.
                Dim impl As MethodSymbol = FindExplicitImplementation(t, i, im)
                For Each level As Type In chain
                    For Each c As MethodSymbol In MethodsOf(level)
                        If impl Is Nothing AndAlso c.Name = im.Name AndAlso c.SameParameters(im) AndAlso Not c.IsStatic AndAlso MethodSymbol.SameType(c.ReturnType, im.ReturnType) AndAlso (c.Info IsNot Nothing OrElse c.HasModifier(MemberModifierCode.Public)) Then impl = c
                    Next
                    If impl IsNot Nothing Then Exit For
                Next
                If impl Is Nothing Then
                    ReportError(at, "'" & MemberSymbol.TypeName(t) & "' does not implement interface member '" & im.Signature() & "'")
                ElseIf impl.Info Is Nothing AndAlso Not impl.IsVirtual Then
                    impl.ImplementsInterface = True
                End If
            Next
        Next
        ' Only a non-abstract class must implement every inherited abstract member.
        If t.Kind <> TypeKind.Class OrElse t.HasModifier(MemberModifierCode.Abstract) Then Return
        For i As Integer = 1 To chain.Count - 1
            For Each am As MethodSymbol In MethodsOf(chain(i))
                If Not am.IsAbstract Then Continue For
                Dim done As Boolean = False
                ' An abstract member at level i is satisfied by an override at any more derived
                ' level. Example: with chain C, B, A, where A declares abstract M and B overrides
                ' it, the check of A finds B's override.
                For j As Integer = 0 To i - 1
                    For Each c As MethodSymbol In MethodsOf(chain(j))
                        If c.Name = am.Name AndAlso c.SameParameters(am) AndAlso IsOverride(c) Then done = True
                    Next
                Next
                If Not done Then ReportError(at, "'" & MemberSymbol.TypeName(t) & "' does not implement inherited abstract member '" & am.Signature() & "'")
            Next
        Next
    End Sub

    Private Shared Function TypeNameToken(ByVal t As SourceType) As ParseTokenReference
        Dim d As Object = t.Declarations(0)
        ' Declaration nodes differ by type kind, so the Name token is read through reflection;
        ' errors then point at the type's name.
        Return CType(d.GetType().GetProperty("Name").GetValue(d, Nothing), ParseTokenReference)
    End Function
End Class

End Namespace
