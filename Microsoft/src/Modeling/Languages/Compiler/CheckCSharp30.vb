' Binds, checks and emits, through Reflection.Emit, the C# 3.0 forms that the main compiler passes
' hand to these hooks. Declaration-time hooks fill shared tables that the emit-time hooks read
' back later. DeclareAutomaticProperty fills _automaticAccessors for EmitAutomaticAccessor, and
' DeclareExtension fills _extensionMethods for MarkExtension and ExtensionCandidates.
' AnonymousType fills _anonymousTypes for EmitAnonymousTypeMember. Binding stores chosen symbols
' and inner expressions in _info, which the emitters cast back, so binding must finish before
' emission. Extension calls flow from BindExtensionGroup or NoteExtensionFallback, through
' ResolveExtension, into FinishExtensionCall, which coerces the arguments and records the call
' with the receiver as its first argument.
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Runtime.CompilerServices
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

''' <summary>An anonymous type: its members in order, each a read-only property over a field.</summary>
Friend Class AnonymousTypeInfo
    ''' <summary>
    ''' The generic type definition; BindAnonymousObject closes it over the member types, except
    ''' when there are no members.
    ''' </summary>
    Public Type As SourceType
    ''' <summary>
    ''' Member names in declaration order; AnonymousType compares this sequence to reuse a type, so
    ''' "new { A, B }" and "new { B, A }" get different types.
    ''' </summary>
    Public Names As New List(Of String)
    ''' <summary>
    ''' One generic parameter per name, at the same index as in Names and Fields.
    ''' </summary>
    Public Types As New List(Of Type)
    ''' <summary>
    ''' Backing fields, index-aligned with Names; the constructor stores its i-th argument in the
    ''' i-th field.
    ''' </summary>
    Public Fields As New List(Of FieldSymbol)
    ''' <summary>
    ''' Constructor of the open definition, used directly only when the type has no members.
    ''' </summary>
    Public Constructor As MethodSymbol
End Class

' C# 3.0: implicitly typed locals, extension methods, object and collection initializers and
' anonymous types.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' Extension methods declared in the source being compiled; filled by DeclareExtension, tested
    ''' by MarkExtension and searched by ExtensionCandidates.
    ''' </summary>
    Private _extensionMethods As New List(Of MethodSymbol)
    ''' <summary>
    ''' Nothing until the first ExtensionCandidates call builds it; maps a namespace to the imported
    ''' extension classes in it.
    ''' </summary>
    Private _importedExtensions As Dictionary(Of String, List(Of Type))
    ''' <summary>
    ''' Method groups that resolve as extension calls; IsExtensionGroup reads it.
    ''' </summary>
    Private _extensionGroups As New HashSet(Of MethodGroup)
    ''' <summary>
    ''' For each resolved extension call, its complete argument list with the receiver first,
    ''' already coerced.
    ''' </summary>
    Private _extensionCalls As New Dictionary(Of InvocationExpression, List(Of IExpression))
    ''' <summary>
    ''' Extension candidates recorded for an instance method group, tried by
    ''' ResolveExtensionFallback only when none of its instance methods applies.
    ''' </summary>
    Private _extensionFallbacks As New Dictionary(Of MethodGroup, List(Of MethodSymbol))
    ''' <summary>
    ''' Compared in BindExtensionGroup and NoteExtensionFallback to tell an invoked member access
    ''' from any other.
    ''' </summary>
    Private _invocationTarget As IExpression
    ''' <summary>
    ''' Every anonymous type made, one per distinct ordered name list; its count also numbers the
    ''' next type's name.
    ''' </summary>
    Private _anonymousTypes As New List(Of AnonymousTypeInfo)
    ''' <summary>
    ''' Set by the first MarkExtension so the assembly gets ExtensionAttribute just once.
    ''' </summary>
    Private _extensionMarked As Boolean

#Region "var"
    ''' <summary>Hook of CheckLocalDeclaration: "var x = e" declares x of e's type.</summary>
    Private Function CheckVarDeclaration(ByVal d As LocalVariableDeclaration) As Boolean
        ' Returning False leaves the declaration to the ordinary explicitly typed path.
        If Not IsVar(d.Type) Then Return False
        ' Reported once, but each declarator is still declared below so later code can bind to it.
        If d.Declarators.Count > 1 Then ReportError(d, "Implicitly-typed local variables cannot have multiple declarators")
        For Each v As LocalVariableDeclarator In d.Declarators
            Dim t As Type = Nothing
            If v.Initializer Is Nothing Then
                ReportError(v, "Implicitly-typed local variables must be initialized")
            ElseIf TypeOf v.Initializer Is ArrayInitializer Then
                ReportError(v, "Cannot initialize an implicitly-typed local variable with an array initializer")
            ElseIf Check(v.Initializer) Then
                t = ResultOf(v.Initializer)
                ' A null literal, a method group or a lambda has no type to infer from; the
                ' message names which of them it was.
                If t Is Nothing OrElse t Is GetType(Void) Then
                    Dim x As Expression = DirectCast(v.Initializer, Expression)
                    ReportError(v, "Cannot assign " & If(t Is GetType(Void), "void", If(TypeOf x Is ClosureExpression, What(DirectCast(x, ClosureExpression)), If(TypeOf x.Symbol Is MethodGroup, "method group", "<null>"))) & " to an implicitly-typed local variable")
                    ' Clearing t makes the local an Object below, so uses of the name still bind
                    ' after the error.
                    t = Nothing
                End If
            End If
            ' Every declarator gets a local, failed or not.
            _info(v) = DeclareLocal(v.Name.GetTextString(), If(t, GetType(Object)), v)
        Next
        ' True tells the caller the declaration was handled here, with or without errors.
        Return True
    End Function
