' Builds the compiler's declaration tables. It collects the top-level types of the imported
' assemblies and the namespaces they occupy, then walks each compilation unit to create a
' SourceType for each declared type, merging partial declarations. Base types are resolved in one
' pass over all source types, and members are declared in a later pass. Name lookup runs from
' ResolveType through BindScopeName into scope chains of type parameters, nested types, enclosing
' namespaces and using directives. Arrays and generic instances built from the compiler's own
' types are cached, so the same construction always yields the same object, and Substitute
' rebuilds member types of generic instances.
Imports System.Reflection
Imports Microsoft.Modeling.Languages.Namespaces
Imports Microsoft.Modeling.Languages.Types
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.CSharp.CSharpTypes

Namespace Modeling.Languages

' Declaration: the types and members the sources declare, and the names of types and namespaces.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' Holds only top-level imported types, keyed by CLR full name, which carries the backtick
    ''' arity for generics (for example "System.Collections.Generic.List`1"). LookupIn builds its
    ''' keys the same way. The dictionary is recreated on each DeclareAll.
    ''' </summary>
    Private _importedTypes As Dictionary(Of String, Type)
    ''' <summary>
    ''' Holds every namespace name and each of its dotted prefixes, with "" as the global namespace.
    ''' Entries are only ever added, so lookups can index it directly by the name of any namespace
    ''' that was declared or imported.
    ''' </summary>
    Private _namespaces As New Dictionary(Of String, NamespaceSymbol)
    ''' <summary>
    ''' Keyed by "Ns.Name" for top-level types and by the enclosing type's FullName plus "+" for
    ''' nested ones, with names passed through GenericName when there are type parameters. There is
    ''' one entry per type, however many partial declarations it has.
    ''' </summary>
    Private _sourceTypes As New Dictionary(Of String, SourceType)
    ''' <summary>
    ''' Cache of compiler-built array and generic types. Type comparisons here use reference
    ''' identity (SameTypes, "Is"), so two constructions of the same type must return the same
    ''' object.
    ''' </summary>
    Private _constructed As New List(Of ConstructedType)
    ''' <summary>
    ''' Attribute sections found at any declaration level outside a type body are gathered here.
    ''' </summary>
    Private _assemblyAttributes As New List(Of AttributeSection)

    ''' <summary>
    ''' The order of steps is required. All names must be registered before any base is resolved,
    ''' and bases must be set before members, because member types may name nested types inherited
    ''' from a base (LookupNestedType walks BaseType). Constraint checks run last, once every type
    ''' is complete.
    ''' </summary>
    Private Sub DeclareAll()
        ' A fresh table is made for each run. The global namespace is registered first, so
        ' _namespaces("") exists for scope-less lookups.
        _importedTypes = New Dictionary(Of String, Type)
        AddNamespace("")
        For Each a As Assembly In _clrImporter.Assemblies
            Dim types As Type()
            ' Reflection throws NotSupportedException from GetExportedTypes on dynamic assemblies.
            ' The fallback GetTypes also lists non-public types.
            Try
                types = a.GetExportedTypes()
            Catch ex As NotSupportedException
                types = a.GetTypes()
            End Try
            For Each t As Type In types
                ' Nested types are skipped here; LookupNestedType reaches them through
                ' GetNestedType. When two assemblies export the same full name, the first assembly
                ' in the importer's order wins.
                If t.DeclaringType Is Nothing AndAlso Not _importedTypes.ContainsKey(t.FullName) Then
                    _importedTypes.Add(t.FullName, t)
                    ' Types in the global namespace have a null Namespace, which AddNamespace maps
                    ' to "".
                    AddNamespace(t.Namespace)
                End If
            Next
        Next
        ' Each unit gets its own root scope: no parent, namespace "", and the unit's using
        ' directives. Units that are Nothing contribute nothing.
        For Each unit As CompilationUnit In _forest.CompUnits
            If unit Is Nothing Then Continue For
            Dim root As New Scope(Nothing, "", unit.Usings, Nothing)
            _unitOfScope(root) = unit
            DeclareTypes(unit.Declarations, root, "", Nothing)
        Next
        ' The loop runs over a copy, so it is not affected if the type list changes while bases
        ' are resolved.
        For Each t As SourceType In _context.Types.ToArray()
            ResolveBases(t)
        Next
        ' Members are declared only after every type's bases are known, including types declared
        ' later in the list.
        For Each t As SourceType In _context.Types.ToArray()
            DeclareMembers(t)
        Next
        RunPendingConstraintChecks()
    End Sub

    ''' <summary>
    ''' Registers a namespace and, recursively, each dotted prefix, and returns the symbol. For
    ''' example, "A.B.C" adds "A.B.C", then "A.B", then "A". Recursion happens only when the name is
    ''' new, so an existing parent ends it at once.
    ''' </summary>
    Private Function AddNamespace(ByVal name As String) As NamespaceSymbol
        If name Is Nothing Then name = ""
        Dim ns As NamespaceSymbol = Nothing
        If Not _namespaces.TryGetValue(name, ns) Then
            ns = New NamespaceSymbol(name)
            _namespaces.Add(name, ns)
            ' IndexOf > 0 means a name starting with a dot is not split.
            If name.IndexOf("."c) > 0 Then AddNamespace(name.Substring(0, name.LastIndexOf("."c)))
        End If
        Return ns
    End Function

    ''' <summary>A dotted name ("A.B.C") as written in a namespace declaration or a using directive.</summary>
    Private Shared Function DottedName(ByVal e As IScopeExpression) As String
        ' An expression that is not a ScopeExpression yields "". Otherwise the prefix chain is
        ' joined left to right, so Prefix(Prefix(A).B).C gives "A.B.C".
        Dim s As ScopeExpression = TryCast(e, ScopeExpression)
        If s Is Nothing Then Return ""
        If s.Prefix Is Nothing Then Return s.Name
        Return DottedName(s.Prefix) & "." & s.Name
    End Function

    ''' <summary>
    ''' Recursive walk that registers namespaces and creates type symbols only. The parameter ns is
    ''' the current namespace, and enclosing is the containing type for nested declarations. Type
    ''' bodies are passed back in here, and their fields, methods and other non-type members simply
    ''' match no branch; DeclareMembers handles them later.
    ''' </summary>
    Private Sub DeclareTypes(ByVal declarations As IEnumerable, ByVal scope As Scope, ByVal ns As String, ByVal enclosing As SourceType)
        If declarations Is Nothing Then Return
        For Each d As Object In declarations
            If TypeOf d Is NamespaceDeclaration Then
                Dim nd As NamespaceDeclaration = DirectCast(d, NamespaceDeclaration)
                ' Nested namespace names are made absolute. Inside namespace "X", a declaration
                ' "namespace Y.Z" gives "X.Y.Z".
                Dim full As String = If(ns = "", "", ns & ".") & DottedName(nd.Name)
                AddNamespace(full)
                ' The namespace body gets a child scope carrying its own usings. Its namespace is
                ' the full name, so lookups inside start there.
                If nd.Body IsNot Nothing Then DeclareTypes(nd.Body.Declarations, New Scope(scope, full, nd.Body.Usings, Nothing), full, Nothing)
            ElseIf TypeOf d Is AttributeSection Then
                _assemblyAttributes.Add(DirectCast(d, AttributeSection))
            ElseIf TypeOf d Is ModifiedDeclaration AndAlso TypeOf d Is ITypeDeclaration Then
                ' Only declarations that are both modified declarations and type declarations
                ' become types.
                DeclareType(DirectCast(d, ModifiedDeclaration), scope, ns, enclosing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pulls the name, kind, partial flag, type parameters and member list out of the concrete
    ''' declaration class. Enums and delegates are never partial and pass no members, so enum
    ''' members and delegate signatures are left to DeclareMembers.
    ''' </summary>
    Private Sub DeclareType(ByVal decl As ModifiedDeclaration, ByVal scope As Scope, ByVal ns As String, ByVal enclosing As SourceType)
        Dim name As ParseTokenReference
        Dim kind As TypeKind
        Dim isPartial As Boolean = False
        Dim typeParameters As IList = Nothing
        Dim members As IEnumerable = Nothing
        If TypeOf decl Is ClassDeclaration Then
            Dim c As ClassDeclaration = DirectCast(decl, ClassDeclaration)
            name = c.Name : kind = TypeKind.Class : isPartial = c.IsPartial : typeParameters = c.TypeParameters : members = c.Members
        ElseIf TypeOf decl Is StructDeclaration Then
            Dim c As StructDeclaration = DirectCast(decl, StructDeclaration)
            name = c.Name : kind = TypeKind.Struct : isPartial = c.IsPartial : typeParameters = c.TypeParameters : members = c.Members
        ElseIf TypeOf decl Is InterfaceDeclaration Then
            Dim c As InterfaceDeclaration = DirectCast(decl, InterfaceDeclaration)
            name = c.Name : kind = TypeKind.Interface : isPartial = c.IsPartial : typeParameters = c.TypeParameters
        ElseIf TypeOf decl Is EnumDeclaration Then
            name = DirectCast(decl, EnumDeclaration).Name : kind = TypeKind.Enum
        Else
            ' Any declaration that matches no earlier branch is treated as a delegate.
            name = DirectCast(decl, DelegateDeclaration).Name : kind = TypeKind.Delegate : typeParameters = DirectCast(decl, DelegateDeclaration).TypeParameters
        End If
        Dim text As String = name.GetTextString()
        ' The arity goes into the name, so "Foo" and "Foo<T>" get distinct keys and can coexist.
        If typeParameters IsNot Nothing Then text = GenericName(text, typeParameters.Count)
        Dim t As SourceType = Nothing
        ' Example: type Foo in namespace A.B has key "A.B.Foo". If Foo's FullName is "A.B.Foo", a
        ' nested Bar has key "A.B.Foo+Bar".
        Dim key As String = If(enclosing IsNot Nothing, enclosing.FullName & "+", If(ns = "", "", ns & ".")) & text
        If _sourceTypes.TryGetValue(key, t) Then
            ' A repeated key merges into the existing type only when this declaration is partial,
            ' the kinds match and the first declaration was also partial. Otherwise an error is
            ' reported, and this declaration and its nested types are dropped.
            If Not (isPartial AndAlso t.Kind = kind AndAlso IsPartialType(t)) Then
                ReportError(name, "The namespace or type '" & If(enclosing IsNot Nothing, MemberSymbol.TypeName(enclosing), ns) & "' already contains a definition for '" & text & "'")
                Return
            End If
        Else
            ' Nested types take the namespace of their enclosing type, not the namespace of the
            ' scope they are written in.
            t = New SourceType(text, If(enclosing Is Nothing, ns, enclosing.Namespace), enclosing, kind)
            _sourceTypes.Add(key, t)
            _context.Types.Add(t)
            If enclosing IsNot Nothing Then enclosing.NestedTypes.Add(t)
            ' Type parameters come from the first declaration only; later partial parts reuse
            ' them.
            DeclareTypeParameters(t, typeParameters, enclosing)
        End If
        ' Declarations and Scopes grow together, so index k in one matches index k in the other.
        ' ResolveBases and DeclareMembers rely on this pairing.
        Dim typeScope As New Scope(scope, Nothing, Nothing, t)
        t.Declarations.Add(decl)
        t.Scopes.Add(typeScope)
        ' Modifiers from every partial part are pooled on the one type.
        If decl.Modifiers IsNot Nothing Then t.Modifiers.AddRange(decl.Modifiers)
        ' Nested type declarations keep the namespace ns and get this type as their enclosing type
        ' and this declaration's scope as parent.
        If members IsNot Nothing Then DeclareTypes(members, typeScope, ns, t)
    End Sub

    ''' <summary>
    ''' Only the first declaration decides; enums and delegates always give False.
    ''' </summary>
    Private Shared Function IsPartialType(ByVal t As SourceType) As Boolean
        Dim c As ClassDeclaration = TryCast(t.Declarations(0), ClassDeclaration)
        If c IsNot Nothing Then Return c.IsPartial
        Dim s As StructDeclaration = TryCast(t.Declarations(0), StructDeclaration)
        If s IsNot Nothing Then Return s.IsPartial
        Dim i As InterfaceDeclaration = TryCast(t.Declarations(0), InterfaceDeclaration)
        Return i IsNot Nothing AndAlso i.IsPartial
    End Function

    ''' <summary>
    ''' Each kind gets its fixed base first. Enums and delegates stop there. Classes and structs
    ''' then go through the base lists, and interfaces only collect base interfaces.
    ''' </summary>
    Private Sub ResolveBases(ByVal t As SourceType)
        Select Case t.Kind
            Case TypeKind.Enum
                t.SetBaseType(GetType([Enum]))
                ' The enum's underlying type defaults to Integer and is kept on any error. The
                ' base is resolved in the scope outside the enum's own type scope.
                Dim e As EnumDeclaration = DirectCast(t.Declarations(0), EnumDeclaration)
                t.EnumUnderlyingType = GetType(Integer)
                If e.BaseType IsNot Nothing Then
                    Dim u As Type = ResolveType(e.BaseType, t.Scopes(0).Parent)
                    ' Char counts as integral for this check but is still rejected. An enum
                    ' declared with a char base reports the error and stays Integer-based.
                    If u IsNot Nothing AndAlso (Not CSharp.CSharpProvider.IsIntegral(u) OrElse u Is GetType(Char)) Then
                        ReportError(e.BaseType, "Type byte, sbyte, short, ushort, int, uint, long, or ulong expected")
                    ElseIf u IsNot Nothing Then
                        t.EnumUnderlyingType = u
                    End If
                End If
                Return
            Case TypeKind.Delegate
                t.SetBaseType(GetType(MulticastDelegate))
                Return
            Case TypeKind.Struct
                t.SetBaseType(GetType(ValueType))
            Case TypeKind.Class
                t.SetBaseType(GetType(Object))
        End Select
        ' Every partial declaration's base list is read, each resolved in BaseScope for that
        ' declaration index.
        For k As Integer = 0 To t.Declarations.Count - 1
            Dim bases As List(Of IScopeExpression) = Nothing
            If TypeOf t.Declarations(k) Is ClassDeclaration Then bases = DirectCast(t.Declarations(k), ClassDeclaration).BaseTypes
            If TypeOf t.Declarations(k) Is StructDeclaration Then bases = DirectCast(t.Declarations(k), StructDeclaration).BaseTypes
            If TypeOf t.Declarations(k) Is InterfaceDeclaration Then bases = DirectCast(t.Declarations(k), InterfaceDeclaration).BaseTypes
            If bases Is Nothing Then Continue For
            For i As Integer = 0 To bases.Count - 1
                ' An unresolved base has already reported its error and is skipped.
                Dim b As Type = ResolveType(bases(i), BaseScope(t, k))
                If b Is Nothing Then Continue For
                ' An interface listed in several partial parts is recorded once.
                If b.IsInterface Then
                    If Not t.Interfaces.Contains(b) Then t.Interfaces.Add(b)
                ElseIf i = 0 AndAlso t.Kind = TypeKind.Class Then
                    ' Sealed types, value types and the runtime's special base types are refused.
                    ' The base then stays Object.
                    If b.IsSealed OrElse b.IsValueType OrElse b Is GetType([Enum]) OrElse b Is GetType(ValueType) OrElse b Is GetType([Delegate]) OrElse b Is GetType(MulticastDelegate) Then
                        ReportError(bases(i), "'" & MemberSymbol.TypeName(t) & "' cannot derive from sealed or special type '" & MemberSymbol.TypeName(b) & "'")
                    ElseIf CSharp.CSharpProvider.DerivesFrom(b, t) Then
                        ReportError(bases(i), "Circular base class dependency involving '" & MemberSymbol.TypeName(b) & "' and '" & MemberSymbol.TypeName(t) & "'")
                    Else
                        t.SetBaseType(b)
                    End If
                Else
                    ReportError(bases(i), "Type '" & MemberSymbol.TypeName(b) & "' in interface list is not an interface")
                End If
            Next
        Next
    End Sub

#Region "Members"
    ''' <summary>Resolves a parameter list: types, ref/out modes, names; the params array comes last.</summary>
    Private Function DeclareParameters(ByVal sig As SignatureDeclaration, ByVal scope As Scope, ByRef types As Type(), ByRef modes As VariableProperty(), ByRef names As String(), ByRef hasParams As Boolean) As Boolean
        ' The outputs are the ByRef arrays. They are filled even on failure, with Nothing for
        ' unresolved types, and the Boolean result says whether all types resolved and all names
        ' were distinct. A null signature gives empty arrays and True.
        Dim ts As New List(Of Type), ms As New List(Of VariableProperty), ns As New List(Of String)
        Dim ok As Boolean = True
        hasParams = False
        If sig IsNot Nothing Then
            If sig.Parameters IsNot Nothing Then
                For Each p As FixedParameter In sig.Parameters
                    Dim t As Type = ResolveType(p.Type, scope)
                    If t Is Nothing Then ok = False
                    ' The extension-method "this" marker is recorded as a plain parameter mode;
                    ' DeclareExtension handles it separately.
                    ts.Add(t) : ms.Add(If(p.Modifier = VariableProperty.This, VariableProperty.None, p.Modifier)) : ns.Add(p.Name.GetTextString())
                Next
            End If
            ' The params array is appended after the fixed parameters and sets hasParams.
            If sig.ParameterArray IsNot Nothing Then
                Dim t As Type = ResolveType(sig.ParameterArray.Type, scope)
                If t Is Nothing Then ok = False
                ts.Add(t) : ms.Add(VariableProperty.None) : ns.Add(sig.ParameterArray.Name.GetTextString())
                hasParams = True
            End If
        End If
        For i As Integer = 0 To ns.Count - 1
            ' IndexOf finds the first occurrence, so only repeats are flagged. For (int a, string
            ' a), index 1 finds "a" at 0 and reports once; three copies report twice.
            If ns.IndexOf(ns(i)) <> i Then
                ReportError(sig, "The parameter name '" & ns(i) & "' is a duplicate")
                ok = False
            End If
        Next
        ' Arrays are returned in declaration order, as the parameters were written.
        types = ts.ToArray() : modes = ms.ToArray() : names = ns.ToArray()
        Return ok
    End Function

    Private Function NewMethod(ByVal name As String, ByVal t As SourceType, ByVal decl As Ast, ByVal modifiers As List(Of MemberModifierCode), ByVal returnType As Type, ByVal sig As SignatureDeclaration, ByVal scope As Scope, ByVal isConstructor As Boolean, ByVal extraType As Type, ByVal extraName As String) As MethodSymbol
        Dim types As Type() = Nothing, modes As VariableProperty() = Nothing, names As String() = Nothing, hasParams As Boolean
        ' Returns Nothing when a parameter or the return type did not resolve. Every caller must
        ' check for Nothing before using the result.
        If Not DeclareParameters(sig, scope, types, modes, names, hasParams) OrElse returnType Is Nothing Then Return Nothing
        If extraType IsNot Nothing Then
            ' extraType becomes one more trailing parameter, which is how a setter gets "value".
            ' For indexer this[int i] of string, set_Item gets (int i, string value).
            ReDim Preserve types(types.Length), modes(modes.Length), names(names.Length)
            types(types.Length - 1) = extraType : modes(modes.Length - 1) = VariableProperty.None : names(names.Length - 1) = extraName
        End If
        ' Staticness comes only from the explicit modifier list. Callers such as accessors pass
        ' the property's list.
        Dim isStatic As Boolean = HasModifier(modifiers, MemberModifierCode.Static)
        Return New MethodSymbol(name, t, isStatic, decl, Nothing, modifiers, returnType, types, modes, names, hasParams, isConstructor)
    End Function

    ''' <summary>
    ''' A null modifier list counts as having no modifiers.
    ''' </summary>
    Private Shared Function HasModifier(ByVal modifiers As List(Of MemberModifierCode), ByVal m As MemberModifierCode) As Boolean
        Return modifiers IsNot Nothing AndAlso modifiers.Contains(m)
    End Function

    ''' <summary>
    ''' Always returns a new list: the given modifiers first, then each extra not already present.
    ''' The caller's list is never altered, so interface and accessor defaults don't leak back into
    ''' the declaration.
    ''' </summary>
    Private Shared Function WithModifiers(ByVal modifiers As List(Of MemberModifierCode), ByVal ParamArray extra As MemberModifierCode()) As List(Of MemberModifierCode)
        Dim result As New List(Of MemberModifierCode)
        If modifiers IsNot Nothing Then result.AddRange(modifiers)
        For Each m As MemberModifierCode In extra
            If Not result.Contains(m) Then result.Add(m)
        Next
        Return result
    End Function

    ''' <summary>Adds a member; a second member of the same name is an error unless both are methods of different signatures.</summary>
    Private Sub AddMember(ByVal t As SourceType, ByVal m As MemberSymbol, ByVal at As IAst)
        ' A Nothing member (from a failed NewMethod) is ignored. An error here drops the member,
        ' so t.Members never holds a conflicting pair.
        If m Is Nothing Then Return
        Dim isAccessorName As Boolean = False
        ' Constructors are exempt from the rule that a member may not share its type's name.
        If m.Name = t.Name AndAlso Not (TypeOf m Is MethodSymbol AndAlso DirectCast(m, MethodSymbol).IsConstructor) Then
            ReportError(at, "'" & m.Name & "': member names cannot be the same as their enclosing type")
            Return
        End If
        ' Same-named members conflict unless both are methods with different parameters, or the
        ' new one is an indexer whose parameter types differ. A method and a field of one name
        ' always conflict.
        For Each other As MemberSymbol In t.Members
            If other.Name <> m.Name Then Continue For
            Dim mm As MethodSymbol = TryCast(m, MethodSymbol)
            Dim om As MethodSymbol = TryCast(other, MethodSymbol)
            Dim mp As PropertySymbol = TryCast(m, PropertySymbol)
            Dim op As PropertySymbol = TryCast(other, PropertySymbol)
            If mm IsNot Nothing AndAlso om IsNot Nothing Then
                If Not mm.SameParameters(om) Then Continue For
            ElseIf mp IsNot Nothing AndAlso op IsNot Nothing AndAlso mp.ParameterTypes.Length > 0 Then
                If Not SameTypes(mp.ParameterTypes, op.ParameterTypes) Then Continue For
            End If
            ' Indexers are named "this" in the message, and method conflicts add the phrase about
            ' parameter types.
            ReportError(at, "The type '" & MemberSymbol.TypeName(t) & "' already contains a definition for '" & If(mp IsNot Nothing AndAlso mp.ParameterTypes.Length > 0, "this", m.Name) & "'" & If(mm IsNot Nothing, " with the same parameter types", ""))
            Return
        Next
        ' A member may not share a name with a nested type of the same type.
        For Each n As SourceType In t.NestedTypes
            If n.Name = m.Name Then
                ReportError(at, "The type '" & MemberSymbol.TypeName(t) & "' already contains a definition for '" & m.Name & "'")
                Return
            End If
        Next
        t.Members.Add(m)
    End Sub

    ''' <summary>
    ''' Compares by reference at each position, which works because constructed types are cached in
    ''' _constructed.
    ''' </summary>
    Private Shared Function SameTypes(ByVal a As Type(), ByVal b As Type()) As Boolean
        If a.Length <> b.Length Then Return False
        For i As Integer = 0 To a.Length - 1
            If a(i) IsNot b(i) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Declares the members of every partial part, each in its own scope. Afterwards, a class with
    ''' no instance constructor gets a default one.
    ''' </summary>
    Private Sub DeclareMembers(ByVal t As SourceType)
        Dim hasInstanceConstructor As Boolean = False
        ' Type-parameter constraints are resolved before any member signature can use them.
        ResolveTypeConstraints(t)
        For k As Integer = 0 To t.Declarations.Count - 1
            Dim scope As Scope = t.Scopes(k)
            Dim decl As ModifiedDeclaration = t.Declarations(k)
            ' Each enum member becomes a field of the enum's own type, flagged like const fields
            ' and public.
            If t.Kind = TypeKind.Enum Then
                Dim e As EnumDeclaration = DirectCast(decl, EnumDeclaration)
                If e.Members Is Nothing Then Continue For
                Dim previous As FieldSymbol = Nothing
                For Each m As EnumMemberDeclaration In e.Members
                    Dim f As New FieldSymbol(m.Name.GetTextString(), t, t, True, True, m, Nothing, WithModifiers(Nothing, MemberModifierCode.Public), m.Value)
                    ' Each member's predecessor in the same declaration is recorded, and the first
                    ' gets Nothing.
                    _previousEnumMember(f) = previous
                    AddMember(t, f, m)
                    _memberScopes(f) = scope
                    previous = f
                Next
                Continue For
            End If
            If t.Kind = TypeKind.Delegate Then
                Dim d As DelegateDeclaration = DirectCast(decl, DelegateDeclaration)
                ' Every delegate gets the (object, IntPtr) constructor. It is added directly,
                ' skipping AddMember's checks.
                Dim ctor As New MethodSymbol(".ctor", t, False, Nothing, Nothing, WithModifiers(Nothing, MemberModifierCode.Public), GetType(Void), New Type() {GetType(Object), GetType(IntPtr)}, New VariableProperty() {VariableProperty.None, VariableProperty.None}, New String() {"object", "method"}, False, True)
                t.Members.Add(ctor)
                ' Invoke is public virtual; its return and parameter types are resolved in the
                ' delegate's base scope.
                AddMember(t, NewMethod("Invoke", t, Nothing, WithModifiers(Nothing, MemberModifierCode.Public, MemberModifierCode.Virtual), ResolveType(d.ReturnType, BaseScope(t, k)), d.Parameters, BaseScope(t, k), False, Nothing, Nothing), d)
                Continue For
            End If
            Dim members As IEnumerable = Nothing
            If TypeOf decl Is ClassDeclaration Then members = DirectCast(decl, ClassDeclaration).Members
            If TypeOf decl Is StructDeclaration Then members = DirectCast(decl, StructDeclaration).Members
            If TypeOf decl Is InterfaceDeclaration Then members = DirectCast(decl, InterfaceDeclaration).Members
            If members Is Nothing Then Continue For
            For Each member As Object In members
                ' The member count before the call lets the loop below find every symbol this one
                ' declaration added. One declaration can add several, such as a field with several
                ' declarators.
                Dim before As Integer = t.Members.Count
                ' Only instance constructors suppress the default constructor; a static
                ' constructor does not.
                If TypeOf member Is ConstructorDeclaration AndAlso Not HasModifier(DirectCast(member, ConstructorDeclaration).Modifiers, MemberModifierCode.Static) Then hasInstanceConstructor = True
                If t.Kind = TypeKind.Interface Then
                    DeclareInterfaceMember(t, member, scope)
                Else
                    DeclareMember(t, member, scope)
                End If
                For i As Integer = before To t.Members.Count - 1
                    ' Existing scope entries are kept; only members without one are given this
                    ' declaration's scope.
                    If Not _memberScopes.ContainsKey(t.Members(i)) Then _memberScopes(t.Members(i)) = scope
                Next
            Next
        Next
        ' The default constructor is protected for abstract classes and public otherwise. Static
        ' classes and structs never get one here.
        If t.Kind = TypeKind.Class AndAlso Not hasInstanceConstructor AndAlso Not t.HasModifier(MemberModifierCode.Static) Then
            Dim access As MemberModifierCode = If(t.HasModifier(MemberModifierCode.Abstract), MemberModifierCode.Protected, MemberModifierCode.Public)
            t.Members.Add(New MethodSymbol(".ctor", t, False, Nothing, Nothing, WithModifiers(Nothing, access), GetType(Void), Type.EmptyTypes, New VariableProperty() {}, New String() {}, False, True))
        End If
    End Sub

    ''' <summary>
    ''' Maps each enum field to the field declared just before it in the same enum declaration.
    ''' </summary>
    Private _previousEnumMember As New Dictionary(Of FieldSymbol, FieldSymbol)

    ''' <summary>
    ''' Turns one member declaration into symbols and adds them to t. Operators, explicit interface
    ''' implementations, indexers and event accessors go to their own helpers.
    ''' </summary>
    Private Sub DeclareMember(ByVal t As SourceType, ByVal member As Object, ByVal scope As Scope)
        Dim isStaticClass As Boolean = t.HasModifier(MemberModifierCode.Static)
        If TypeOf member Is FieldDeclaration Then
            Dim f As FieldDeclaration = DirectCast(member, FieldDeclaration)
            ' When the field type does not resolve, the whole declaration is skipped; ResolveType
            ' has already reported.
            If f.Declarators Is Nothing Then Return
            Dim ft As Type = ResolveType(f.Type, scope)
            If ft Is Nothing Then Return
            ' The error is reported once per declaration, and the fields are still declared.
            If isStaticClass AndAlso Not HasModifier(f.Modifiers, MemberModifierCode.Static) Then ReportError(f, "'" & MemberSymbol.TypeName(t) & "': cannot declare instance members in a static class")
            For Each v As VariableDeclarator In f.Declarators
                ' A struct instance field with an initializer reports an error but is still added.
                If t.Kind = TypeKind.Struct AndAlso v.Initializer IsNot Nothing AndAlso Not HasModifier(f.Modifiers, MemberModifierCode.Static) Then ReportError(v, "'" & v.Name.GetTextString() & "': cannot have instance field initializers in structs")
                AddMember(t, New FieldSymbol(v.Name.GetTextString(), t, ft, HasModifier(f.Modifiers, MemberModifierCode.Static), False, v, Nothing, f.Modifiers, v.Initializer), v)
            Next
        ElseIf TypeOf member Is ConstantDeclaration Then
            Dim c As ConstantDeclaration = DirectCast(member, ConstantDeclaration)
            Dim ct As Type = ResolveType(c.Type, scope)
            If ct Is Nothing Then Return
            For Each v As ConstantDeclarator In c.Declarators
                ' Constants are always static, constant fields whatever their modifiers.
                AddMember(t, New FieldSymbol(v.Name.GetTextString(), t, ct, True, True, v, Nothing, c.Modifiers, v.Value), v)
            Next
        ElseIf TypeOf member Is MethodDeclaration Then
            Dim d As MethodDeclaration = DirectCast(member, MethodDeclaration)
            Dim h As MethodHeader = d.Header
            ' Operator declarations share the method syntax but are declared separately.
            If h.Operator <> PrimitiveOperator.None Then
                DeclareOperator(t, d, scope)
                Return
            End If
            Dim typeParameters As GenericParameter() = Nothing
            ' The method's own type parameters get a child scope, so a return type such as T in T
            ' M<T>() resolves.
            Dim methodScope As Scope = DeclareMethodTypeParameters(h.TypeParameters, scope, typeParameters)
            Dim m As MethodSymbol = NewMethod(h.Name.Name, t, d, h.Modifiers, ResolveType(h.ReturnType, methodScope), h.Parameters, methodScope, False, Nothing, Nothing)
            If m Is Nothing Then Return
            FinishGenericMethod(m, typeParameters, h.Constraints, methodScope)
            ' Explicit implementations (I.M) leave here before the body, extension and modifier
            ' checks, and are not added under the simple name.
            If h.Name.Prefix IsNot Nothing Then
                DeclareExplicitMethod(t, m, d, h.Name.Prefix, scope)
                Return
            End If
            m.Body = d.Body
            ' Extension handling runs before CheckModifiers and before AddMember, which may reject
            ' the method.
            DeclareExtension(t, m, h.Parameters, d)
            CheckModifiers(t, m, d, d.Body IsNot Nothing)
            AddMember(t, m, h.Name)
        ElseIf TypeOf member Is ConstructorDeclaration Then
            Dim c As ConstructorDeclaration = DirectCast(member, ConstructorDeclaration)
            Dim isStatic As Boolean = HasModifier(c.Modifiers, MemberModifierCode.Static)
            ' A constructor-shaped declaration whose name is not the type's is really a method
            ' written without a return type.
            If c.Declarator.Name.GetTextString() <> PlainName(t) Then
                ReportError(c, "Method must have a return type")
                Return
            End If
            ' AndAlso binds tighter than OrElse. A constructor counts as parameterless when it has
            ' no parameter list, or when the list has neither fixed parameters nor a params array.
            If t.Kind = TypeKind.Struct AndAlso Not isStatic AndAlso (c.Declarator.Parameters Is Nothing OrElse c.Declarator.Parameters.Parameters Is Nothing AndAlso c.Declarator.Parameters.ParameterArray Is Nothing) Then
                ReportError(c, "Structs cannot contain explicit parameterless constructors")
                Return
            End If
            ' Static constructors are named ".cctor" and instance constructors ".ctor". Return
            ' type Void keeps NewMethod from returning Nothing for the return type.
            Dim m As MethodSymbol = NewMethod(If(isStatic, ".cctor", ".ctor"), t, c, c.Modifiers, GetType(Void), c.Declarator.Parameters, scope, True, Nothing, Nothing)
            If m Is Nothing Then Return
            m.Body = c.Body
            AddMember(t, m, c)
        ElseIf TypeOf member Is PropertyDeclaration Then
            Dim p As PropertyDeclaration = DirectCast(member, PropertyDeclaration)
            ' An interface-qualified name marks an explicit implementation.
            If p.Name.Prefix IsNot Nothing Then
                DeclareExplicitProperty(t, p, p.Name.Prefix, p.Name.Name, p.Type, Nothing, p.Accessors, scope)
                Return
            End If
            DeclareProperty(t, p, p.Name.Name, p.Type, Nothing, p.Modifiers, p.Accessors, scope)
        ElseIf TypeOf member Is IndexerDeclaration Then
            Dim p As IndexerDeclaration = DirectCast(member, IndexerDeclaration)
            ' Indexers are always named "Item", with their parameters carried as property
            ' parameter types.
            If p.Declarator.InterfaceType IsNot Nothing Then
                DeclareExplicitProperty(t, p, p.Declarator.InterfaceType, "Item", p.Declarator.Type, p.Declarator.Parameters, p.Accessors, scope)
                Return
            End If
            DeclareProperty(t, p, "Item", p.Declarator.Type, p.Declarator.Parameters, p.Modifiers, p.Accessors, scope)
        ElseIf TypeOf member Is EventDeclaration Then
            Dim e As EventDeclaration = DirectCast(member, EventDeclaration)
            ' Events with accessor blocks use their own path. A declaration with neither accessors
            ' nor declarators adds nothing.
            If e.Accessors IsNot Nothing OrElse e.Declarators Is Nothing Then
                If e.Accessors IsNot Nothing Then DeclareEventWithAccessors(t, e, scope)
                Return
            End If
            Dim et As Type = ResolveType(e.Type, scope)
            If et Is Nothing Then Return
            ' The delegate must derive directly from MulticastDelegate. Source delegates already
            ' have that base because ResolveBases ran first. EventHandler passes; object fails.
            If et.BaseType IsNot GetType(MulticastDelegate) Then
                ReportError(e.Type, "'" & MemberSymbol.TypeName(et) & "': event must be of a delegate type")
                Return
            End If
            ' Each declarator becomes its own event sharing the type and modifiers.
            For Each v As VariableDeclarator In e.Declarators
                DeclareEvent(t, v, v.Name.GetTextString(), et, e.Modifiers, v.Initializer, False)
            Next
        End If
    End Sub

    ''' <summary>A field-like event (or an interface event when <paramref name="isAbstract"/>): its add and remove methods and, in a class, its delegate field.</summary>
    Private Sub DeclareEvent(ByVal t As SourceType, ByVal at As Ast, ByVal name As String, ByVal et As Type, ByVal modifiers As List(Of MemberModifierCode), ByVal initializer As IExpression, ByVal isAbstract As Boolean)
        ' Only the event goes into t.Members; its accessors and field are reached through the
        ' event symbol.
        Dim ev As New EventSymbol(name, t, et, HasModifier(modifiers, MemberModifierCode.Static), at, Nothing, modifiers)
        ' Interface events get public abstract accessors; class events reuse the event's modifiers
        ' as they are.
        Dim accessorModifiers As List(Of MemberModifierCode) = If(isAbstract, WithModifiers(modifiers, MemberModifierCode.Public, MemberModifierCode.Abstract), modifiers)
        For Each kind As String In New String() {"add_", "remove_"}
            Dim m As New MethodSymbol(kind & name, t, ev.IsStatic, Nothing, Nothing, accessorModifiers, GetType(Void), New Type() {et}, New VariableProperty() {VariableProperty.None}, New String() {"value"}, False, False)
            If kind = "add_" Then ev.Adder = m Else ev.Remover = m
        Next
        ' The backing field has the event's name and is private, and static when the event is. No
        ' other event modifier carries over.
        If Not isAbstract Then ev.Field = New FieldSymbol(name, t, et, ev.IsStatic, False, at, Nothing, WithModifiers(If(ev.IsStatic, New List(Of MemberModifierCode)(New MemberModifierCode() {MemberModifierCode.Static}), Nothing), MemberModifierCode.Private), initializer)
        AddMember(t, ev, at)
    End Sub

    Private Sub DeclareProperty(ByVal t As SourceType, ByVal decl As Ast, ByVal name As String, ByVal type As IScopeExpression, ByVal parameters As SignatureDeclaration, ByVal modifiers As List(Of MemberModifierCode), ByVal accessors As IList, ByVal scope As Scope)
        ' The property type and parameters are resolved first. If either fails, nothing is
        ' declared and no further error is given.
        Dim pt As Type = ResolveType(type, scope)
        Dim types As Type() = Nothing, modes As VariableProperty() = Nothing, names As String() = Nothing, hasParams As Boolean
        If pt Is Nothing OrElse Not DeclareParameters(parameters, scope, types, modes, names, hasParams) Then Return
        Dim p As New PropertySymbol(name, t, pt, types, HasModifier(modifiers, MemberModifierCode.Static), decl, Nothing, modifiers)
        ' Whether the property is automatic is decided once, before the accessors, so an accessor
        ' without a body is accepted when it is.
        Dim automatic As Boolean = IsAutomaticProperty(t, accessors, modifiers, types)
        If accessors IsNot Nothing Then
            For Each a As Object In accessors
                Dim kind As AccessorType
                Dim body As Statements.Block = Nothing
                Dim accessorModifiers As List(Of MemberModifierCode) = modifiers
                If TypeOf a Is AccessorDeclaration Then
                    Dim ad As AccessorDeclaration = DirectCast(a, AccessorDeclaration)
                    kind = ad.Kind : body = ad.Body
                    ' An access modifier on the accessor replaces the property's access. The other
                    ' modifiers are kept.
                    If ad.Modifiers IsNot Nothing AndAlso ad.Modifiers.Count > 0 Then accessorModifiers = RestrictedAccessorModifiers(t, decl, name, modifiers, ad, accessors)
                Else
                    kind = DirectCast(a, InterfaceAccessor).Kind
                    ' Interface accessors are always public abstract.
                    accessorModifiers = WithModifiers(modifiers, MemberModifierCode.Public, MemberModifierCode.Abstract)
                End If
                ' The getter returns the property type and takes the index parameters; the setter
                ' returns Void and takes them plus "value". For string this[int i] this gives
                ' get_Item(int) : string and set_Item(int, string).
                Dim m As MethodSymbol = NewMethod(If(kind = AccessorType.Get, "get_", "set_") & name, t, DirectCast(a, Ast), accessorModifiers, If(kind = AccessorType.Get, pt, GetType(Void)), parameters, scope, False, If(kind = AccessorType.Get, Nothing, pt), "value")
                ' If one accessor fails to resolve, the whole property is abandoned and never
                ' added.
                If m Is Nothing Then Return
                m.Body = body
                ' Interface accessors skip CheckModifiers; their bodies and abstractness are fixed
                ' by the interface rules.
                If TypeOf a Is AccessorDeclaration Then CheckModifiers(t, m, DirectCast(a, Ast), body IsNot Nothing OrElse automatic)
                If kind = AccessorType.Get Then p.Getter = m Else p.Setter = m
            Next
        End If
        ' The automatic property is set up only after both accessors exist.
        If automatic Then DeclareAutomaticProperty(t, p)
        AddMember(t, p, decl)
    End Sub

    ''' <summary>Access levels, from the least accessible: private, protected and internal, protected internal, public.</summary>
    Private Shared Function AccessRank(ByVal modifiers As List(Of MemberModifierCode)) As Integer
        ' Example: "internal" ranks 1 and "public" 3, so an internal setter on a public property
        ' passes the check below. A member with no access modifier ranks 0.
        If HasModifier(modifiers, MemberModifierCode.Public) Then Return 3
        If HasModifier(modifiers, MemberModifierCode.Protected) AndAlso HasModifier(modifiers, MemberModifierCode.Internal) Then Return 2
        If HasModifier(modifiers, MemberModifierCode.Protected) OrElse HasModifier(modifiers, MemberModifierCode.Internal) Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' The modifiers of an accessor with an access modifier of its own ("private set"): the property's,
    ''' with that access instead. It must be more restrictive than the property's, and only one accessor
    ''' of a property with both may have one.
    ''' </summary>
    Private Function RestrictedAccessorModifiers(ByVal t As SourceType, ByVal decl As Ast, ByVal name As String, ByVal modifiers As List(Of MemberModifierCode), ByVal ad As AccessorDeclaration, ByVal accessors As IList) As List(Of MemberModifierCode)
        ' The property's own access modifiers are removed and all its other modifiers (static,
        ' virtual and so on) are kept.
        Dim result As New List(Of MemberModifierCode)
        For Each m As MemberModifierCode In If(modifiers, New List(Of MemberModifierCode))
            If m <> MemberModifierCode.Public AndAlso m <> MemberModifierCode.Protected AndAlso m <> MemberModifierCode.Internal AndAlso m <> MemberModifierCode.Private Then result.Add(m)
        Next
        ' The accessor's own modifiers replace the removed access modifiers.
        result.AddRange(ad.Modifiers)
        Dim what As String = MemberSymbol.TypeName(t) & "." & If(name = "Item", "this", name) & "." & If(ad.Kind = AccessorType.Get, "get", "set")
        ' Counts the accessors of this property that carry modifiers, to detect when both have
        ' them.
        Dim withModifier As Integer = 0
        For Each a As Object In accessors
            If TypeOf a Is AccessorDeclaration AndAlso DirectCast(a, AccessorDeclaration).Modifiers IsNot Nothing AndAlso DirectCast(a, AccessorDeclaration).Modifiers.Count > 0 Then withModifier += 1
        Next
        ' Fewer than two accessors means the property lacks a get or a set.
        If accessors.Count < 2 Then
            ReportError(ad, "'" & what & "': accessibility modifiers on accessors may only be used if the property or indexer has both a get and a set accessor")
        ElseIf withModifier > 1 Then
            ' When both accessors carry modifiers, the error is reported once, while the second
            ' accessor is handled, and at the property rather than the accessor.
            If ad Is accessors(1) Then ReportError(decl, "Cannot specify accessibility modifiers for both accessors of the property or indexer '" & MemberSymbol.TypeName(t) & "." & If(name = "Item", "this", name) & "'")
        ElseIf AccessRank(result) >= AccessRank(modifiers) Then
            ReportError(ad, "The accessibility modifier of the '" & what & "' accessor must be more restrictive than the property or indexer '" & MemberSymbol.TypeName(t) & "." & If(name = "Item", "this", name) & "'")
        End If
        Return result
    End Function

    ''' <summary>Checks abstract, virtual, override, static and the body of a method or accessor of a class or struct.</summary>
    Private Sub CheckModifiers(ByVal t As SourceType, ByVal m As MethodSymbol, ByVal at As Ast, ByVal hasBody As Boolean)
        ' The error text uses the method's signature string.
        Dim name As String = m.Signature()
        ' Abstract members may have no body and must sit in an abstract type. Other members need a
        ' body unless extern.
        If m.HasModifier(MemberModifierCode.Abstract) Then
            If hasBody Then ReportError(at, "'" & name & "' cannot declare a body because it is marked abstract")
            If Not t.HasModifier(MemberModifierCode.Abstract) Then ReportError(at, "'" & name & "' is abstract but it is contained in non-abstract class '" & MemberSymbol.TypeName(t) & "'")
        ElseIf Not hasBody AndAlso Not m.HasModifier(MemberModifierCode.Extern) Then
            ReportError(at, "'" & name & "' must declare a body because it is not marked abstract or extern")
        End If
        ' Extern passes the body check but is then reported as unsupported.
        If m.HasModifier(MemberModifierCode.Extern) Then NotSupported(at, "extern methods")
        ' Static members cannot be virtual, abstract or override.
        If (m.HasModifier(MemberModifierCode.Virtual) OrElse m.HasModifier(MemberModifierCode.Abstract) OrElse m.HasModifier(MemberModifierCode.Override)) AndAlso m.IsStatic Then
            ReportError(at, "A static member '" & name & "' cannot be marked as override, virtual, or abstract")
        End If
        ' A static class allows only static methods and accessors.
        If t.HasModifier(MemberModifierCode.Static) AndAlso Not m.IsStatic Then ReportError(at, "'" & name & "': cannot declare instance members in a static class")
    End Sub

    Private Sub DeclareInterfaceMember(ByVal t As SourceType, ByVal member As Object, ByVal scope As Scope)
        ' Every interface member is made public abstract whatever it declares.
        Dim abstractPublic As MemberModifierCode() = {MemberModifierCode.Public, MemberModifierCode.Abstract}
        If TypeOf member Is InterfaceMethodDeclaration Then
            Dim d As InterfaceMethodDeclaration = DirectCast(member, InterfaceMethodDeclaration)
            Dim typeParameters As GenericParameter() = Nothing
            Dim methodScope As Scope = DeclareMethodTypeParameters(d.TypeParameters, scope, typeParameters)
            ' The return type is resolved in the method's own type-parameter scope, as for class
            ' methods.
            Dim m As MethodSymbol = NewMethod(d.Name.GetTextString(), t, d, WithModifiers(d.Modifiers, abstractPublic), ResolveType(d.ReturnType, methodScope), d.Parameters, methodScope, False, Nothing, Nothing)
            FinishGenericMethod(m, typeParameters, d.Constraints, methodScope)
            AddMember(t, m, d)
        ElseIf TypeOf member Is InterfacePropertyDeclaration Then
            Dim d As InterfacePropertyDeclaration = DirectCast(member, InterfacePropertyDeclaration)
            DeclareProperty(t, d, d.Name.GetTextString(), d.Type, Nothing, WithModifiers(d.Modifiers, abstractPublic), d.Accessors, scope)
        ElseIf TypeOf member Is InterfaceIndexerDeclaration Then
            Dim d As InterfaceIndexerDeclaration = DirectCast(member, InterfaceIndexerDeclaration)
            DeclareProperty(t, d, "Item", d.Type, d.Parameters, WithModifiers(d.Modifiers, abstractPublic), d.Accessors, scope)
        ElseIf TypeOf member Is InterfaceEventDeclaration Then
            Dim d As InterfaceEventDeclaration = DirectCast(member, InterfaceEventDeclaration)
            Dim et As Type = ResolveType(d.Type, scope)
            ' Interface events are declared abstract, so they get no backing field.
            If et IsNot Nothing Then DeclareEvent(t, d, d.Name.GetTextString(), et, WithModifiers(d.Modifiers, MemberModifierCode.Public), Nothing, True)
        End If
    End Sub
