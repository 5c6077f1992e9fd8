' Turns the checked program's declared types into Reflection.Emit builders, fills them with
' members, attributes and IL bodies, and then creates the runtime types. EmitAll runs the passes
' in a fixed order: define every type, attach deferred base types, define members, apply type
' attributes, emit bodies, set assembly attributes, create the types, and pick an entry point for
' an .exe module. Each pass relies on builders made by the earlier ones. ClrType, ClrMethod and
' ClrField map checker symbols to builders or reflection objects, substituting builders inside
' arrays and generic instantiations. Body emission shares per-method state in _il, _emitMethod,
' _type, _returnLabel and _returnLocal, which EmitBody resets for each method, and the conversion
' and constant helpers write through that same _il.
Imports System.Reflection
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

' Code generation: the declared types and members as builders, and the bodies.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' The IL writer for the body being emitted; EmitBody replaces it for every method, so helpers
    ''' that emit IL only work while a body is in progress.
    ''' </summary>
    Private _il As ILWriter
    ''' <summary>
    ''' The method whose body is being emitted, set by EmitBody before any of the body's IL is
    ''' written.
    ''' </summary>
    Private _emitMethod As MethodSymbol
    ''' <summary>
    ''' Marked at the very end of each body, just before the return value is loaded and ret is
    ''' emitted, so any jump to it leaves through that single epilogue.
    ''' </summary>
    Private _returnLabel As Label
    ''' <summary>
    ''' Holds the pending return value of the current method; it is Nothing for Void methods, and
    ''' the epilogue loads it before ret.
    ''' </summary>
    Private _returnLocal As LocalBuilder
    ''' <summary>
    ''' Types already passed to CreateType, including the enums created early in EmitAll, so each
    ''' TypeBuilder is created at most once.
    ''' </summary>
    Private _created As New List(Of SourceType)

    ''' <summary>
    ''' Later passes assume that every SourceType already has a builder and that the members of
    ''' attribute classes and enums exist before their attributes are encoded.
    ''' </summary>
    Private Sub EmitAll()
        AddGeneratedTypes()
        ' DefineType recurses into enclosing, base, interface and used types, so a type may
        ' already have its builder when the loop reaches it; such repeats return at once.
        For Each t As SourceType In _context.Types
            DefineType(t)
        Next
        ' Now that every type has a builder, ClrType can resolve the bases that DefineType left
        ' unset because they were made of undefined types, e.g. Entity<User> as the base of User.
        For Each t As SourceType In _deferredParents
            t.Builder.SetParent(ClrType(t.BaseType))
        Next
        ' Mono encodes an attribute argument of a declared enum type only once the enum is created: the
        ' members of enums and attribute classes first, then those enums (with their attributes) are created
        Dim early As List(Of SourceType) = _context.Types.FindAll(Function(e) e.Kind = TypeKind.Enum AndAlso e.GenericParameters Is Nothing)
        Dim first As List(Of SourceType) = _context.Types.FindAll(Function(e) early.Contains(e) OrElse CSharpProvider.DerivesFrom(e, GetType(Attribute)))
        ' Members of the early enums and attribute classes are defined before those of all other
        ' types, and _typeMap is set to the current type's map while its members are defined.
        For Each t As SourceType In first.Concat(_context.Types.FindAll(Function(e) Not first.Contains(e)))
            _typeMap = TypeMapOf(t)
            DefineMembers(t)
            ' Right after the last type of first has its members, the early enums get their
            ' attributes and are created, before any other type's members. When first is empty,
            ' early is empty as well, so nothing is created here.
            If first.Count = 0 OrElse t Is first(first.Count - 1) Then
                For Each en As SourceType In early
                    ApplyTypeAttributes(en)
                    ' Recording the enum in _created makes the later CreateType pass skip it.
                    _created.Add(en) ' a nested enum before its enclosing type (Mono allows it)
                    en.Builder.CreateType()
                Next
            End If
        Next
        _typeMap = Nothing
        For Each t As SourceType In _context.Types
            ' The early enums already received their attributes before creation; applying them
            ' again would attach every attribute twice.
            If Not early.Contains(t) Then ApplyTypeAttributes(t)
        Next
        ' Bodies are emitted per type with that type's _typeMap in place, bracketed by ListType
        ' and ListTypeEnd.
        For Each t As SourceType In _context.Types
            ListType(t)
            _typeMap = TypeMapOf(t)
            EmitBodies(t)
            _typeMap = Nothing
            ListTypeEnd()
        Next
        ' Each assembly-level section is converted separately and its builders are set on the
        ' assembly in order; attributes the checker did not bind produce nothing.
        For Each a As AttributeSection In _assemblyAttributes
            For Each b As CustomAttributeBuilder In AttributeBuilders(New List(Of AttributeSection)(New AttributeSection() {a}))
                DirectCast(_module.Assembly, AssemblyBuilder).SetCustomAttribute(b)
            Next
        Next
        ' Creation comes after all bodies and attributes, since a created TypeBuilder accepts no
        ' further members or IL.
        For Each t As SourceType In _context.Types
            CreateType(t)
        Next
        CreateIteratorTypes()
        ' Only a module whose scope name ends in .exe, in any case, gets an entry point. The first
        ' static Main returning void or int, with no parameters or a single string[], wins in
        ' declaration order, and the search stops there.
        If _module.ScopeName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
            For Each t As SourceType In _context.Types
                For Each m As MemberSymbol In t.Members
                    Dim ms As MethodSymbol = TryCast(m, MethodSymbol)
                    If ms IsNot Nothing AndAlso ms.Name = "Main" AndAlso ms.IsStatic AndAlso (ms.ReturnType Is GetType(Void) OrElse ms.ReturnType Is GetType(Integer)) AndAlso _
                       (ms.ParameterTypes.Length = 0 OrElse (ms.ParameterTypes.Length = 1 AndAlso ms.ParameterTypes(0) Is GetType(String()))) Then
                        DirectCast(_module.Assembly, AssemblyBuilder).SetEntryPoint(DirectCast(ms.Builder, MethodInfo), PEFileKinds.ConsoleApplication)
                        Return
                    End If
                Next
            Next
        End If
    End Sub