#End Region

    ''' <summary>Hook of BindArrayCreation: "new[] { ... }" ("new[,] { { ... } }" ...) is an array of the type all its elements convert to.</summary>
    Private Function BindImplicitArray(ByVal e As ArrayCreationExpression) As Boolean
        ' Filled only with the types of the innermost elements.
        Dim types As New List(Of Type)
        If e.Initializer Is Nothing OrElse e.Initializer.Elements Is Nothing Then
            ReportError(e, "No best type found for implicitly-typed array")
            Return False
        End If
        ' Rank is one more than the first rank specifier's Count, and 1 when there is none; a
        ' specifier with Count 1 gives rank 2, so two levels of nested initializers.
        Dim rank As Integer = If(e.RankSpecifiers Is Nothing OrElse e.RankSpecifiers.Count = 0 OrElse e.RankSpecifiers(0) Is Nothing, 1, e.RankSpecifiers(0).Count + 1)
        If Not ImplicitArrayElementTypes(e.Initializer, rank, types) Then Return False
        ' CommonType picks the type that all gathered element types convert to. Elements without a
        ' type, such as null, add nothing, so "new[] { null }" leaves the list empty and fails
        ' below.
        Dim t As Type = If(types.Count = 0, Nothing, CommonType(types))
        If t Is Nothing OrElse t Is GetType(Void) Then
            ReportError(e, "No best type found for implicitly-typed array")
            Return False
        End If
        ' The element type is wrapped in an array of the computed rank.
        t = MakeArrayType(t, rank)
        e.ResultType = t
        ' Once the type is known, the ordinary initializer check coerces each element to it.
        Return CheckArrayInitializer(e.Initializer, t, Nothing, 0)
    End Function

    ''' <summary>Checks the elements of an implicitly-typed array's initializer, nested <paramref name="depth"/> deep, adding their types.</summary>
    Private Function ImplicitArrayElementTypes(ByVal init As ArrayInitializer, ByVal depth As Integer, ByVal types As List(Of Type)) As Boolean
        If init.Elements Is Nothing Then Return True
        For Each el As IExpression In init.Elements
            ' At each level above the last, every element must be a nested initializer, and at the
            ' last level none may be; the first mismatch stops the walk.
            If (depth > 1) <> TypeOf el Is ArrayInitializer Then
                ReportError(el, If(depth > 1, "A nested array initializer is expected", "Array initializers can only be used in a variable or field initializer. Try using a new expression instead."))
                Return False
            End If
            If depth > 1 Then
                If Not ImplicitArrayElementTypes(DirectCast(el, ArrayInitializer), depth - 1, types) Then Return False
            ElseIf Not Check(el) Then
                Return False
            ElseIf ResultOf(el) IsNot Nothing Then
                types.Add(ResultOf(el))
            End If
        Next
        Return True
    End Function