#End Region

#Region "Types and namespaces by name"
    ''' <summary>The type a type expression names; Nothing (an error reported) when it names none.</summary>
    Friend Function ResolveType(ByVal e As IScopeExpression, ByVal scope As Scope) As Type
        ' Arrays resolve their element type first, so an unresolved element gives Nothing without
        ' a second error.
        If TypeOf e Is ArrayTypeExpression Then
            Dim a As ArrayTypeExpression = DirectCast(e, ArrayTypeExpression)
            Dim el As Type = ResolveType(a.ElementType, scope)
            If el Is Nothing Then Return Nothing
            ' A[] has rank 1 and A[,] has rank 2.
            Return MakeArrayType(el, a.Rank)
        ElseIf TypeOf e Is CSharpPrimitiveTypeExpression Then
            ' PredefinedType gives Nothing for a keyword it does not map, which is reported as
            ' implicit typing.
            Dim t As Type = _provider.PredefinedType(DirectCast(e, CSharpPrimitiveTypeExpression).Name)
            If t Is Nothing Then NotSupported(e, "implicitly typed local variables")
            Return t
        ElseIf TypeOf e Is AccessModifiedTypeExpression Then
            ' An access modifier on a type expression does not change the type.
            Return ResolveType(DirectCast(e, AccessModifiedTypeExpression).Type, scope)
        ElseIf TypeOf e Is ScopeExpression Then
            Dim r As Object = BindScopeName(DirectCast(e, ScopeExpression), scope, True)
            ' A name that binds to a namespace is refused here, since a type is required.
            If TypeOf r Is NamespaceSymbol Then
                ReportError(e, "'" & DirectCast(r, NamespaceSymbol).Name & "' is a namespace but is used like a type")
                Return Nothing
            End If
            ' A failed binding gives Nothing, which the cast passes through.
            Return DirectCast(r, Type)
        ElseIf TypeOf e Is UnmanagedPointerTypeExpression Then
            ' Pointer types have their own resolver.
            Return ResolvePointerType(DirectCast(e, UnmanagedPointerTypeExpression), scope)
        Else
            NotSupported(e, "these types")
        End If
        Return Nothing
    End Function

    ''' <summary>The namespace or type a (possibly qualified, possibly generic) name stands for; Nothing when none (reported when <paramref name="report"/>).</summary>
    Friend Function BindScopeName(ByVal e As ScopeExpression, ByVal scope As Scope, ByVal report As Boolean) As Object
        ' The arity is the number of written type arguments: List<int> has 1, List has 0.
        Dim arity As Integer = If(e.TypeArguments Is Nothing, 0, e.TypeArguments.Count)
        Dim r As Object
        ' A simple name searches the scope chain; a qualified name is looked up inside what its
        ' prefix binds to.
        If e.Prefix Is Nothing Then
            r = LookupTypeOrNamespace(e.Name, arity, scope, e)
        Else
            Dim container As Object
            ' global:: starts from the global namespace whatever the scope.
            If TypeOf e.Prefix Is GlobalScopeExpression Then
                container = _namespaces("")
            ElseIf TypeOf e.Prefix Is ScopeExpression Then
                container = BindScopeName(DirectCast(e.Prefix, ScopeExpression), scope, report)
            Else
                ' A prefix that is not a name, such as an array, is resolved as a type, so the
                ' lookup finds its nested types.
                container = ResolveType(e.Prefix, scope)
            End If
            ' If the prefix failed, its own binding already reported, so nothing more is said.
            If container Is Nothing Then Return Nothing
            r = LookupIn(container, e.Name, arity)
            If r Is Nothing AndAlso report Then
                If TypeOf container Is NamespaceSymbol Then
                    ReportError(e, "The type or namespace name '" & e.Name & "' does not exist in the namespace '" & DirectCast(container, NamespaceSymbol).Name & "'")
                Else
                    ReportError(e, "The type name '" & e.Name & "' does not exist in the type '" & MemberSymbol.TypeName(DirectCast(container, Type)) & "'")
                End If
                Return Nothing
            End If
        End If
        If r Is Nothing Then
            If report Then ReportError(e, "The type or namespace name '" & e.Name & "' could not be found")
            Return Nothing
        End If
        ' Access is checked only on reporting lookups; silent probes from LookupUsings skip it.
        If report AndAlso Not CheckTypeAccess(r, e, scope) Then Return Nothing
        If arity > 0 AndAlso TypeOf r Is Type Then
            ' typeof(List<>) has Nothing arguments. The open definition is returned unbound.
            If e.TypeArguments(0) Is Nothing Then Return r ' unbound (typeof(List<>)): the generic type definition
            Dim args(arity - 1) As Type
            For i As Integer = 0 To arity - 1
                args(i) = ResolveType(e.TypeArguments(i), scope)
                If args(i) Is Nothing Then Return Nothing
            Next
            ' Outer type arguments are combined with the written ones by WithOuterArguments, so a
            ' nested type of a generic instance gets the full argument list.
            args = WithOuterArguments(DirectCast(r, Type), args)
            ' A nested lookup can return a constructed type. Its definition is what gets
            ' reconstructed with the new arguments.
            If TypeOf r Is ConstructedType Then r = DirectCast(r, Type).GetGenericTypeDefinition()
            CheckTypeArguments(DirectCast(r, Type), args, e)
            ' MakeGenericType interns the result, so repeated List<Foo> references are identical.
            Return MakeGenericType(DirectCast(r, Type), args)
        End If
        Return r
    End Function

    ''' <summary>A name in a namespace (a type or a namespace) or in a type (a nested type).</summary>
    Private Function LookupIn(ByVal container As Object, ByVal name As String, ByVal arity As Integer) As Object
        ' Inside a namespace, source types come first, then imported types, then sub-namespaces. A
        ' source type therefore hides an imported type of the same full name.
        If TypeOf container Is NamespaceSymbol Then
            Dim ns As String = DirectCast(container, NamespaceSymbol).Name
            Dim full As String = If(ns = "", "", ns & ".") & name
            Dim st As SourceType = Nothing
            ' The source key uses GenericName. For List with arity 1 in
            ' System.Collections.Generic, it tries that source key and then
            ' "System.Collections.Generic.List`1".
            If _sourceTypes.TryGetValue(GenericName(full, arity), st) Then Return st
            Dim t As Type = Nothing
            If _importedTypes.TryGetValue(full & If(arity > 0, "`" & arity, ""), t) Then Return t
            Dim n As NamespaceSymbol = Nothing
            ' Only non-generic names can match a namespace.
            If arity = 0 AndAlso _namespaces.TryGetValue(full, n) Then Return n
            Return Nothing
        End If
        ' In a type, only nested types are found.
        Return LookupNestedType(DirectCast(container, Type), name, arity)
    End Function

    Private Function LookupNestedType(ByVal t As Type, ByVal name As String, ByVal arity As Integer) As Type
        ' Walks from t up the base chain, so nested types declared in any base are found.
        While t IsNot Nothing
            ' An instance of a source generic is searched through its definition, and the nested
            ' type found is instantiated for t by NestedInstance.
            Dim declared As SourceType = TryCast(If(IsConstructedDeclared(t), t.GetGenericTypeDefinition(), t), SourceType)
            If declared IsNot Nothing Then
                For Each n As SourceType In declared.NestedTypes
                    If n.Name = GenericName(name, arity) Then Return NestedInstance(n, t)
                Next
            ElseIf Not TypeOf t Is ConstructedType Then
                ' Reflection is asked for nested types of both visibilities, then only public,
                ' protected and protected internal ones are accepted. Private and internal nested
                ' types of imported types are never returned.
                Dim n As Type = t.GetNestedType(name & If(arity > 0, "`" & arity, ""), BindingFlags.Public Or BindingFlags.NonPublic)
                If n IsNot Nothing AndAlso (n.IsNestedPublic OrElse n.IsNestedFamily OrElse n.IsNestedFamORAssem) Then Return n
            End If
            ' A constructed type that is not declared in source skips the search and goes on to
            ' its base.
            t = t.BaseType
        End While
        Return Nothing
    End Function

    ''' <summary>A simple name looked up as a type or namespace through the scopes: nested types, namespaces, aliases and usings.</summary>
    Private Function LookupTypeOrNamespace(ByVal name As String, ByVal arity As Integer, ByVal scope As Scope, ByVal at As IAst) As Object
        ' With no scope, only the global namespace is searched. LookupUsings relies on this to
        ' bind using targets from the root.
        If scope Is Nothing Then Return LookupIn(_namespaces(""), name, arity)
        While scope IsNot Nothing
            ' Method and type type parameters shadow everything else at their scope.
            Dim tp As Type = LookupTypeParameter(scope, name, arity)
            If tp IsNot Nothing Then Return tp
            ' Type scopes search nested types, including inherited ones, and then match the type's
            ' own name.
            If scope.Type IsNot Nothing Then
                Dim n As Type = LookupNestedType(scope.Type, name, arity)
                If n IsNot Nothing Then Return n
                If scope.Type.Name = GenericName(name, arity) Then Return scope.Type
            ElseIf scope.Namespace IsNot Nothing Then
                Dim ns As String = scope.Namespace
                ' stop_ is the namespace of the enclosing scope, where the climb through the
                ' dotted parents of this namespace must stop.
                Dim stop_ As String = If(scope.Parent Is Nothing, Nothing, NamespaceOf(scope.Parent))
                Dim r As Object = LookupIn(_namespaces(ns), name, arity)
                If r IsNot Nothing Then Return r
                r = LookupUsings(scope, name, arity, at)
                If r IsNot Nothing Then Return r
                ' Example: for "namespace A.B.C" at the root, stop_ is "", so A.B and A are
                ' searched here, before the root usings. For "namespace A { namespace B.C }",
                ' stop_ is "A": only A.B is searched here, and A is left to the outer scope with
                ' its own usings.
                While ns.IndexOf("."c) > 0 AndAlso ns.Substring(0, ns.LastIndexOf("."c)) <> stop_
                    ns = ns.Substring(0, ns.LastIndexOf("."c))
                    r = LookupIn(_namespaces(ns), name, arity)
                    If r IsNot Nothing Then Return r
                End While
            End If
            ' Moves outward, so inner declarations hide outer ones.
            scope = scope.Parent
        End While
        Return Nothing
    End Function

    Private Shared Function NamespaceOf(ByVal scope As Scope) As String
        ' Type scopes have no namespace and are skipped. Returns Nothing above the root.
        While scope IsNot Nothing AndAlso scope.Namespace Is Nothing
            scope = scope.Parent
        End While
        Return If(scope Is Nothing, Nothing, scope.Namespace)
    End Function

    Private Function LookupUsings(ByVal scope As Scope, ByVal name As String, ByVal arity As Integer, ByVal at As IAst) As Object
        ' A scope without usings gives Nothing, and the caller moves on to enclosing namespaces.
        If scope.Usings Is Nothing Then Return Nothing
        Dim found As Type = Nothing
        For Each u As UsingDirective In scope.Usings
            ' Aliases match only non-generic names, and their targets bind in the parent scope, so
            ' usings in the same block do not affect one another.
            If u.AliasName.HasValue Then
                If arity = 0 AndAlso u.AliasName.Value.GetTextString() = name Then
                    ' An alias may name a namespace or a type; a type expression that is not a
                    ' name is resolved as a type.
                    If TypeOf u.Name Is ScopeExpression Then Return BindScopeName(DirectCast(u.Name, ScopeExpression), scope.Parent, True)
                    Return ResolveType(u.Name, scope.Parent)
                End If
            Else
                ' A using target is tried first as a global name and then relative to the parent
                ' scope. Both probes are silent, and a target that is not a namespace is skipped.
                Dim ns As Object = BindScopeName(DirectCast(u.Name, ScopeExpression), Nothing, False)
                If Not TypeOf ns Is NamespaceSymbol Then
                    If ns Is Nothing Then ns = BindScopeName(DirectCast(u.Name, ScopeExpression), scope.Parent, False)
                    If Not TypeOf ns Is NamespaceSymbol Then Continue For
                End If
                ' Only types come in through a using namespace; namespaces inside it do not.
                Dim t As Type = TryCast(LookupIn(ns, name, arity), Type)
                ' Two different types from different usings are ambiguous: the error is reported
                ' and the first one returned. The same type from several usings is not ambiguous.
                If t IsNot Nothing AndAlso found IsNot Nothing AndAlso t IsNot found Then
                    ReportError(at, "'" & name & "' is an ambiguous reference between '" & MemberSymbol.TypeName(found) & "' and '" & MemberSymbol.TypeName(t) & "'")
                    Return found
                End If
                If t IsNot Nothing Then found = t
            End If
        Next
        Return found
    End Function