#Region "Types and members"
    ''' <summary>The runtime type for a type of the checker: declared types become their builders.</summary>
    Friend Function ClrType(ByVal t As Type) As Type
        ' The result of ClrDeclaredType wins when present. Otherwise declared types map to their
        ' builders, and constructed types are rebuilt from mapped parts. A rank-1 array uses
        ' MakeArrayType() to get a vector, while MakeArrayType(1) would give a multi-dimensional
        ' array of rank 1; a rank-2 array becomes el.MakeArrayType(2).
        Dim declared As Type = ClrDeclaredType(t)
        If declared IsNot Nothing Then Return declared
        If TypeOf t Is SourceType Then Return DirectCast(t, SourceType).Builder
        If TypeOf t Is ConstructedType Then
            If t.IsArray Then
                Dim el As Type = ClrType(t.GetElementType())
                Return If(t.GetArrayRank() = 1, el.MakeArrayType(), el.MakeArrayType(t.GetArrayRank()))
            End If
            ' Only the type arguments are mapped; the generic definition is used as it stands. For
            ' example, List<User> becomes List`1 made generic over User's TypeBuilder.
            Dim args As Type() = t.GetGenericArguments()
            Dim clr(args.Length - 1) As Type
            For i As Integer = 0 To args.Length - 1
                clr(i) = ClrType(args(i))
            Next
            Return t.GetGenericTypeDefinition().MakeGenericType(clr)
        End If
        ' Any other type is already a runtime type and is returned unchanged.
        Return t
    End Function

    ''' <summary>
    ''' Maps a parameter list in order. When modes is given, any entry other than
    ''' VariableProperty.None (ref or out) turns the mapped type into its by-ref type, e.g. (int,
    ''' out User) becomes Int32 and User's builder made by-ref.
    ''' </summary>
    Private Function ClrTypes(ByVal ts As Type(), ByVal modes As VariableProperty()) As Type()
        Dim result(ts.Length - 1) As Type
        For i As Integer = 0 To ts.Length - 1
            result(i) = ClrType(ts(i))
            If modes IsNot Nothing AndAlso modes(i) <> VariableProperty.None Then result(i) = result(i).MakeByRefType()
        Next
        Return result
    End Function

    Friend Function ClrMethod(ByVal m As MethodSymbol) As MethodBase
        ' The lookups run in order: ClrGenericMember, the symbol's own builder, an instantiation
        ' of its generic definition, a member of a constructed declaring type, and finally the
        ' plain reflection member.
        Dim generic As Object = ClrGenericMember(m, m.Builder)
        If generic IsNot Nothing Then Return DirectCast(generic, MethodBase)
        If m.Builder IsNot Nothing Then Return m.Builder
        ' A generic method instance maps its definition recursively, then instantiates it over the
        ' mapped type arguments without by-ref modes.
        If m.GenericDefinition IsNot Nothing Then Return DirectCast(ClrMethod(m.GenericDefinition), MethodInfo).MakeGenericMethod(ClrTypes(m.TypeArguments, Nothing))
        ' A type instantiated over builders cannot look up its own members, so
        ' TypeBuilder.GetConstructor and TypeBuilder.GetMethod map the definition's member onto
        ' the instantiation.
        If TypeOf m.DeclaringType Is ConstructedType Then
            Dim owner As Type = ClrType(m.DeclaringType)
            If TypeOf m.Info Is ConstructorInfo Then Return TypeBuilder.GetConstructor(owner, DirectCast(m.Info, ConstructorInfo))
            Return TypeBuilder.GetMethod(owner, DirectCast(m.Info, MethodInfo))
        End If
        Return DirectCast(m.Info, MethodBase)
    End Function

    Friend Function ClrField(ByVal f As FieldSymbol) As FieldInfo
        ' The order is the same as in ClrMethod: generic member, own builder, TypeBuilder.GetField
        ' for a constructed declaring type, then the reflection field.
        Dim generic As Object = ClrGenericMember(f, f.Builder)
        If generic IsNot Nothing Then Return DirectCast(generic, FieldInfo)
        If f.Builder IsNot Nothing Then Return f.Builder
        If TypeOf f.DeclaringType Is ConstructedType Then Return TypeBuilder.GetField(ClrType(f.DeclaringType), DirectCast(f.Info, FieldInfo))
        Return DirectCast(f.Info, FieldInfo)
    End Function

    ''' <summary>
    ''' Types DefineType has entered. When a type is reached again through its own enclosing, base,
    ''' interface or used types, the inner call returns instead of recursing forever.
    ''' </summary>
    Private _defining As New HashSet(Of SourceType)
    ''' <summary>
    ''' Types defined without their base type; EmitAll calls SetParent on them once every type has a
    ''' builder.
    ''' </summary>
    Private _deferredParents As New List(Of SourceType)

    ''' <summary>Is the type, or a type it is made of, a declared type not defined yet?</summary>
    Private Shared Function Undefined(ByVal t As Type) As Boolean
        ' The check recurses through element types of arrays, by-refs and pointers, and through
        ' the definition and every argument of a constructed type; Entity<User> counts as
        ' undefined while User has no builder.
        If TypeOf t Is SourceType Then Return DirectCast(t, SourceType).Builder Is Nothing
        If t.HasElementType Then Return Undefined(t.GetElementType())
        If TypeOf t Is ConstructedType Then
            If Undefined(t.GetGenericTypeDefinition()) Then Return True
            For Each a As Type In t.GetGenericArguments()
                If Undefined(a) Then Return True
            Next
        End If
        Return False
    End Function

    Private Sub DefineType(ByVal t As SourceType)
        ' A type already being defined higher up the recursion is left for that outer call to
        ' finish.
        If t.Builder IsNot Nothing OrElse _defining.Contains(t) Then Return
        _defining.Add(t)
        Dim enclosing As SourceType = TryCast(t.DeclaringType, SourceType)
        ' The enclosing type needs its builder first, because a nested type is created through the
        ' enclosing builder's DefineNestedType.
        If enclosing IsNot Nothing Then DefineType(enclosing)
        If TypeOf t.BaseType Is SourceType Then DefineType(DirectCast(t.BaseType, SourceType))
        DefineTypesUsedBy(t)
        ' Returns when one of the recursive calls above has already given t a builder.
        If t.Builder IsNot Nothing Then Return
        ' a base made of types not defined yet (class User : Entity<User>) is set once all are defined
        Dim deferred As Boolean = t.GenericParameters Is Nothing AndAlso t.Kind <> TypeKind.Interface AndAlso t.BaseType IsNot Nothing AndAlso Undefined(t.BaseType)
        If deferred Then _deferredParents.Add(t)
        Dim parent As Type = If(t.Kind = TypeKind.Interface OrElse t.GenericParameters IsNot Nothing OrElse deferred, Nothing, ClrType(t.BaseType))
        Dim attrs As TypeAttributes = t.Attributes
        ' Structs get sequential layout added to their declared attributes.
        If t.Kind = TypeKind.Struct Then attrs = attrs Or TypeAttributes.SequentialLayout
        If enclosing IsNot Nothing Then
            ' A nested type is named by its simple name, while a top-level type uses FullName,
            ' namespace included.
            t.Builder = enclosing.Builder.DefineNestedType(t.Name, attrs, parent)
        Else
            t.Builder = _module.DefineType(t.FullName, attrs, parent)
        End If
        DefineTypeParameters(t)
        For Each i As Type In t.Interfaces
            ' A declared interface is defined before it is added, so ClrType returns its builder
            ' rather than Nothing.
            If TypeOf i Is SourceType Then DefineType(DirectCast(i, SourceType))
            t.Builder.AddInterfaceImplementation(ClrType(i))
        Next
    End Sub

    ''' <summary>The value of an array argument of an attribute (new int[] { 1, 2 }): its constant elements.</summary>
    Private Function AttributeArray(ByVal e As ArrayCreationExpression) As Array
        Dim el As Type = e.ResultType.GetElementType()
        ' A missing element list is treated as empty and gives a zero-length array.
        Dim items As List(Of IExpression) = If(e.Initializer.Elements, New List(Of IExpression))
        Dim result As Array = Array.CreateInstance(ClrType(el), items.Count)
        For i As Integer = 0 To items.Count - 1
            Dim x As Expression = DirectCast(items(i), Expression)
            ' typeof elements become runtime types; every other element is converted to the
            ' array's element type.
            Dim v As Object = If(TypeOf x Is TypeofExpression, ClrType(DirectCast(x.Symbol, Type)), CSharpProvider.ConvertConstant(x.ConstantValue, el, False, True))
            ' Enum elements are stored as values of the mapped enum type through Enum.ToObject; a
            ' null element stays null.
            result.SetValue(If(el.IsEnum AndAlso v IsNot Nothing, [Enum].ToObject(ClrType(el), v), v), i)
        Next
        Return result
    End Function

    Private Sub ApplyTypeAttributes(ByVal t As SourceType)
        ' A type with no declaration gets no attributes, and a type with several declarations only
        ' gets those of its first.
        If t.Declarations.Count = 0 Then Return
        For Each b As CustomAttributeBuilder In AttributeBuilders(t.Declarations(0).Attributes)
            t.Builder.SetCustomAttribute(b)
        Next
    End Sub

    Private Sub CreateType(ByVal t As SourceType)
        ' Adding the type to _created before recursing stops cycles, e.g. an interface that
        ' mentions its implementer, from looping.
        If _created.Contains(t) Then Return
        _created.Add(t)
        ' The enclosing type, base type (or the declared definition of a constructed base),
        ' declared interfaces, and the declared struct types of instance fields are all created
        ' before t. A field whose type is t itself is skipped.
        If TypeOf t.DeclaringType Is SourceType Then CreateType(DirectCast(t.DeclaringType, SourceType))
        If TypeOf t.BaseType Is SourceType Then CreateType(DirectCast(t.BaseType, SourceType))
        If IsConstructedDeclared(t.BaseType) Then CreateType(DirectCast(t.BaseType.GetGenericTypeDefinition(), SourceType))
        For Each i As Type In t.Interfaces
            If TypeOf i Is SourceType Then CreateType(DirectCast(i, SourceType))
        Next
        For Each m As MemberSymbol In t.Members
            Dim f As FieldSymbol = TryCast(m, FieldSymbol)
            If f IsNot Nothing AndAlso TypeOf f.FieldType Is SourceType AndAlso f.FieldType.IsValueType AndAlso f.FieldType IsNot t AndAlso Not f.IsStatic Then CreateType(DirectCast(f.FieldType, SourceType))
        Next
        ' Override mappings are added while the builder is still open, since CreateType seals it.
        DefineOverrides(t)
        t.Builder.CreateType()
    End Sub

    Private Shared Function Access(ByVal m As MemberSymbol) As MethodAttributes
        ' Public wins over every other modifier. Protected together with internal gives
        ' FamORAssem, and a member with no access modifier is private.
        If m.HasModifier(MemberModifierCode.Public) Then Return MethodAttributes.Public
        If m.HasModifier(MemberModifierCode.Protected) Then Return If(m.HasModifier(MemberModifierCode.Internal), MethodAttributes.FamORAssem, MethodAttributes.Family)
        If m.HasModifier(MemberModifierCode.Internal) Then Return MethodAttributes.Assembly
        Return MethodAttributes.Private
    End Function

    Private Sub DefineMembers(ByVal t As SourceType)
        Dim tb As TypeBuilder = t.Builder
        ' Constraints on the type's own generic parameters are set before any member is defined.
        SetConstraints(t.GenericParameters)
        ' The runtime requires an enum to have an instance field named value__ of its underlying
        ' type, marked special.
        If t.Kind = TypeKind.Enum Then tb.DefineField("value__", ClrType(t.EnumUnderlyingType), FieldAttributes.Public Or FieldAttributes.SpecialName Or FieldAttributes.RTSpecialName)
        Dim hasIndexer As Boolean = False
        For Each m As MemberSymbol In t.Members
            If TypeOf m Is FieldSymbol Then
                DefineField(t, DirectCast(m, FieldSymbol))
            ElseIf TypeOf m Is PropertySymbol Then
                Dim p As PropertySymbol = DirectCast(m, PropertySymbol)
                ' The property is defined first, then its getter and setter through DefineMethod,
                ' so each accessor gets its builder and is linked to the property.
                p.Builder = tb.DefineProperty(p.Name, PropertyAttributes.None, ClrType(p.PropertyType), ClrTypes(p.ParameterTypes, Nothing))
                ' Any property with parameters counts as an indexer; after the loop, the type gets
                ' a single DefaultMemberAttribute("Item").
                If p.ParameterTypes.Length > 0 Then hasIndexer = True
                If p.Getter IsNot Nothing Then p.Builder.SetGetMethod(DefineMethod(t, p.Getter))
                If p.Setter IsNot Nothing Then p.Builder.SetSetMethod(DefineMethod(t, p.Setter))
                ' Attributes apply only when the declaration is a ModifiedDeclaration; otherwise
                ' AttributeBuilders receives Nothing and returns an empty list.
                For Each b As CustomAttributeBuilder In AttributeBuilders(TryCast(p.Declaration, ModifiedDeclaration)?.Attributes)
                    p.Builder.SetCustomAttribute(b)
                Next
            ElseIf TypeOf m Is EventSymbol Then
                Dim e As EventSymbol = DirectCast(m, EventSymbol)
                e.Builder = tb.DefineEvent(e.Name, EventAttributes.None, ClrType(e.EventType))
                ' The adder and remover are always defined, and the backing field is defined as
                ' well when the event is field-like.
                e.Builder.SetAddOnMethod(DefineMethod(t, e.Adder))
                e.Builder.SetRemoveOnMethod(DefineMethod(t, e.Remover))
                If e.Field IsNot Nothing Then DefineField(t, e.Field)
            ElseIf TypeOf m Is MethodSymbol Then
                DefineMethod(t, DirectCast(m, MethodSymbol))
            End If
        Next
        If hasIndexer Then tb.SetCustomAttribute(New CustomAttributeBuilder(GetType(DefaultMemberAttribute).GetConstructor(New Type() {GetType(String)}), New Object() {"Item"}))
    End Sub

    Private Sub DefineField(ByVal t As SourceType, ByVal f As FieldSymbol)
        ' The access values of MethodAttributes and FieldAttributes are numerically equal (Private
        ' 1 through Public 6), so the cast keeps the same accessibility.
        Dim attrs As FieldAttributes = CType(Access(f), FieldAttributes)
        If f.IsStatic Then attrs = attrs Or FieldAttributes.Static
        If f.IsReadOnly Then attrs = attrs Or FieldAttributes.InitOnly
        ' A constant drops static/readonly from the lines above and becomes a static literal with
        ' a default value; enum members are always public.
        If f.IsConstant Then attrs = FieldAttributes.Static Or FieldAttributes.Literal Or FieldAttributes.HasDefault Or If(t.Kind = TypeKind.Enum, FieldAttributes.Public, CType(Access(f), FieldAttributes))
        ' A decimal constant: a static readonly field with a DecimalConstantAttribute, set by the static constructor.
        If f.IsConstant AndAlso f.FieldType Is GetType(Decimal) Then attrs = (attrs And Not (FieldAttributes.Literal Or FieldAttributes.HasDefault)) Or FieldAttributes.InitOnly
        Dim fb As FieldBuilder = t.Builder.DefineField(f.Name, ClrType(f.FieldType), attrs)
        If f.IsConstant AndAlso f.FieldType Is GetType(Decimal) Then
            ' Decimal.GetBits gives low, middle and high words in bits(0..2), with the scale in
            ' bits 16-23 of bits(3) and the sign in its top bit. For 1.5m = 15 with scale 1, bits
            ' are {15, 0, 0, &H10000}, so the attribute gets scale 1, sign 0, hi 0, mid 0, low 15.
            ' The &HFFFFFFFFL mask turns a negative Integer into its unsigned pattern, e.g. -1
            ' becomes 4294967295.
            Dim bits As Integer() = Decimal.GetBits(CDec(f.ConstantValue))
            fb.SetCustomAttribute(New CustomAttributeBuilder(GetType(System.Runtime.CompilerServices.DecimalConstantAttribute).GetConstructor(New Type() {GetType(Byte), GetType(Byte), GetType(UInteger), GetType(UInteger), GetType(UInteger)}), _
                New Object() {CByte((bits(3) >> 16) And &HFF), CByte(If(bits(3) < 0, 1, 0)), CUInt(bits(2) And &HFFFFFFFFL), CUInt(bits(1) And &HFFFFFFFFL), CUInt(bits(0) And &HFFFFFFFFL)}))
        ElseIf f.IsConstant Then
            fb.SetConstant(f.ConstantValue)
        End If
        Dim sections As Object = Nothing
        ' Field attribute sections are looked up in _info, keyed by the field symbol; a field with
        ' no entry gets none.
        If _info.TryGetValue(f, sections) Then
            For Each b As CustomAttributeBuilder In AttributeBuilders(DirectCast(sections, List(Of AttributeSection)))
                fb.SetCustomAttribute(b)
            Next
        End If
        f.Builder = fb
    End Sub

    Private Function DefineMethod(ByVal t As SourceType, ByVal m As MethodSymbol) As MethodBuilder
        Dim attrs As MethodAttributes = Access(m) Or MethodAttributes.HideBySig
        ' Interface members are always public, whatever modifiers they carry.
        If t.Kind = TypeKind.Interface Then attrs = MethodAttributes.Public Or MethodAttributes.HideBySig
        If m.IsStatic Then attrs = attrs Or MethodAttributes.Static
        ' Interface implementations are virtual even when not declared virtual; they get NewSlot
        ' unless they override, and Final unless they are really virtual. A plain implementation
        ' of an interface method therefore becomes virtual final and cannot be overridden.
        If m.IsVirtual OrElse m.ImplementsInterface Then
            attrs = attrs Or MethodAttributes.Virtual
            If Not m.HasModifier(MemberModifierCode.Override) Then attrs = attrs Or MethodAttributes.NewSlot
            If m.HasModifier(MemberModifierCode.Sealed) OrElse Not m.IsVirtual Then attrs = attrs Or MethodAttributes.Final
        End If
        If m.IsAbstract Then attrs = attrs Or MethodAttributes.Abstract
        ' Accessor-named methods are special only when they do not come from an ordinary method
        ' declaration, so a user method that is literally named get_X stays a normal method.
        If m.Name.StartsWith("get_") OrElse m.Name.StartsWith("set_") OrElse m.Name.StartsWith("add_") OrElse m.Name.StartsWith("remove_") Then
            If m.Declaration Is Nothing OrElse Not TypeOf m.Declaration Is MethodDeclaration Then attrs = attrs Or MethodAttributes.SpecialName
        End If
        If IsOperatorMethod(m) Then attrs = attrs Or MethodAttributes.SpecialName
        ' Generic methods get their parameter types inside DefineGenericMethod, since those types
        ' can use the method's own type parameters.
        Dim paramTypes As Type() = If(m.TypeParameters Is Nothing, ClrTypes(m.ParameterTypes, m.ParameterModes), Nothing)
        If m.IsConstructor Then
            If m.IsStatic Then
                ' A static constructor is always the parameterless type initializer, so its
                ' parameter list is not used.
                m.Builder = t.Builder.DefineTypeInitializer()
            Else
                Dim cb As ConstructorBuilder = t.Builder.DefineConstructor(attrs Or MethodAttributes.SpecialName Or MethodAttributes.RTSpecialName, CallingConventions.Standard, paramTypes)
                ' Delegate constructors and methods have no IL; the runtime supplies their
                ' implementation.
                If t.Kind = TypeKind.Delegate Then cb.SetImplementationFlags(MethodImplAttributes.Runtime Or MethodImplAttributes.Managed)
                m.Builder = cb
                For i As Integer = 0 To m.ParameterNames.Length - 1
                    ' Parameter positions start at 1, because position 0 stands for the return
                    ' value.
                    cb.DefineParameter(i + 1, If(m.ParameterModes(i) = VariableProperty.Out, ParameterAttributes.Out, ParameterAttributes.None), m.ParameterNames(i))
                Next
            End If
            ' Constructors return Nothing; their builder is stored only on m.Builder.
            Return Nothing
        End If
        Dim mb As MethodBuilder = If(m.TypeParameters IsNot Nothing, DefineGenericMethod(t, m, attrs), t.Builder.DefineMethod(m.Name, attrs, ClrType(m.ReturnType), paramTypes))
        If t.Kind = TypeKind.Delegate Then mb.SetImplementationFlags(MethodImplAttributes.Runtime Or MethodImplAttributes.Managed)
        For i As Integer = 0 To m.ParameterNames.Length - 1
            Dim pb As ParameterBuilder = mb.DefineParameter(i + 1, If(m.ParameterModes(i) = VariableProperty.Out, ParameterAttributes.Out, ParameterAttributes.None), m.ParameterNames(i))
            ' The last parameter of a params method is marked with ParamArrayAttribute.
            If m.HasParamArray AndAlso i = m.ParameterNames.Length - 1 Then pb.SetCustomAttribute(New CustomAttributeBuilder(GetType(ParamArrayAttribute).GetConstructor(Type.EmptyTypes), New Object() {}))
            Dim own As List(Of List(Of AttributeSection)) = ParameterAttributeSections(m.Declaration)
            ' When there are fewer attribute lists than parameters, the remaining parameters
            ' simply get no attributes.
            If i < own.Count Then
                For Each b As CustomAttributeBuilder In AttributeBuilders(own(i))
                    pb.SetCustomAttribute(b)
                Next
            End If
        Next
        ' Method-level attributes come only from a MethodDeclaration header.
        Dim d As MethodDeclaration = TryCast(m.Declaration, MethodDeclaration)
        If d IsNot Nothing Then
            For Each b As CustomAttributeBuilder In AttributeBuilders(d.Header.Attributes)
                mb.SetCustomAttribute(b)
            Next
        End If
        m.Builder = mb
        Return mb
    End Function

    ''' <summary>The attributes of the sections, bound by the checker, as builders.</summary>
    Private Function AttributeBuilders(ByVal sections As List(Of AttributeSection)) As List(Of CustomAttributeBuilder)
        ' Each bound attribute is stored in _info as {constructor symbol, list of named members},
        ' and attributes without an entry are skipped. Named arguments are paired with members in
        ' order through k: the first named argument goes to members(0), the next to members(1).
        Dim result As New List(Of CustomAttributeBuilder)
        If sections Is Nothing Then Return result
        For Each s As AttributeSection In sections
            For Each a As AttributeBase In s.Attributes
                Dim bound As Object = Nothing
                If Not _info.TryGetValue(a, bound) Then Continue For
                Dim ctor As MethodSymbol = DirectCast(DirectCast(bound, Object())(0), MethodSymbol)
                Dim members As List(Of MemberSymbol) = DirectCast(DirectCast(bound, Object())(1), List(Of MemberSymbol))
                Dim ea As EAttribute = DirectCast(a, EAttribute)
                Dim positional As New List(Of Object)
                Dim props As New List(Of PropertyInfo), propValues As New List(Of Object)
                Dim fields As New List(Of FieldInfo), fieldValues As New List(Of Object)
                Dim k As Integer = 0
                For Each arg As KeyValuePair(Of String, IExpression) In AttributeArguments(ea)
                        Dim x As Expression = DirectCast(arg.Value, Expression)
                        ' typeof arguments become runtime types. Constants are converted to the
                        ' converted type when there is one, otherwise to the result type; runtime
                        ' enums are boxed with Enum.ToObject, while values of declared enums stay
                        ' plain values.
                        Dim v As Object = If(TypeOf x Is TypeofExpression, ClrType(DirectCast(x.Symbol, Type)), x.ConstantValue)
                        Dim target As Type = If(x.ConvertedType, x.ResultType)
                        If x.IsConstant Then v = CSharpProvider.ConvertConstant(v, target, False, True)
                        If x.IsConstant AndAlso target IsNot Nothing AndAlso target.IsEnum AndAlso Not TypeOf target Is SourceType Then v = [Enum].ToObject(target, v)
                        ' An array creation with an initializer becomes a real array of its
                        ' constant elements.
                        If TypeOf x Is ArrayCreationExpression AndAlso DirectCast(x, ArrayCreationExpression).Initializer IsNot Nothing Then v = AttributeArray(DirectCast(x, ArrayCreationExpression))
                        If arg.Key Is Nothing Then
                            positional.Add(v)
                        Else
                            Dim m As MemberSymbol = members(k)
                            k += 1
                            If TypeOf m Is FieldSymbol Then
                                fields.Add(ClrField(DirectCast(m, FieldSymbol))) : fieldValues.Add(v)
                            Else
                                props.Add(DirectCast(m, PropertySymbol).Builder)
                                ' A property declared in source uses its builder; a property of an
                                ' existing type has no builder, so its reflection PropertyInfo is
                                ' used instead.
                                If props(props.Count - 1) Is Nothing Then props(props.Count - 1) = DirectCast(m.Info, PropertyInfo)
                                propValues.Add(v)
                            End If
                        End If
                Next
                ' For [Obsolete("x", true)] this builds the constructor with positional {"x",
                ' True} and empty property and field lists.
                result.Add(New CustomAttributeBuilder(DirectCast(ClrMethod(ctor), ConstructorInfo), positional.ToArray(), props.ToArray(), propValues.ToArray(), fields.ToArray(), fieldValues.ToArray()))
            Next
        Next
        Return result
    End Function
#End Region

#Region "Bodies"
    Private Sub EmitBodies(ByVal t As SourceType)
        ' Delegates, interfaces and enums get no IL bodies here.
        If t.Kind = TypeKind.Delegate OrElse t.Kind = TypeKind.Interface OrElse t.Kind = TypeKind.Enum Then Return
        Dim hasStaticConstructor As Boolean = False
        For Each m As MethodSymbol In AllMethods(t)
            If m.IsAbstract Then Continue For
            If m.IsConstructor AndAlso m.IsStatic Then hasStaticConstructor = True
            EmitBody(t, m)
        Next
        ' When there is no explicit static constructor but some static field or event field has an
        ' initializer, one .cctor is synthesized. A single one is enough, because EmitBody's
        ' constructor path runs every static initializer of the type, so the loop stops at the
        ' first such field.
        If Not hasStaticConstructor Then
            For Each m As MemberSymbol In t.Members
                Dim f As FieldSymbol = StaticInitialized(m)
                If f IsNot Nothing Then
                    Dim cctor As New MethodSymbol(".cctor", t, True, Nothing, Nothing, Nothing, GetType(Void), Type.EmptyTypes, New VariableProperty() {}, New String() {}, False, True)
                    cctor.Builder = t.Builder.DefineTypeInitializer()
                    EmitBody(t, cctor)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>The field of a member with an initializer to run in the static constructor; Nothing otherwise.</summary>
    Private Shared Function StaticInitialized(ByVal m As MemberSymbol) As FieldSymbol
        Dim f As FieldSymbol = TryCast(m, FieldSymbol)
        If TypeOf m Is EventSymbol Then f = DirectCast(m, EventSymbol).Field
        ' An event contributes its backing field. Decimal constants count because DefineField
        ' makes them InitOnly fields set at run time, while other constants are stored as literals
        ' and need no code.
        If f IsNot Nothing AndAlso f.IsStatic AndAlso (Not f.IsConstant OrElse f.FieldType Is GetType(Decimal)) AndAlso f.Initializer IsNot Nothing Then Return f
        Return Nothing
    End Function

    Private Sub EmitBody(ByVal t As SourceType, ByVal m As MethodSymbol)
        ' When EmitSpecialBody produces the body itself, none of the shared state below is
        ' touched.
        If EmitSpecialBody(t, m) Then Return
        Dim gen As ILGenerator = If(TypeOf m.Builder Is ConstructorBuilder, DirectCast(m.Builder, ConstructorBuilder).GetILGenerator(), DirectCast(m.Builder, MethodBuilder).GetILGenerator())
        _il = New ILWriter(gen, _asm)
        ListMethod(m)
        _emitMethod = m
        _type = t
        _returnLabel = _il.DefineLabel()
        ' Non-void methods get a return local that return paths can store into and the epilogue
        ' loads.
        _returnLocal = If(m.ReturnType Is GetType(Void), Nothing, _il.DeclareLocal(ClrType(m.ReturnType)))
        _emitTryDepth = 0
        BeginBody(m)
        If m.IsConstructor Then
            Dim target As Object = Nothing
            _info.TryGetValue(m, target)
            ' _info maps a constructor to the constructor it calls. When that target belongs to
            ' the same type, as with this(...), the target runs the field initializers, so they
            ' are skipped here to avoid running them twice. For A() : this(0), only A(int)
            ' initializes fields.
            Dim chained As Boolean = target IsNot Nothing AndAlso DirectCast(target, MethodSymbol).DeclaringType Is t
            For Each member As MemberSymbol In t.Members
                Dim f As FieldSymbol = If(TypeOf member Is EventSymbol, DirectCast(member, EventSymbol).Field, TryCast(member, FieldSymbol))
                ' Only initializers that match the constructor's staticness run: instance fields
                ' in instance constructors, static fields in the static one. Non-decimal constants
                ' are skipped.
                If f Is Nothing OrElse (f.IsConstant AndAlso f.FieldType IsNot GetType(Decimal)) OrElse f.Initializer Is Nothing OrElse f.IsStatic <> m.IsStatic OrElse chained Then Continue For
                If Not f.IsStatic Then _il.Emit(OpCodes.Ldarg_0)
                EmitInitializer(f.Initializer, f.FieldType)
                _il.Emit(If(f.IsStatic, OpCodes.Stsfld, OpCodes.Stfld), ClrField(f))
            Next
            ' Field initializers are emitted before the call to the base or this constructor, so
            ' fields are set before that constructor runs.
            If target IsNot Nothing Then
                Dim ctor As MethodSymbol = DirectCast(target, MethodSymbol)
                Dim init As ConstructorInitializer = Nothing
                If TypeOf m.Declaration Is ConstructorDeclaration Then init = DirectCast(m.Declaration, ConstructorDeclaration).Declarator.Initializer
                _il.Emit(OpCodes.Ldarg_0)
                EmitArguments(ctor, If(init Is Nothing OrElse init.Arguments Is Nothing, New List(Of IExpression), init.Arguments), If(init, CType(m.Declaration, Object)))
                _il.Emit(OpCodes.Call, ClrMethod(ctor))
            ElseIf t.Kind = TypeKind.Struct AndAlso StructThisArguments(m) = 0 Then
                ' a struct's ": this()": all fields zero
                _il.Emit(OpCodes.Ldarg_0)
                _il.Emit(OpCodes.Initobj, ClrType(t))
            End If
        End If
        If m.Body IsNot Nothing Then
            EmitStatement(m.Body)
        ElseIf TypeOf m.Declaration Is VariableDeclarator OrElse TypeOf m.Declaration Is InterfaceEventDeclaration OrElse (m.Name.StartsWith("add_") OrElse m.Name.StartsWith("remove_")) AndAlso m.Declaration Is Nothing Then
            EmitEventAccessor(t, m)
        End If
        ' The end: where returns from try blocks leave to, and a target for jumps past the last statement.
        _il.MarkLabel(_returnLabel)
        If _returnLocal IsNot Nothing Then _il.Emit(OpCodes.Ldloc, _returnLocal)
        _il.Emit(OpCodes.Ret)
        ListMethodEnd()
    End Sub

    ''' <summary>The add or remove method of a field-like event: combine or remove the handler on the field.</summary>
    Private Sub EmitEventAccessor(ByVal t As SourceType, ByVal m As MethodSymbol)
        Dim ev As EventSymbol = Nothing
        ' Finds the event whose adder or remover is m; if several matched, the last one would be
        ' used.
        For Each member As MemberSymbol In t.Members
            If TypeOf member Is EventSymbol AndAlso (DirectCast(member, EventSymbol).Adder Is m OrElse DirectCast(member, EventSymbol).Remover Is m) Then ev = DirectCast(member, EventSymbol)
        Next
        Dim f As FieldInfo = ClrField(ev.Field)
        Dim op As String = If(m Is ev.Adder, "Combine", "Remove")
        ' This first ldarg.0 stays on the stack for the final stfld, while the one after it is
        ' consumed by ldfld.
        If Not ev.IsStatic Then _il.Emit(OpCodes.Ldarg_0)
        If ev.IsStatic Then _il.Emit(OpCodes.Ldsfld, f) Else _il.Emit(OpCodes.Ldarg_0) : _il.Emit(OpCodes.Ldfld, f)
        ' The handler is argument 0 of a static accessor and argument 1 of an instance one, since
        ' argument 0 is then this.
        _il.EmitArgument(OpCodes.Ldarg, If(ev.IsStatic, 0, 1))
        _il.Emit(OpCodes.Call, GetType([Delegate]).GetMethod(op, New Type() {GetType([Delegate]), GetType([Delegate])}))
        ' Delegate.Combine and Delegate.Remove return Delegate, so the result is cast back to the
        ' event type before it is stored.
        _il.Emit(OpCodes.Castclass, ClrType(ev.EventType))
        _il.Emit(If(ev.IsStatic, OpCodes.Stsfld, OpCodes.Stfld), f)
    End Sub

    Private Sub EmitInitializer(ByVal init As IExpression, ByVal t As Type)
        ' A bare array initializer, as in int[] a = {1, 2}, has no type of its own, so the field's
        ' type supplies it.
        If TypeOf init Is ArrayInitializer Then
            EmitNewArray(t, Nothing, DirectCast(init, ArrayInitializer))
        Else
            EmitExpr(init)
        End If
    End Sub
#End Region

#Region "Conversions and constants"
    ''' <summary>Emits the conversion of the value on the stack from one type to another (implicit or explicit).</summary>
    Private Sub EmitConvert(ByVal from As Type, ByVal [to] As Type, ByVal checked As Boolean)
        ' Nothing is emitted when either type is missing, when the types are the same, or when
        ' converting to Void. User-defined conversions are tried before the built-in ones.
        If from Is Nothing OrElse [to] Is Nothing OrElse from Is [to] OrElse [to] Is GetType(Void) Then Return
        If EmitDeclaredConversion(from, [to], checked) Then Return
        If from.IsValueType Then
            If Not [to].IsValueType Then
                _il.Emit(OpCodes.Box, ClrType(from))
                Return
            End If
            Dim f As Type = CSharpProvider.Underlying(from)
            Dim t As Type = CSharpProvider.Underlying([to])
            ' Decimal conversions call Decimal's op_Implicit or op_Explicit operator that matches
            ' both types, e.g. int to decimal finds op_Implicit(Int32) and decimal to int finds
            ' op_Explicit returning Int32. If no operator matches, nothing is emitted.
            If f Is GetType(Decimal) OrElse t Is GetType(Decimal) Then
                If f Is t Then Return
                For Each name As String In New String() {"op_Implicit", "op_Explicit"}
                    For Each mi As MethodInfo In GetType(Decimal).GetMember(name, BindingFlags.Public Or BindingFlags.Static)
                        If mi.ReturnType Is t AndAlso mi.GetParameters()(0).ParameterType Is f Then
                            _il.Emit(OpCodes.Call, mi)
                            Return
                        End If
                    Next
                Next
                Return
            End If
            ' The overflow-checking form is used only for an explicit conversion in a checked
            ' context; implicit numeric conversions cannot overflow.
            EmitNumericConversion(CSharpProvider.NumericCode(f), CSharpProvider.NumericCode(t), checked AndAlso Not CSharpProvider.ImplicitNumeric(f, t))
        ElseIf [to].IsValueType Then
            ' A reference converted to a value type is unboxed, and a reference conversion that is
            ' not implicit is cast.
            _il.Emit(OpCodes.Unbox_Any, ClrType([to]))
        ElseIf Not CSharpProvider.ImplicitReference(from, [to]) Then
            _il.Emit(OpCodes.Castclass, ClrType([to]))
        End If
    End Sub

    Private Sub EmitNumericConversion(ByVal f As TypeCode, ByVal t As TypeCode, ByVal checked As Boolean)
        If f = t OrElse f = TypeCode.Empty OrElse t = TypeCode.Empty Then Return
        Dim fromUnsigned As Boolean = f = TypeCode.Char OrElse f = TypeCode.Byte OrElse f = TypeCode.UInt16 OrElse f = TypeCode.UInt32 OrElse f = TypeCode.UInt64
        Dim fromFloat As Boolean = f = TypeCode.Single OrElse f = TypeCode.Double
        Select Case t
            Case TypeCode.Single, TypeCode.Double
                ' An unsigned source is first reinterpreted as unsigned, so uint 4294967295
                ' becomes 4294967295.0 rather than -1.0.
                If fromUnsigned Then _il.Emit(OpCodes.Conv_R_Un)
                _il.Emit(If(t = TypeCode.Single, OpCodes.Conv_R4, OpCodes.Conv_R8))
                Return
        End Select
        If checked Then
            Dim ops As OpCode()
            If fromUnsigned Then
                ops = {OpCodes.Conv_Ovf_U2_Un, OpCodes.Conv_Ovf_I1_Un, OpCodes.Conv_Ovf_U1_Un, OpCodes.Conv_Ovf_I2_Un, OpCodes.Conv_Ovf_U2_Un, OpCodes.Conv_Ovf_I4_Un, OpCodes.Conv_Ovf_U4_Un, OpCodes.Conv_Ovf_I8_Un, OpCodes.Conv_Ovf_U8_Un}
            Else
                ops = {OpCodes.Conv_Ovf_U2, OpCodes.Conv_Ovf_I1, OpCodes.Conv_Ovf_U1, OpCodes.Conv_Ovf_I2, OpCodes.Conv_Ovf_U2, OpCodes.Conv_Ovf_I4, OpCodes.Conv_Ovf_U4, OpCodes.Conv_Ovf_I8, OpCodes.Conv_Ovf_U8}
            End If
            ' The table is indexed by t - TypeCode.Char, which maps Char 4 to index 0 through
            ' UInt64 12 to index 8; float targets returned earlier. A checked long-to-int
            ' conversion has t = Int32 = 9, which gives index 5 and Conv_Ovf_I4.
            _il.Emit(ops(t - TypeCode.Char))
            Return
        End If
        Dim is64 As Boolean = f = TypeCode.Int64 OrElse f = TypeCode.UInt64
        Select Case t
            Case TypeCode.SByte : _il.Emit(OpCodes.Conv_I1)
            Case TypeCode.Byte : _il.Emit(OpCodes.Conv_U1)
            Case TypeCode.Int16 : _il.Emit(OpCodes.Conv_I2)
            Case TypeCode.UInt16, TypeCode.Char : _il.Emit(OpCodes.Conv_U2)
            ' Values narrower than 32 bits are already int32 on the stack, so 32-bit targets need
            ' a conversion only from 64-bit or floating sources.
            Case TypeCode.Int32 : If is64 OrElse fromFloat Then _il.Emit(OpCodes.Conv_I4)
            Case TypeCode.UInt32 : If is64 OrElse fromFloat Then _il.Emit(OpCodes.Conv_U4)
            Case TypeCode.Int64, TypeCode.UInt64
                If fromFloat Then
                    _il.Emit(If(t = TypeCode.Int64, OpCodes.Conv_I8, OpCodes.Conv_U8))
                ElseIf Not is64 Then
                    ' A 32-bit or narrower source is widened: zero-extended when unsigned,
                    ' sign-extended otherwise, so uint 4294967295 becomes long 4294967295. Between
                    ' the two 64-bit types nothing is emitted.
                    _il.Emit(If(fromUnsigned, OpCodes.Conv_U8, OpCodes.Conv_I8))
                End If
        End Select
    End Sub

    ''' <summary>Pushes a constant of type <paramref name="t"/> (an enum: its underlying value).</summary>
    Private Sub EmitConstant(ByVal v As Object, ByVal t As Type)
        If v Is Nothing Then
            _il.Emit(OpCodes.Ldnull)
            Return
        End If
        ' The value is converted to the target type first, so its runtime type chooses the
        ' instruction below.
        v = CSharpProvider.ConvertConstant(v, t, False, True)
        If TypeOf v Is String Then
            _il.Emit(OpCodes.Ldstr, DirectCast(v, String))
        ElseIf TypeOf v Is Boolean Then
            _il.Emit(OpCodes.Ldc_I4, If(CBool(v), 1, 0))
        ElseIf TypeOf v Is Single Then
            _il.Emit(OpCodes.Ldc_R4, CSng(v))
        ElseIf TypeOf v Is Double Then
            _il.Emit(OpCodes.Ldc_R8, CDbl(v))
        ElseIf TypeOf v Is Long Then
            _il.Emit(OpCodes.Ldc_I8, CLng(v))
        ElseIf TypeOf v Is ULong Then
            ' ldc.i8 and ldc.i4 take signed operands, so unsigned values are pushed as the same
            ' bit pattern; uint 4294967295 is emitted as -1.
            _il.Emit(OpCodes.Ldc_I8, BitConverter.ToInt64(BitConverter.GetBytes(CULng(v)), 0))
        ElseIf TypeOf v Is UInteger Then
            _il.Emit(OpCodes.Ldc_I4, BitConverter.ToInt32(BitConverter.GetBytes(CUInt(v)), 0))
        ElseIf TypeOf v Is Char Then
            _il.Emit(OpCodes.Ldc_I4, AscW(CChar(v)))
        ElseIf TypeOf v Is Decimal Then
            ' Decimals are built at run time through Decimal(lo, mid, hi, isNegative, scale); 1.5m
            ' pushes 15, 0, 0, 0, 1.
            Dim bits As Integer() = Decimal.GetBits(CDec(v))
            For i As Integer = 0 To 2
                _il.Emit(OpCodes.Ldc_I4, bits(i))
            Next
            _il.Emit(OpCodes.Ldc_I4, If(bits(3) < 0, 1, 0))
            _il.Emit(OpCodes.Ldc_I4, (bits(3) >> 16) And &HFF)
            _il.Emit(OpCodes.Newobj, GetType(Decimal).GetConstructor(New Type() {GetType(Integer), GetType(Integer), GetType(Integer), GetType(Boolean), GetType(Byte)}))
        Else
            ' The remaining integral values fit into an int32 and are pushed as one.
            _il.Emit(OpCodes.Ldc_I4, Convert.ToInt32(v))
        End If
    End Sub
#End Region
End Class

End Namespace