#Region "Automatic properties"
    ''' <summary>
    ''' Maps each accessor of an automatic property to its backing field; filled at declaration and
    ''' read when the bodies are emitted.
    ''' </summary>
    Private _automaticAccessors As New Dictionary(Of MethodSymbol, FieldSymbol)

    ''' <summary>"T P { get; set; }" in a class or struct: both accessors without a body, the property neither abstract nor extern.</summary>
    Private Shared Function IsAutomaticProperty(ByVal t As SourceType, ByVal accessors As IList, ByVal modifiers As List(Of MemberModifierCode), ByVal parameters As Type()) As Boolean
        ' Requires exactly two accessors and no indexer parameters; an interface never gets
        ' automatic properties.
        If t.Kind = TypeKind.Interface OrElse accessors Is Nothing OrElse accessors.Count <> 2 OrElse parameters.Length > 0 Then Return False
        If HasModifier(modifiers, MemberModifierCode.Abstract) OrElse HasModifier(modifiers, MemberModifierCode.Extern) Then Return False
        For Each a As Object In accessors
            ' An accessor with a body, or an entry that is not an AccessorDeclaration, makes it a
            ' normal property.
            If Not TypeOf a Is AccessorDeclaration OrElse DirectCast(a, AccessorDeclaration).Body IsNot Nothing Then Return False
        Next
        Return True
    End Function

    ''' <summary>Hook of DeclareProperty: an automatic property's backing field; its accessors read and write it.</summary>
    Private Sub DeclareAutomaticProperty(ByVal t As SourceType, ByVal p As PropertySymbol)
        ' Only a property with both a getter and a setter gets a backing field.
        If p.Getter Is Nothing OrElse p.Setter Is Nothing Then Return
        Dim modifiers As New List(Of MemberModifierCode)(New MemberModifierCode() {MemberModifierCode.Private})
        If p.IsStatic Then modifiers.Add(MemberModifierCode.Static)
        ' The angle brackets keep the field name from clashing with any C# identifier; the field
        ' is private, and static when the property is.
        Dim f As New FieldSymbol("<" & p.Name & ">k__BackingField", t, p.PropertyType, p.IsStatic, False, Nothing, Nothing, modifiers, Nothing)
        t.Members.Add(f)
        _automaticAccessors(p.Getter) = f
        _automaticAccessors(p.Setter) = f
    End Sub

    ''' <summary>The body of an automatic property's accessor.</summary>
    Private Function EmitAutomaticAccessor(ByVal m As MethodSymbol) As Boolean
        Dim f As FieldSymbol = Nothing
        ' False lets the caller emit the accessor's declared body instead.
        If Not _automaticAccessors.TryGetValue(m, f) Then Return False
        Dim il As ILGenerator = DirectCast(m.Builder, MethodBuilder).GetILGenerator()
        ' The getter is the accessor with a non-void return type.
        Dim getter As Boolean = m.ReturnType IsNot GetType(Void)
        ' Instance accessors load this first, as argument 0. The setter's value is therefore
        ' argument 1 for an instance setter but argument 0 for a static one.
        If Not f.IsStatic Then il.Emit(OpCodes.Ldarg_0)
        If Not getter Then il.Emit(If(f.IsStatic, OpCodes.Ldarg_0, OpCodes.Ldarg_1))
        If getter Then il.Emit(If(f.IsStatic, OpCodes.Ldsfld, OpCodes.Ldfld), ClrField(f)) Else il.Emit(If(f.IsStatic, OpCodes.Stsfld, OpCodes.Stfld), ClrField(f))
        il.Emit(OpCodes.Ret)
        Return True
    End Function
#End Region

#Region "Extension methods"
    ''' <summary>Hook of DeclareMember: a static method whose first parameter has "this" is an extension method (of a top-level static class).</summary>
    Private Sub DeclareExtension(ByVal t As SourceType, ByVal m As MethodSymbol, ByVal sig As SignatureDeclaration, ByVal at As IAst)
        If sig Is Nothing OrElse sig.Parameters Is Nothing Then Return
        ' A "this" on any later parameter is an error but does not stop the check of the first
        ' parameter.
        For i As Integer = 1 To sig.Parameters.Count - 1
            If sig.Parameters(i).Modifier = VariableProperty.This Then ReportError(sig.Parameters(i), "Method '" & m.Signature() & "' has a parameter modifier 'this' which is not on the first parameter")
        Next
        ' Only a "this" on the first parameter makes an extension method.
        If sig.Parameters.Count = 0 OrElse sig.Parameters(0).Modifier <> VariableProperty.This Then Return
        ' A nested class (one with a declaring type) or a non-static class cannot declare
        ' extensions, even when the method itself is static.
        If Not t.HasModifier(MemberModifierCode.Static) OrElse t.DeclaringType IsNot Nothing Then
            ReportError(at, "Extension methods must be defined in a top level static class")
        ElseIf Not m.IsStatic Then
            ReportError(at, "Extension method must be static")
        Else
            ' Only accepted methods become lookup candidates and get the attribute at emission.
            _extensionMethods.Add(m)
        End If
    End Sub

    ''' <summary>Hook of EmitSpecialBody: an extension method, its class and the assembly carry ExtensionAttribute.</summary>
    Private Sub MarkExtension(ByVal t As SourceType, ByVal m As MethodSymbol)
        ' Methods rejected by DeclareExtension get no attribute.
        If Not _extensionMethods.Contains(m) Then Return
        Dim attribute As New CustomAttributeBuilder(GetType(ExtensionAttribute).GetConstructor(Type.EmptyTypes), New Object() {})
        DirectCast(m.Builder, MethodBuilder).SetCustomAttribute(attribute)
        t.Builder.SetCustomAttribute(attribute)
        If Not _extensionMarked Then DirectCast(_module.Assembly, AssemblyBuilder).SetCustomAttribute(attribute)
        _extensionMarked = True
    End Sub

    ''' <summary>The namespaces whose extension methods are in scope here: the enclosing ones and those of using directives.</summary>
    Private Function NamespacesInScope() As List(Of String)
        Dim result As New List(Of String)
        ' Walks from the innermost scope outward, so nearer namespaces come first in the result
        ' and their methods come first among the candidates.
        Dim s As Scope = _scope
        While s IsNot Nothing
            If s.Namespace IsNot Nothing Then
                Dim ns As String = s.Namespace
                ' Adds the namespace and each enclosing one: "A.B.C" gives "A.B.C", "A.B", "A",
                ' then the empty string, which ends the loop.
                While True
                    If Not result.Contains(ns) Then result.Add(ns)
                    If ns = "" Then Exit While
                    ' Strips the last segment; a name without a dot becomes the empty string.
                    ns = If(ns.IndexOf("."c) > 0, ns.Substring(0, ns.LastIndexOf("."c)), "")
                End While
                ' Only scopes with a namespace contribute their using directives.
                If s.Usings IsNot Nothing Then
                    For Each u As Namespaces.UsingDirective In s.Usings
                        ' Alias directives, and names that are not scope expressions, are skipped.
                        If u.AliasName.HasValue OrElse Not TypeOf u.Name Is ScopeExpression Then Continue For
                        ' A using that binds to something other than a namespace is ignored.
                        Dim n As NamespaceSymbol = TryCast(BindScopeName(DirectCast(u.Name, ScopeExpression), Nothing, False), NamespaceSymbol)
                        If n IsNot Nothing AndAlso Not result.Contains(n.Name) Then result.Add(n.Name)
                    Next
                End If
            End If
            s = s.Parent
        End While
        Return result
    End Function

    ''' <summary>The extension methods named <paramref name="name"/> in scope, declared and imported.</summary>
    Private Function ExtensionCandidates(ByVal name As String) As List(Of MethodSymbol)
        ' The map of imported extension classes is built once and reused for every name.
        If _importedExtensions Is Nothing Then
            _importedExtensions = New Dictionary(Of String, List(Of Type))
            For Each t As Type In _importedTypes.Values
                Dim isExtensionClass As Boolean = False
                ' An InvalidOperationException from these reflection calls is swallowed, leaving
                ' that type out.
                Try
                    ' Static classes are sealed and abstract in metadata; only public, non-generic
                    ' ones that carry ExtensionAttribute qualify.
                    isExtensionClass = t.IsSealed AndAlso t.IsAbstract AndAlso t.IsPublic AndAlso Not t.IsGenericType AndAlso t.IsDefined(GetType(ExtensionAttribute), False)
                Catch ex As InvalidOperationException
                End Try
                If Not isExtensionClass Then Continue For
                ' Types whose Namespace is Nothing are keyed by the empty string, matching the
                ' last entry of NamespacesInScope.
                Dim ns As String = If(t.Namespace, "")
                If Not _importedExtensions.ContainsKey(ns) Then _importedExtensions(ns) = New List(Of Type)
                _importedExtensions(ns).Add(t)
            Next
        End If
        Dim result As New List(Of MethodSymbol)
        ' Within each namespace in scope order, source-declared candidates come before imported
        ' ones.
        For Each ns As String In NamespacesInScope()
            For Each m As MethodSymbol In _extensionMethods
                ' A source method matches only when its own class's namespace is the one in scope.
                If m.Name = name AndAlso If(m.DeclaringType.Namespace, "") = ns Then result.Add(m)
            Next
            Dim types As List(Of Type) = Nothing
            If Not _importedExtensions.TryGetValue(ns, types) Then Continue For
            For Each t As Type In types
                ' Only public static methods named name that carry ExtensionAttribute are wrapped
                ' as candidates.
                For Each mi As MethodInfo In t.GetMember(name, MemberTypes.Method, BindingFlags.Public Or BindingFlags.Static)
                    If mi.IsDefined(GetType(ExtensionAttribute), False) Then result.Add(WrapMethod(mi, t, Nothing))
                Next
            Next
        Next
        ' Empty when nothing matches; callers then bind no extension group.
        Return result
    End Function

    ''' <summary>
    ''' Hook of BindMemberAccess: "e.Name(...)" (or "e.Name" converted to a delegate type) where e's type
    ''' has no method Name is the extension methods named Name in scope (a method group with e as its receiver).
    ''' </summary>
    Private Function BindExtensionGroup(ByVal e As MemberAccess, ByVal members As List(Of MemberSymbol), ByVal instance As IExpression) As Boolean
        ' Without a receiver there is nothing to extend. Members found by lookup block extension
        ' lookup unless this access is the invocation target. With no members at all, even a
        ' non-invoked "e.Name" gets the group, for example for a delegate conversion.
        If instance Is Nothing OrElse members.Count > 0 AndAlso e IsNot _invocationTarget Then Return False
        ' An instance method, or a delegate-typed field or property of this name, is invocable
        ' itself, so the instance lookup wins.
        For Each m As MemberSymbol In members
            If TypeOf m Is MethodSymbol Then Return False
            If TypeOf m Is FieldSymbol AndAlso IsDelegateType(DirectCast(m, FieldSymbol).FieldType) Then Return False
            If TypeOf m Is PropertySymbol AndAlso IsDelegateType(DirectCast(m, PropertySymbol).PropertyType) Then Return False
        Next
        Dim candidates As List(Of MethodSymbol) = ExtensionCandidates(e.MemberName)
        If candidates.Count = 0 Then Return False
        ' The receiver rides on the group as its instance and becomes the first argument in
        ' ResolveExtensionCall.
        Dim g As New MethodGroup(candidates, instance)
        ' Recording the group lets IsExtensionGroup recognize it later.
        _extensionGroups.Add(g)
        e.Symbol = g
        Return True
    End Function

    ''' <summary>Hook of BindInvocation: the target whose member lookup considers extension methods.</summary>
    Private Shared Function InvocationTarget(ByVal target As IExpression) As IExpression
        ' For "e.M<T>(...)" the member access is the generic expression's method.
        If TypeOf target Is GenericMethodExpression Then Return DirectCast(target, GenericMethodExpression).Method
        Return target
    End Function

    Private Function IsExtensionGroup(ByVal g As MethodGroup) As Boolean
        Return _extensionGroups.Contains(g)
    End Function

    ''' <summary>Overload resolution of an extension method call: the receiver (already bound) is the first argument.</summary>
    Private Function ResolveExtensionCall(ByVal g As MethodGroup, ByVal e As InvocationExpression) As MethodSymbol
        ' The list starts with the receiver, which was bound along with the group and is not
        ' checked again.
        Dim args As New List(Of IExpression)
        args.Add(g.Instance)
        If e.Arguments IsNot Nothing Then args.AddRange(e.Arguments)
        Dim infos As New List(Of ArgumentInfo)
        infos.Add(New ArgumentInfo(ResultOf(g.Instance), VariableProperty.None, DirectCast(g.Instance, Expression)))
        Dim ok As Boolean = True
        ' Every argument is checked even after one fails, so that all errors are reported.
        For i As Integer = 1 To args.Count - 1
            Dim a As IExpression = args(i)
            ' ref and out arguments bind as variables and keep their modifier; the rest are
            ' checked as values.
            If TypeOf a Is VariableReference Then
                Dim r As VariableReference = DirectCast(a, VariableReference)
                If Not Bind(r.Variable) OrElse Not IsVariable(r.Variable, True) Then
                    ok = False
                    Continue For
                End If
                r.ResultType = ResultOf(r.Variable)
                infos.Add(New ArgumentInfo(r.ResultType, r.Modifier, r))
            ElseIf Check(a) Then
                infos.Add(New ArgumentInfo(ResultOf(a), VariableProperty.None, DirectCast(a, Expression)))
            Else
                ok = False
            End If
        Next
        If Not ok Then Return Nothing
        Dim expanded As Boolean, ambiguous As Boolean
        Dim m As MethodSymbol = ResolveExtension(g.Methods, g, infos, expanded, ambiguous)
        Dim receiver As Type = ResultOf(g.Instance)
        ' When ReportClosureErrors reports something about lambda arguments, the general failure
        ' message is skipped.
        If m Is Nothing AndAlso ReportClosureErrors(g.Methods, infos, g.TypeArguments) Then Return Nothing
        If m Is Nothing Then
            If ambiguous Then
                ReportError(e, "The call is ambiguous between the extension methods '" & g.Methods(0).Name & "' for the arguments")
            Else
                ReportError(e, "'" & N(receiver) & "' does not contain a definition for '" & g.Methods(0).Name & "' and the best extension method overload has some invalid arguments")
            End If
            Return Nothing
        End If
        ' Coerces the arguments and records the call under e.
        FinishExtensionCall(e, m, args, infos, expanded)
        Return m
    End Function

    ''' <summary>The extension method of the candidates the call is, its receiver (the first argument) converting to its first parameter by an identity, reference or boxing conversion.</summary>
    Private Function ResolveExtension(ByVal candidates As List(Of MethodSymbol), ByVal g As MethodGroup, ByVal infos As List(Of ArgumentInfo), ByRef expanded As Boolean, ByRef ambiguous As Boolean) As MethodSymbol
        ' The overload is chosen by the ordinary rules, with the receiver as the first argument;
        ' the receiver rule is applied afterwards, to the winner only.
        Dim m As MethodSymbol = _provider.ResolveOverload(candidates, infos, g.TypeArguments, expanded, ambiguous)
        Dim receiver As Type = ResultOf(g.Instance)
        ' If the best overload's first parameter needs another conversion, such as a numeric one,
        ' the call is rejected outright rather than trying the next overload. An int receiver does
        ' fit an object parameter by boxing.
        If m IsNot Nothing AndAlso Not (m.ParameterTypes(0) Is receiver OrElse CSharpProvider.ImplicitReference(receiver, m.ParameterTypes(0)) OrElse CSharpProvider.Boxing(receiver, m.ParameterTypes(0))) Then m = Nothing
        Return m
    End Function

    Private Sub FinishExtensionCall(ByVal e As InvocationExpression, ByVal m As MethodSymbol, ByVal args As List(Of IExpression), ByVal infos As List(Of ArgumentInfo), ByVal expanded As Boolean)
        ' The index also covers the receiver, so it is coerced to the first parameter; ref and out
        ' arguments keep their variables uncoerced.
        For i As Integer = 0 To args.Count - 1
            If infos(i).Mode = VariableProperty.None Then Coerce(args(i), CSharpProvider.ParameterType(m, i, expanded))
        Next
        ' Flags a call that binds in its expanded (params) form.
        If expanded Then _expandedCalls(e) = True
        ' Stores the full argument list, receiver first, keyed by the invocation.
        _extensionCalls(e) = args
    End Sub

    ''' <summary>Hook of BindMemberAccess: for "e.Name(...)" where e's type has methods Name, the extension methods Name in scope, tried when none of those applies.</summary>
    Private Sub NoteExtensionFallback(ByVal e As MemberAccess, ByVal instance As IExpression)
        ' Only invoked member accesses with a receiver that bound to instance methods get
        ' fallbacks.
        If instance Is Nothing OrElse e IsNot _invocationTarget OrElse Not TypeOf e.Symbol Is MethodGroup Then Return
        Dim candidates As List(Of MethodSymbol) = ExtensionCandidates(e.MemberName)
        ' Keyed by the group, which ResolveExtensionFallback receives back from ResolveCall.
        If candidates.Count > 0 Then _extensionFallbacks(DirectCast(e.Symbol, MethodGroup)) = candidates
    End Sub

    ''' <summary>
    ''' Hook of ResolveCall when no instance method of the group applies (C# 3.0: instance methods
    ''' first, then extension methods): the extension method the call is; Nothing when none applies.
    ''' </summary>
    Private Function ResolveExtensionFallback(ByVal g As MethodGroup, ByVal args As List(Of IExpression), ByVal infos As List(Of ArgumentInfo), ByVal at As IAst) As MethodSymbol
        Dim candidates As List(Of MethodSymbol) = Nothing
        ' No recorded fallback, or a call site that is not an invocation, leaves the failure with
        ' ResolveCall.
        If g Is Nothing OrElse Not TypeOf at Is InvocationExpression OrElse Not _extensionFallbacks.TryGetValue(g, candidates) Then Return Nothing
        ' Rebuilds the argument lists with the receiver prepended; the other arguments were
        ' already checked by the caller.
        Dim allArgs As New List(Of IExpression)(New IExpression() {g.Instance})
        allArgs.AddRange(args)
        Dim allInfos As New List(Of ArgumentInfo)(New ArgumentInfo() {New ArgumentInfo(ResultOf(g.Instance), VariableProperty.None, DirectCast(g.Instance, Expression))})
        allInfos.AddRange(infos)
        Dim expanded As Boolean, ambiguous As Boolean
        Dim m As MethodSymbol = ResolveExtension(candidates, g, allInfos, expanded, ambiguous)
        ' No error is reported here when no extension applies.
        If m Is Nothing Then Return Nothing
        ' From here on the group counts as an extension group.
        _extensionGroups.Add(g)
        FinishExtensionCall(DirectCast(at, InvocationExpression), m, allArgs, allInfos, expanded)
        Return m
    End Function
#End Region

#Region "Object and collection initializers"
    ''' <summary>Hook of BindAlloc: "new T(...) { ... }": the creation without the initializer, then the initializer on its type.</summary>
    Private Function BindInitializedAlloc(ByVal e As AllocExpression) As Boolean
        ' The inner creation has no initializer, so BindAlloc binds only the constructor call.
        Dim inner As New AllocExpression(e.Type, If(e.Arguments, New List(Of IExpression)), Nothing)
        ' Copying the source span makes errors from binding the inner creation point at the
        ' original expression.
        inner.FileName = e.FileName : inner.StartLine = e.StartLine : inner.StartColumn = e.StartColumn : inner.EndLine = e.EndLine : inner.EndColumn = e.EndColumn
        If Not BindAlloc(inner) Then Return False
        Dim t As Type = inner.ResultType
        If IsDelegateType(t) Then
            ReportError(e, "Object and collection initializer expressions may not be applied to a delegate creation expression")
            Return False
        End If
        e.ResultType = t
        e.Symbol = inner.Symbol
        ' The inner creation is kept for EmitInitializedAlloc, which emits it before the
        ' initializer.
        _info(e) = inner
        Return CheckAllocInitializer(e.Initializer, t)
    End Function

    Private Function CheckAllocInitializer(ByVal init As AllocInitializer, ByVal t As Type) As Boolean
        Dim ok As Boolean = True
        If init.MemberInitializers IsNot Nothing Then
            ' Names seen so far; a repeated name is reported and its member is still checked.
            Dim seen As New List(Of String)
            For Each mi As MemberInitializer In init.MemberInitializers
                If seen.Contains(mi.Name) Then ReportError(mi, "Duplicate initialization of member '" & mi.Name & "'")
                seen.Add(mi.Name)
                Dim member As MemberSymbol = Nothing
                ' The last instance field or parameterless property found wins; static members and
                ' indexers are passed over.
                For Each m As MemberSymbol In LookupMembers(t, mi.Name)
                    If (TypeOf m Is FieldSymbol OrElse (TypeOf m Is PropertySymbol AndAlso DirectCast(m, PropertySymbol).ParameterTypes.Length = 0)) AndAlso Not m.IsStatic Then member = m
                Next
                If member Is Nothing Then
                    ReportError(mi, "'" & N(t) & "' does not contain a definition for '" & mi.Name & "'")
                    ok = False
                    Continue For
                End If
                ' The member is kept for EmitAllocInitializer.
                _info(mi) = member
                Dim mt As Type = If(TypeOf member Is FieldSymbol, DirectCast(member, FieldSymbol).FieldType, DirectCast(member, PropertySymbol).PropertyType)
                If mi.Value IsNot Nothing Then
                    Dim f As FieldSymbol = TryCast(member, FieldSymbol)
                    ' readonly or const fields and properties without a setter cannot be assigned;
                    ' both get the same message.
                    If (f IsNot Nothing AndAlso (f.IsReadOnly OrElse f.IsConstant)) OrElse (TypeOf member Is PropertySymbol AndAlso DirectCast(member, PropertySymbol).Setter Is Nothing) Then
                        ReportError(mi, "Property or indexer '" & member.Name & "' cannot be assigned to -- it is read only")
                        ok = False
                    ElseIf Not Check(mi.Value) OrElse Not Coerce(mi.Value, mt) Then
                        ok = False
                    End If
                Else
                    ' "M = { ... }" initializes the member's existing object, so it needs a getter
                    ' and a reference type. AndAlso binds tighter than OrElse, so any value-type
                    ' member fails whatever its getter.
                    If TypeOf member Is PropertySymbol AndAlso DirectCast(member, PropertySymbol).Getter Is Nothing OrElse mt.IsValueType Then
                        ReportError(mi, "Cannot initialize the members of '" & member.Name & "' with an initializer here")
                        ok = False
                    Else
                        ' The nested check runs even after earlier failures, and its result is
                        ' folded into ok.
                        ok = CheckAllocInitializer(mi.Initializer, mt) AndAlso ok
                    End If
                End If
            Next
        ElseIf init.ElementInitializers IsNot Nothing Then
            ' A collection initializer needs a type that converts implicitly to IEnumerable.
            If Not CSharpProvider.ImplicitType(t, GetType(IEnumerable)) Then
                ReportError(init, "Cannot initialize type '" & N(t) & "' with a collection initializer because it does not implement 'System.Collections.IEnumerable'")
                Return False
            End If
            Dim adds As New List(Of MethodSymbol)
            ' All instance methods named Add are candidates. Each element is resolved as an
            ' ordinary call with its own arguments, so "{ { 1, "a" } }" calls Add(1, "a").
            For Each m As MemberSymbol In LookupMembers(t, "Add")
                If TypeOf m Is MethodSymbol AndAlso Not m.IsStatic Then adds.Add(DirectCast(m, MethodSymbol))
            Next
            For Each el As ElementInitializer In init.ElementInitializers
                Dim m As MethodSymbol = ResolveCall(adds, Nothing, el.Arguments, el, "Add", Nothing)
                If m Is Nothing Then ok = False Else _info(el) = m
            Next
        End If
        ' With neither list present, the initializer is empty and passes.
        Return ok
    End Function

    ''' <summary>Hook of EmitValue: the object, then each member set or Add call on it.</summary>
    Private Sub EmitInitializedAlloc(ByVal e As AllocExpression)
        ' Pushes the new object or value.
        EmitValue(DirectCast(_info(e), Expression), True)
        Dim t As Type = e.ResultType
        ' Value types and type parameters are kept in a local and reached by address, so member
        ' sets change that local; it is loaded once they are all done.
        If t.IsValueType OrElse t.IsGenericParameter Then
            Dim tmp As LocalBuilder = _il.DeclareLocal(ClrType(t))
            _il.Emit(OpCodes.Stloc, tmp)
            EmitAllocInitializer(e.Initializer, t, Sub() _il.Emit(OpCodes.Ldloca, tmp))
            _il.Emit(OpCodes.Ldloc, tmp)
        Else
            ' A reference stays on the stack; each member set or Add uses a duplicate, leaving the
            ' original as the result.
            EmitAllocInitializer(e.Initializer, t, Sub() _il.Emit(OpCodes.Dup))
        End If
    End Sub

    ''' <summary>Applies the initializer to the object that <paramref name="load"/> pushes (a reference, or a value type's address).</summary>
    Private Sub EmitAllocInitializer(ByVal init As AllocInitializer, ByVal t As Type, ByVal load As Action)
        ' Calls on a type parameter go through a constrained prefix on its address, calls on value
        ' types are direct, and all others use callvirt.
        Dim callOn As Action(Of MethodSymbol) = Sub(m As MethodSymbol)
                                                    If t.IsGenericParameter Then _il.Emit(OpCodes.Constrained, ClrType(t)) ' on the address of the T
                                                    _il.Emit(If(t.IsValueType AndAlso Not t.IsGenericParameter, OpCodes.Call, OpCodes.Callvirt), ClrMethod(m))
                                                End Sub
        If init.MemberInitializers IsNot Nothing Then
            For Each mi As MemberInitializer In init.MemberInitializers
                Dim member As MemberSymbol = DirectCast(_info(mi), MemberSymbol)
                ' One copy of the target per member, consumed by the store or the call.
                load()
                If t.IsGenericParameter AndAlso TypeOf member Is FieldSymbol Then ' a field of the class constraint: on the boxed T
                    ' Ldobj reads the T from its address, and Box turns it into a reference that
                    ' Stfld can use.
                    _il.Emit(OpCodes.Ldobj, ClrType(t))
                    _il.Emit(OpCodes.Box, ClrType(t))
                End If
                If mi.Value IsNot Nothing Then
                    EmitExpr(mi.Value)
                    If TypeOf member Is FieldSymbol Then
                        _il.Emit(OpCodes.Stfld, ClrField(DirectCast(member, FieldSymbol)))
                    Else
                        callOn(DirectCast(member, PropertySymbol).Setter)
                    End If
                Else
                    ' For a nested initializer the member's current value is read and held in a
                    ' local, which the recursive call loads for each of its own members.
                    Dim mt As Type
                    If TypeOf member Is FieldSymbol Then
                        mt = DirectCast(member, FieldSymbol).FieldType
                        _il.Emit(OpCodes.Ldfld, ClrField(DirectCast(member, FieldSymbol)))
                    Else
                        mt = DirectCast(member, PropertySymbol).PropertyType
                        callOn(DirectCast(member, PropertySymbol).Getter)
                    End If
                    Dim tmp As LocalBuilder = _il.DeclareLocal(ClrType(mt))
                    _il.Emit(OpCodes.Stloc, tmp)
                    EmitAllocInitializer(mi.Initializer, mt, Sub() _il.Emit(OpCodes.Ldloc, tmp))
                End If
            Next
        ElseIf init.ElementInitializers IsNot Nothing Then
            For Each el As ElementInitializer In init.ElementInitializers
                Dim m As MethodSymbol = DirectCast(_info(el), MethodSymbol)
                load()
                EmitArguments(m, el.Arguments, el)
                callOn(m)
                ' A value returned by Add is discarded to keep the stack balanced.
                If m.ReturnType IsNot GetType(Void) Then _il.Emit(OpCodes.Pop)
            Next
        End If
    End Sub
#End Region

#Region "Anonymous types"
    ''' <summary>Hook of Bind: "new { A = a, b.B }" is an instance of the anonymous type of that shape.</summary>
    Private Function BindAnonymousObject(ByVal e As AnonymousObjectCreationExpression) As Boolean
        Dim names As New List(Of String)
        Dim types As New List(Of Type)
        Dim ok As Boolean = True
        If e.Members IsNot Nothing Then
            For Each md As MemberDeclarator In e.Members
                Dim name As String = md.Name
                ' Without "Name =", a simple name or member access lends its own name, so "new {
                ' x, p.Y }" has members x and Y.
                If name Is Nothing AndAlso TypeOf md.Value Is SimpleName Then name = DirectCast(md.Value, SimpleName).Name
                If name Is Nothing AndAlso TypeOf md.Value Is MemberAccess Then name = DirectCast(md.Value, MemberAccess).MemberName
                If name Is Nothing Then
                    ReportError(md, "Invalid anonymous type member declarator. Anonymous type members must be declared with a member assignment, simple name or member access.")
                    ok = False
                    Continue For
                End If
                ' Duplicate names are reported but still added, so positions stay aligned.
                If names.Contains(name) Then
                    ReportError(md, "An anonymous type cannot have multiple properties with the same name")
                    ok = False
                End If
                names.Add(name)
                If Not Check(md.Value) Then
                    ok = False
                    ' Keeps types aligned with names; binding fails below anyway.
                    types.Add(Nothing)
                    Continue For
                End If
                Dim t As Type = ResultOf(md.Value)
                If t Is Nothing OrElse t Is GetType(Void) Then
                    ReportError(md, "Cannot assign " & If(t Is Nothing, "<null>", "void") & " to anonymous type property")
                    ok = False
                End If
                types.Add(t)
            Next
        End If
        ' Any error stops binding before a type is made.
        If Not ok Then Return False
        ' Types are shared by name list alone, so "new { A = 1 }" and "new { A = "s" }" use one
        ' definition, closed over int and over string.
        Dim a As AnonymousTypeInfo = AnonymousType(names)
        ' With no members there are no type parameters to close, so the definition itself is the
        ' type.
        e.ResultType = If(types.Count = 0, a.Type, MakeGenericType(a.Type, types.ToArray()))
        ' A closed type's constructor is looked up on it; the definition declares exactly one.
        e.Symbol = If(types.Count = 0, a.Constructor, LookupConstructors(e.ResultType)(0))
        Return True
    End Function

    ''' <summary>
    ''' The anonymous type of the member names (in order), made once per names: a generic class with a
    ''' type parameter per member, as other compilers make it, so that the same shape is one type.
    ''' </summary>
    Private Function AnonymousType(ByVal names As List(Of String)) As AnonymousTypeInfo
        ' A linear search over the ordered names; reuse keeps one definition per shape.
        For Each a As AnonymousTypeInfo In _anonymousTypes
            If a.Names.SequenceEqual(names) Then Return a
        Next
        Dim info As New AnonymousTypeInfo()
        ' Named in creation order, so the first is "<>f__AnonymousType0".
        Dim t As New SourceType("<>f__AnonymousType" & _anonymousTypes.Count, "", Nothing, TypeKind.Class)
        t.SetBaseType(GetType(Object))
        t.Modifiers.Add(MemberModifierCode.Sealed)
        Dim types As New List(Of Type)
        For i As Integer = 0 To names.Count - 1
            ' Parameter i stands for member i's type.
            types.Add(New GenericParameter("<" & names(i) & ">j__TPar", i, t))
        Next
        If types.Count > 0 Then t.GenericParameters = types.Cast(Of GenericParameter)().ToArray()
        info.Type = t
        info.Names.AddRange(names)
        info.Types.AddRange(types)
        Dim publicModifier As New List(Of MemberModifierCode)(New MemberModifierCode() {MemberModifierCode.Public})
        Dim overrideModifiers As New List(Of MemberModifierCode)(New MemberModifierCode() {MemberModifierCode.Public, MemberModifierCode.Override})
        For i As Integer = 0 To names.Count - 1
            ' Private read-only fields, written only by the constructor.
            Dim f As New FieldSymbol("<" & names(i) & ">i__Field", t, types(i), False, False, Nothing, Nothing, New List(Of MemberModifierCode)(New MemberModifierCode() {MemberModifierCode.Private, MemberModifierCode.ReadOnly}), Nothing)
            info.Fields.Add(f)
            t.Members.Add(f)
            ' Public get-only properties; EmitAnonymousTypeMember finds the field from the
            ' getter's name.
            Dim p As New PropertySymbol(names(i), t, types(i), Type.EmptyTypes, False, Nothing, Nothing, publicModifier)
            p.Getter = New MethodSymbol("get_" & names(i), t, False, Nothing, Nothing, publicModifier, types(i), Type.EmptyTypes, New VariableProperty() {}, New String() {}, False, False)
            t.Members.Add(p)
        Next
        ' One default mode per member; with zero members the upper bound is -1, giving an empty
        ' array.
        Dim modes(names.Count - 1) As VariableProperty
        info.Constructor = New MethodSymbol(".ctor", t, False, Nothing, Nothing, publicModifier, GetType(Void), types.ToArray(), modes, names.ToArray(), False, True)
        t.Members.Add(info.Constructor)
        ' Equals, GetHashCode and ToString override Object's methods and get their bodies from
        ' EmitAnonymousTypeMember.
        t.Members.Add(New MethodSymbol("Equals", t, False, Nothing, Nothing, overrideModifiers, GetType(Boolean), New Type() {GetType(Object)}, New VariableProperty() {VariableProperty.None}, New String() {"value"}, False, False))
        t.Members.Add(New MethodSymbol("GetHashCode", t, False, Nothing, Nothing, overrideModifiers, GetType(Integer), Type.EmptyTypes, New VariableProperty() {}, New String() {}, False, False))
        t.Members.Add(New MethodSymbol("ToString", t, False, Nothing, Nothing, overrideModifiers, GetType(String), Type.EmptyTypes, New VariableProperty() {}, New String() {}, False, False))
        _anonymousTypes.Add(info)
        _generatedTypes.Add(t)
        Return info
    End Function

    ''' <summary>Hook of EmitValue: the values in order, then the anonymous type's constructor.</summary>
    Private Sub EmitAnonymousObject(ByVal e As AnonymousObjectCreationExpression)
        ' Values are pushed in declaration order, which is the constructor's parameter order.
        If e.Members IsNot Nothing Then
            For Each md As MemberDeclarator In e.Members
                EmitExpr(md.Value)
            Next
        End If
        ' Symbol is the constructor chosen by BindAnonymousObject.
        _il.Emit(OpCodes.Newobj, ClrMethod(DirectCast(e.Symbol, MethodSymbol)))
    End Sub

    ''' <summary>The bodies of an anonymous type's members: constructor, getters, Equals, GetHashCode and ToString ("{ A = 1, B = x }").</summary>
    Private Function EmitAnonymousTypeMember(ByVal t As SourceType, ByVal m As MethodSymbol) As Boolean
        ' Finds the info whose type is t; returning False for any other type leaves its members to
        ' the caller.
        Dim info As AnonymousTypeInfo = Nothing
        For Each a As AnonymousTypeInfo In _anonymousTypes
            If a.Type Is t Then info = a
        Next
        If info Is Nothing Then Return False
        ' Constructors and methods have different builder types.
        Dim il As ILGenerator = If(TypeOf m.Builder Is ConstructorBuilder, DirectCast(m.Builder, ConstructorBuilder).GetILGenerator(), DirectCast(m.Builder, MethodBuilder).GetILGenerator())
        Dim fields As New List(Of FieldInfo)
        For Each f As FieldSymbol In info.Fields
            fields.Add(ClrField(f))
        Next
        ' Pushes field i of the given reference as an object. Value types and type parameters are
        ' boxed so that Object's methods and Concat can take them.
        Dim loadField As Action(Of Integer, OpCode) = Sub(i As Integer, self As OpCode)
                                                           il.Emit(self)
                                                           il.Emit(OpCodes.Ldfld, fields(i))
                                                           If info.Types(i).IsValueType OrElse info.Types(i).IsGenericParameter Then il.Emit(OpCodes.Box, ClrType(info.Types(i)))
                                                       End Sub
        ' Calls Object's constructor, then stores argument i+1 (argument 0 is this) in field i.
        If m.IsConstructor Then
            il.Emit(OpCodes.Ldarg_0)
            il.Emit(OpCodes.Call, GetType(Object).GetConstructor(Type.EmptyTypes))
            For i As Integer = 0 To fields.Count - 1
                il.Emit(OpCodes.Ldarg_0)
                il.Emit(OpCodes.Ldarg, CShort(i + 1))
                il.Emit(OpCodes.Stfld, fields(i))
            Next
        ElseIf m.Name.StartsWith("get_") Then
            il.Emit(OpCodes.Ldarg_0)
            ' The getter's name minus "get_" is the member name, and its index picks the field;
            ' there is no boxing, since the getter returns the field's own type.
            il.Emit(OpCodes.Ldfld, fields(info.Names.IndexOf(m.Name.Substring(4))))
        ElseIf m.Name = "Equals" Then
            ' other holds the argument cast to this type, or null.
            Dim other As LocalBuilder = il.DeclareLocal(ClrType(t))
            Dim no As Label = il.DefineLabel()
            il.Emit(OpCodes.Ldarg_1)
            il.Emit(OpCodes.Isinst, ClrType(t))
            il.Emit(OpCodes.Stloc, other)
            il.Emit(OpCodes.Ldloc, other)
            ' Anything not of this type, null included, is unequal.
            il.Emit(OpCodes.Brfalse, no)
            For i As Integer = 0 To fields.Count - 1
                loadField(i, OpCodes.Ldarg_0)
                il.Emit(OpCodes.Ldloc, other)
                il.Emit(OpCodes.Ldfld, fields(i))
                If info.Types(i).IsValueType OrElse info.Types(i).IsGenericParameter Then il.Emit(OpCodes.Box, ClrType(info.Types(i)))
                ' The static Object.Equals compares the boxed pair and handles nulls; the first
                ' unequal pair jumps to the false result.
                il.Emit(OpCodes.Call, GetType(Object).GetMethod("Equals", New Type() {GetType(Object), GetType(Object)}))
                il.Emit(OpCodes.Brfalse, no)
            Next
            il.Emit(OpCodes.Ldc_I4_1)
            il.Emit(OpCodes.Ret)
            il.MarkLabel(no)
            il.Emit(OpCodes.Ldc_I4_0)
        ElseIf m.Name = "GetHashCode" Then
            ' Starts at 17, and for each field multiplies by the constant and adds the field's
            ' hash, or 0 for null. No fields gives 17, and one null field gives 17 times the
            ' constant. Mul wraps on overflow without an exception.
            il.Emit(OpCodes.Ldc_I4, 17)
            For i As Integer = 0 To fields.Count - 1
                Dim isNull As Label = il.DefineLabel()
                Dim [next] As Label = il.DefineLabel()
                il.Emit(OpCodes.Ldc_I4, -1521134295)
                il.Emit(OpCodes.Mul)
                loadField(i, OpCodes.Ldarg_0)
                ' Dup keeps the value for the call after the null test consumes one copy.
                il.Emit(OpCodes.Dup)
                il.Emit(OpCodes.Brfalse, isNull)
                il.Emit(OpCodes.Callvirt, GetType(Object).GetMethod("GetHashCode"))
                il.Emit(OpCodes.Br, [next])
                il.MarkLabel(isNull)
                il.Emit(OpCodes.Pop)
                il.Emit(OpCodes.Ldc_I4_0)
                il.MarkLabel([next])
                il.Emit(OpCodes.Add)
            Next
        Else
            ' Builds an object array of 2n+1 slots: name texts at even indexes, values at odd
            ' ones, and the closing text last. For A = 1, B = x the pieces "{ A = ", 1, ", B = ",
            ' x, " }" concatenate to "{ A = 1, B = x }".
            il.Emit(OpCodes.Ldc_I4, 2 * fields.Count + 1)
            il.Emit(OpCodes.Newarr, GetType(Object))
            For i As Integer = 0 To fields.Count - 1
                il.Emit(OpCodes.Dup)
                il.Emit(OpCodes.Ldc_I4, 2 * i)
                il.Emit(OpCodes.Ldstr, If(i = 0, "{ ", ", ") & info.Names(i) & " = ")
                il.Emit(OpCodes.Stelem_Ref)
                il.Emit(OpCodes.Dup)
                il.Emit(OpCodes.Ldc_I4, 2 * i + 1)
                loadField(i, OpCodes.Ldarg_0)
                il.Emit(OpCodes.Stelem_Ref)
            Next
            il.Emit(OpCodes.Dup)
            il.Emit(OpCodes.Ldc_I4, 2 * fields.Count)
            ' With no fields the array holds the single piece "{ }".
            il.Emit(OpCodes.Ldstr, If(fields.Count = 0, "{ }", " }"))
            il.Emit(OpCodes.Stelem_Ref)
            ' Concat(object[]) turns each element into a string and joins them.
            il.Emit(OpCodes.Call, GetType(String).GetMethod("Concat", New Type() {GetType(Object())}))
        End If
        il.Emit(OpCodes.Ret)
        Return True
    End Function
#End Region
End Class

End Namespace