#End Region

#Region "Constructed types"
    Private Shared Function IsUserType(ByVal t As Type) As Boolean
        ' The compiler's own Type classes cannot be given to reflection's MakeArrayType or
        ' MakeGenericType, so constructions involving them go through ConstructedType.
        Return TypeOf t Is SourceType OrElse TypeOf t Is ConstructedType OrElse TypeOf t Is GenericParameter OrElse TypeOf t Is PointerType
    End Function

    ''' <summary>The array type of the element type and rank (rank 1: a vector).</summary>
    Public Function MakeArrayType(ByVal element As Type, ByVal rank As Integer) As Type
        ' For reflection types, rank 1 uses MakeArrayType() because MakeArrayType(1) yields a
        ' multi-dimensional array of rank one, not a vector.
        If Not IsUserType(element) Then Return If(rank = 1, element.MakeArrayType(), element.MakeArrayType(rank))
        ' Looks through the cache for the same element object and rank before building a new array
        ' type.
        For Each c As ConstructedType In _constructed
            If c.IsArray AndAlso c.GetElementType() Is element AndAlso c.GetArrayRank() = rank Then Return c
        Next
        ' New array types are recorded so later requests return this same object.
        Dim result As New ConstructedType(Me, element, rank, Nothing, Nothing)
        _constructed.Add(result)
        Return result
    End Function

    ''' <summary>The generic type definition constructed with the arguments.</summary>
    Public Function MakeGenericType(ByVal definition As Type, ByVal args As Type()) As Type
        ' When IsOwnInstance holds for the arguments, the definition itself is the result.
        If IsOwnInstance(definition, args) Then Return definition
        Dim user As Boolean = IsUserType(definition)
        For Each a As Type In args
            If IsUserType(a) Then user = True
        Next
        ' When neither the definition nor any argument is the compiler's own type, reflection
        ' builds the instance.
        If Not user Then Return definition.MakeGenericType(args)
        ' The cache is matched on both the definition and each argument's identity.
        For Each c As ConstructedType In _constructed
            If c.GetGenericTypeDefinition() Is definition AndAlso SameTypes(c.GetGenericArguments(), args) Then Return c
        Next
        ' A new generic instance is recorded so that identity comparisons hold later.
        Dim result As New ConstructedType(Me, Nothing, 0, definition, args)
        _constructed.Add(result)
        Return result
    End Function

    ''' <summary>
    ''' The type <paramref name="t"/> of a generic definition's member with the definition's type
    ''' parameters replaced by <paramref name="typeArgs"/> and a generic method's by <paramref name="methodArgs"/>.
    ''' </summary>
    Public Function Substitute(ByVal t As Type, ByVal typeArgs As Type(), ByVal methodArgs As Type()) As Type
        ' A Nothing type stays Nothing, which lets callers pass optional types through.
        If t Is Nothing Then Return Nothing
        Dim declared As Type = Nothing
        ' Types the compiler declares are handled first by SubstituteDeclared.
        If SubstituteDeclared(t, typeArgs, methodArgs, declared) Then Return declared
        If t.IsGenericParameter Then
            ' A method type parameter takes its argument from methodArgs and a type's from
            ' typeArgs, by GenericParameterPosition. If the matching array is Nothing, the
            ' parameter is left as it is.
            Dim args As Type() = If(t.DeclaringMethod IsNot Nothing, methodArgs, typeArgs)
            Return If(args Is Nothing, t, args(t.GenericParameterPosition))
        End If
        ' By-ref types are unwrapped: the result is the substituted element type, not a by-ref
        ' type.
        If t.IsByRef Then Return Substitute(t.GetElementType(), typeArgs, methodArgs)
        ' Types with no open generic parameters need no rebuild, except compiler-built types,
        ' which may contain them.
        If Not (TypeOf t Is ConstructedType OrElse t.ContainsGenericParameters) Then Return t
        ' Example: member type T[] with typeArgs {string} gives MakeArrayType(string, 1), which is
        ' string[].
        If t.IsArray Then Return MakeArrayType(Substitute(t.GetElementType(), typeArgs, methodArgs), t.GetArrayRank())
        ' Example: IEnumerable<T> with typeArgs {int} substitutes each argument and rebuilds from
        ' the definition, giving IEnumerable<int> through reflection, because no compiler type is
        ' involved.
        If t.IsGenericType Then
            Dim args As Type() = t.GetGenericArguments()
            Dim result(args.Length - 1) As Type
            For i As Integer = 0 To args.Length - 1
                result(i) = Substitute(args(i), typeArgs, methodArgs)
            Next
            Return MakeGenericType(t.GetGenericTypeDefinition(), result)
        End If
        Return t
    End Function
#End Region
End Class

End Namespace
