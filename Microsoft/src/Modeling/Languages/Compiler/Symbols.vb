' Holds the symbol types that checking and code generation share. SourceType and ConstructedType
' derive from TypeDelegator, so declared types, arrays and generic instantiations built over them
' answer the same System.Type questions as imported reflection types. ConstructedType calls back
' into the LanguageCompiler for substitution and for making further constructed types.
' MemberSymbol and its subclasses describe fields, methods, properties and events either from a
' declaration, whose Builder is filled at generation, or from a reflection MemberInfo. Scope links
' namespace, type and block scopes into a parent chain; only block scopes carry locals.
' MethodGroup carries the candidate methods of a name to overload resolution.
Imports System.Reflection
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.TypeMembers

Namespace Modeling.Languages

''' <summary>The kinds of declared types.</summary>
Public Enum TypeKind
    [Class]
    [Struct]
    [Interface]
    [Enum]
    [Delegate]
End Enum

''' <summary>
''' A type the sources declare. It is a System.Type, so the rules treat declared and imported types
''' alike (BaseType, GetInterfaces, IsValueType, IsEnum ...); Builder is set by code generation.
''' </summary>
Partial Public Class SourceType
    Inherits TypeDelegator

    Private _name As String
    Private _namespace As String
    ''' <summary>
    ''' The containing declared type of a nested type, or Nothing at top level; it decides the "+"
    ''' form of FullName and the Nested* visibility flags.
    ''' </summary>
    Private _enclosing As SourceType
    Private _kind As TypeKind
    ''' <summary>
    ''' Set only through SetBaseType; while Nothing, GetInterfaces inherits no interfaces and
    ''' BaseType reports Nothing.
    ''' </summary>
    Private _baseType As Type
    ''' <summary>
    ''' Only the interfaces named directly; GetInterfaces adds the inherited ones.
    ''' </summary>
    Private _interfaces As New List(Of Type)
    Private _declarations As New List(Of TypeMembers.ModifiedDeclaration)
    Private _scopes As New List(Of Scope)
    ''' <summary>
    ''' The modifiers written on the type's declarations; HasModifier and GetAttributeFlagsImpl read
    ''' them.
    ''' </summary>
    Private _modifiers As New List(Of MemberModifierCode)
    Private _members As New List(Of MemberSymbol)
    Private _nestedTypes As New List(Of SourceType)
    Private _enumUnderlyingType As Type
    Private _builder As TypeBuilder

    Public Sub New(ByVal name As String, ByVal [namespace] As String, ByVal enclosing As SourceType, ByVal kind As TypeKind)
        ' TypeDelegator needs a type to delegate to; members not overridden in this class are
        ' answered by Object.
        MyBase.New(GetType(Object))
        _name = name
        _namespace = [namespace]
        _enclosing = enclosing
        _kind = kind
    End Sub

    Public ReadOnly Property Kind() As TypeKind
        Get
            Return _kind
        End Get
    End Property

    ''' <summary>The declarations of the type (more than one for a partial class), and the scope each stands in.</summary>
    Public ReadOnly Property Declarations() As List(Of TypeMembers.ModifiedDeclaration)
        Get
            Return _declarations
        End Get
    End Property

    Public ReadOnly Property Scopes() As List(Of Scope)
        Get
            Return _scopes
        End Get
    End Property

    Public ReadOnly Property Modifiers() As List(Of MemberModifierCode)
        Get
            Return _modifiers
        End Get
    End Property

    ''' <summary>The members declared, in source order.</summary>
    Public ReadOnly Property Members() As List(Of MemberSymbol)
        Get
            Return _members
        End Get
    End Property

    Public ReadOnly Property NestedTypes() As List(Of SourceType)
        Get
            Return _nestedTypes
        End Get
    End Property

    Public ReadOnly Property Interfaces() As List(Of Type)
        Get
            Return _interfaces
        End Get
    End Property

    Public Property Builder() As TypeBuilder
        Get
            Return _builder
        End Get
        Set(ByVal value As TypeBuilder)
            _builder = value
        End Set
    End Property

    Public Sub SetBaseType(ByVal value As Type)
        _baseType = value
    End Sub

    Public Property EnumUnderlyingType() As Type
        Get
            Return _enumUnderlyingType
        End Get
        Set(ByVal value As Type)
            _enumUnderlyingType = value
        End Set
    End Property

    Public Function HasModifier(ByVal m As MemberModifierCode) As Boolean
        Return _modifiers.Contains(m)
    End Function

    Public Overrides ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public Overrides ReadOnly Property [Namespace]() As String
        Get
            Return _namespace
        End Get
    End Property

    Public Overrides ReadOnly Property FullName() As String
        Get
            ' A nested type B in A in namespace N gives "N.A+B"; the enclosing type's own FullName
            ' supplies the namespace.
            If _enclosing IsNot Nothing Then Return _enclosing.FullName & "+" & _name
            ' A top-level type in the global namespace, whose namespace is Nothing or "", is named
            ' by its simple name alone.
            Return If(String.IsNullOrEmpty(_namespace), _name, _namespace & "." & _name)
        End Get
    End Property

    Public Overrides ReadOnly Property DeclaringType() As Type
        Get
            Return _enclosing
        End Get
    End Property

    Public Overrides ReadOnly Property BaseType() As Type
        Get
            Return _baseType
        End Get
    End Property

    Public Overrides ReadOnly Property UnderlyingSystemType() As Type
        Get
            ' Returning Me rather than the delegated Object keeps Type.Equals, which compares
            ' underlying system types, from treating this type as Object or as another declared
            ' type.
            Return Me
        End Get
    End Property

    ''' <summary>Every interface the type implements, those of its base types and base interfaces included.</summary>
    Public Overrides Function GetInterfaces() As Type()
        Return AllInterfaces(_baseType, _interfaces)
    End Function

    ''' <summary>The interfaces of the base type, then each interface given with its own base interfaces, once each.</summary>
    Friend Shared Function AllInterfaces(ByVal baseType As Type, ByVal interfaces As IEnumerable(Of Type)) As Type()
        Dim all As New List(Of Type)
        ' The base type's interfaces come first and are taken as given, without checking them
        ' against each other.
        If baseType IsNot Nothing Then all.AddRange(baseType.GetInterfaces())
        For Each i As Type In interfaces
            ' Contains uses Equals, so an interface already inherited from the base or listed
            ' through another interface is not added twice.
            If Not all.Contains(i) Then all.Add(i)
            ' For reflection types and for SourceType, GetInterfaces already returns the full
            ' inherited set, so one level is enough: naming IList(Of T) adds ICollection(Of T),
            ' IEnumerable(Of T) and IEnumerable.
            For Each j As Type In i.GetInterfaces()
                If Not all.Contains(j) Then all.Add(j)
            Next
        Next
        Return all.ToArray()
    End Function

    Protected Overrides Function IsValueTypeImpl() As Boolean
        ' Enums count as value types as well as structs; classes, interfaces and delegates do not.
        Return _kind = TypeKind.Struct OrElse _kind = TypeKind.Enum
    End Function

    Public Overrides Function GetEnumUnderlyingType() As Type
        Return _enumUnderlyingType
    End Function

    Protected Overrides Function GetAttributeFlagsImpl() As TypeAttributes
        ' Top level: public gives Public, anything else NotPublic. Nested: public gives
        ' NestedPublic, protected with internal NestedFamORAssem, protected NestedFamily, internal
        ' NestedAssembly, and no access modifier NestedPrivate.
        Dim a As TypeAttributes = If(_enclosing Is Nothing, If(HasModifier(MemberModifierCode.Public), TypeAttributes.Public, TypeAttributes.NotPublic), _
            If(HasModifier(MemberModifierCode.Public), TypeAttributes.NestedPublic, If(HasModifier(MemberModifierCode.Protected), _
            If(HasModifier(MemberModifierCode.Internal), TypeAttributes.NestedFamORAssem, TypeAttributes.NestedFamily), _
            If(HasModifier(MemberModifierCode.Internal), TypeAttributes.NestedAssembly, TypeAttributes.NestedPrivate))))
        Select Case _kind
            Case TypeKind.Interface
                ' Interfaces are always marked abstract as well.
                a = a Or TypeAttributes.Interface Or TypeAttributes.Abstract
            Case TypeKind.Class
                ' A static class becomes abstract and sealed both, which keeps it from being
                ' instantiated or derived from.
                If HasModifier(MemberModifierCode.Abstract) OrElse HasModifier(MemberModifierCode.Static) Then a = a Or TypeAttributes.Abstract
                If HasModifier(MemberModifierCode.Sealed) OrElse HasModifier(MemberModifierCode.Static) Then a = a Or TypeAttributes.Sealed
                ' An explicit static constructor runs exactly at the first use of the class (no beforefieldinit).
                If Not _members.Exists(Function(m) m.IsStatic AndAlso TypeOf m Is MethodSymbol AndAlso DirectCast(m, MethodSymbol).IsConstructor) Then a = a Or TypeAttributes.BeforeFieldInit
            Case Else
                ' Structs, enums and delegates are always sealed.
                a = a Or TypeAttributes.Sealed
                ' Structs follow the same beforefieldinit rule as classes; enums and delegates
                ' never get the flag.
                If _kind = TypeKind.Struct AndAlso Not _members.Exists(Function(m) m.IsStatic AndAlso TypeOf m Is MethodSymbol AndAlso DirectCast(m, MethodSymbol).IsConstructor) Then a = a Or TypeAttributes.BeforeFieldInit
        End Select
        Return a
    End Function

    Public Overrides Function ToString() As String
        Return FullName
    End Function
End Class

''' <summary>
''' An array or a constructed generic type one of whose parts is a declared type (an imported
''' definition with imported arguments is an ordinary System.Type). Made once per shape by
''' LanguageCompiler.MakeArrayType / MakeGenericType, so types compare with Is.
''' </summary>
Partial Public Class ConstructedType
    Inherits TypeDelegator

    ''' <summary>
    ''' The code treats the type as an array exactly when this is set; otherwise _definition and
    ''' _arguments describe a generic instantiation.
    ''' </summary>
    Private _element As Type
    ''' <summary>
    ''' The array's dimension count; 1 for a vector.
    ''' </summary>
    Private _rank As Integer
    Private _definition As Type
    Private _arguments As Type()
    ''' <summary>
    ''' Used to substitute arguments into the definition's base type and interfaces and to build the
    ''' generic collection interfaces of arrays.
    ''' </summary>
    Private _compiler As LanguageCompiler

    Public Sub New(ByVal compiler As LanguageCompiler, ByVal element As Type, ByVal rank As Integer, ByVal definition As Type, ByVal arguments As Type())
        ' As in SourceType, anything not overridden here is answered by Object.
        MyBase.New(GetType(Object))
        _compiler = compiler
        _element = element
        _rank = rank
        _definition = definition
        _arguments = arguments
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The commas are rank minus one: rank 1 gives "[]", rank 2 gives "[,]".
            If _element IsNot Nothing Then Return _element.Name & "[" & New String(","c, _rank - 1) & "]"
            Return _definition.Name
        End Get
    End Property

    Public Overrides ReadOnly Property [Namespace]() As String
        Get
            Return If(_element IsNot Nothing, _element.Namespace, _definition.Namespace)
        End Get
    End Property

    Public Overrides ReadOnly Property FullName() As String
        Get
            If _element IsNot Nothing Then Return _element.FullName & "[" & New String(","c, _rank - 1) & "]"
            Dim args As New List(Of String)
            For Each a As Type In _arguments
                args.Add(a.FullName)
            Next
            ' The arguments' full names are joined inside one bracket pair, e.g. a definition
            ' "N.G`2" with arguments "N.A" and "N.B" gives "N.G`2[N.A,N.B]".
            Return _definition.FullName & "[" & String.Join(",", args.ToArray()) & "]"
        End Get
    End Property

    Public Overrides ReadOnly Property BaseType() As Type
        Get
            ' Every array derives from System.Array.
            If _element IsNot Nothing Then Return GetType(Array)
            ' The definition's base type is passed to the compiler's Substitute together with this
            ' instantiation's arguments.
            Return _compiler.Substitute(_definition.BaseType, _arguments, Nothing)
        End Get
    End Property

    Public Overrides ReadOnly Property UnderlyingSystemType() As Type
        Get
            Return Me
        End Get
    End Property

    Public Overrides Function GetInterfaces() As Type()
        Dim result As New List(Of Type)
        If _element IsNot Nothing Then
            ' An array first takes all of System.Array's interfaces.
            result.AddRange(GetType(Array).GetInterfaces())
            For Each g As Type In New Type() {GetType(IList(Of )), GetType(ICollection(Of )), GetType(IEnumerable(Of ))}
                ' The loop runs for every rank but adds the generic collection interfaces of the
                ' element only for rank 1. They are made through the compiler so each is the one
                ' shared instance for that shape.
                If _rank = 1 Then result.Add(_compiler.MakeGenericType(g, New Type() {_element}))
            Next
        Else
            For Each i As Type In _definition.GetInterfaces()
                ' Each interface of the definition goes through Substitute with this
                ' instantiation's arguments, in the definition's order.
                result.Add(_compiler.Substitute(i, _arguments, Nothing))
            Next
        End If
        Return result.ToArray()
    End Function

    Protected Overrides Function IsArrayImpl() As Boolean
        Return _element IsNot Nothing
    End Function

    Protected Overrides Function HasElementTypeImpl() As Boolean
        Return _element IsNot Nothing
    End Function

    Public Overrides Function GetElementType() As Type
        Return _element
    End Function

    Public Overrides Function GetArrayRank() As Integer
        Return _rank
    End Function

    Protected Overrides Function IsValueTypeImpl() As Boolean
        ' Arrays are reference types; an instantiation is a value type exactly when its definition
        ' is.
        Return _element Is Nothing AndAlso _definition.IsValueType
    End Function

    Public Overrides ReadOnly Property IsGenericType() As Boolean
        Get
            ' True for instantiations and false for arrays, since only instantiations carry a
            ' definition.
            Return _definition IsNot Nothing
        End Get
    End Property

    Public Overrides Function GetGenericTypeDefinition() As Type
        Return _definition
    End Function

    Public Overrides Function GetGenericArguments() As Type()
        ' An array has no arguments and returns the empty array rather than Nothing.
        Return If(_arguments, Type.EmptyTypes)
    End Function

    Protected Overrides Function GetAttributeFlagsImpl() As TypeAttributes
        ' Arrays get fixed flags; an instantiation copies the flags of its definition.
        If _element IsNot Nothing Then Return TypeAttributes.Public Or TypeAttributes.Sealed Or TypeAttributes.Serializable
        Return _definition.Attributes
    End Function

    Public Overrides Function ToString() As String
        Return FullName
    End Function
End Class

''' <summary>A namespace named in the program or by a loaded assembly.</summary>
Public Class NamespaceSymbol
    ''' <summary>
    ''' The namespace's name as written; ToString prefixes it with "namespace ".
    ''' </summary>
    Private _name As String

    Public Sub New(ByVal name As String)
        _name = name
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return "namespace " & _name
    End Function
End Class

''' <summary>
''' A member of a type: declared (Declaration is its node, Builder is set by code generation) or
''' imported (Info is its reflection object; when the member was found through a constructed
''' type with declared arguments, Info belongs to the generic definition and the types here are
''' substituted).
''' </summary>
Public MustInherit Class MemberSymbol
    Private _name As String
    Private _declaringType As Type
    Private _isStatic As Boolean
    ''' <summary>
    ''' Set for a declared member; Nothing for an imported one.
    ''' </summary>
    Private _declaration As Ast
    ''' <summary>
    ''' Set for an imported member; Nothing for a declared one, which is how IsAbstract, IsVirtual
    ''' and IsReadOnly choose their branch.
    ''' </summary>
    Private _info As MemberInfo
    Private _modifiers As List(Of MemberModifierCode)

    Protected Sub New(ByVal name As String, ByVal declaringType As Type, ByVal isStatic As Boolean, ByVal declaration As Ast, ByVal info As MemberInfo, ByVal modifiers As List(Of MemberModifierCode))
        _name = name
        _declaringType = declaringType
        _isStatic = isStatic
        _declaration = declaration
        _info = info
        ' A missing list becomes an empty one, so HasModifier never meets Nothing.
        _modifiers = If(modifiers, New List(Of MemberModifierCode))
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property DeclaringType() As Type
        Get
            Return _declaringType
        End Get
    End Property

    ''' <summary>
    ''' Settable, unlike the other identity properties, so the static flag can be changed after
    ''' construction.
    ''' </summary>
    Public Property IsStatic() As Boolean
        Get
            Return _isStatic
        End Get
        Set(ByVal value As Boolean)
            _isStatic = value
        End Set
    End Property

    Public ReadOnly Property Declaration() As Ast
        Get
            Return _declaration
        End Get
    End Property

    Public ReadOnly Property Info() As MemberInfo
        Get
            Return _info
        End Get
    End Property

    Public ReadOnly Property Modifiers() As List(Of MemberModifierCode)
        Get
            Return _modifiers
        End Get
    End Property

    Public Function HasModifier(ByVal m As MemberModifierCode) As Boolean
        Return _modifiers.Contains(m)
    End Function

    ''' <summary>The type name as C# writes it, for messages and listings.</summary>
    Public Shared Function TypeName(ByVal t As Type) As String
        ' Delegates to the C# provider so messages and listings show types in C# form.
        Return Microsoft.Modeling.CSharp.CSharpProvider.TypeName(t)
    End Function
End Class

''' <summary>A field, a constant (IsConstant, with ConstantValue) or an enum member.</summary>
Public Class FieldSymbol
    Inherits MemberSymbol

    Private _fieldType As Type
    Private _isConstant As Boolean
    Private _constantValue As Object
    Private _initializer As IExpression
    Private _builder As FieldInfo
    ''' <summary>
    ''' Starts at 0 for a declared field; imported constants are set to 2 here because their value
    ''' is already known.
    ''' </summary>
    Private _state As Integer

    Public Sub New(ByVal name As String, ByVal declaringType As Type, ByVal fieldType As Type, ByVal isStatic As Boolean, ByVal isConstant As Boolean, ByVal declaration As Ast, ByVal info As FieldInfo, ByVal modifiers As List(Of MemberModifierCode), ByVal initializer As IExpression)
        MyBase.New(name, declaringType, isStatic, declaration, info, modifiers)
        _fieldType = fieldType
        _isConstant = isConstant
        _initializer = initializer
        ' An imported const field is a literal; its value is read straight from metadata.
        If info IsNot Nothing AndAlso info.IsLiteral Then
            _isConstant = True
            _constantValue = info.GetRawConstantValue()
            _state = 2
        ElseIf info IsNot Nothing AndAlso info.IsStatic AndAlso info.IsInitOnly AndAlso info.FieldType.FullName = "System.Decimal" Then
            ' A decimal constant (decimal.MaxValue) is a static readonly field with a DecimalConstantAttribute.
            For Each a As CustomAttributeData In CustomAttributeData.GetCustomAttributes(info)
                ' Only a DecimalConstantAttribute supplies the value; any other attribute on the
                ' field is skipped.
                If a.Constructor.DeclaringType.FullName <> "System.Runtime.CompilerServices.DecimalConstantAttribute" Then Continue For
                Dim bits(2) As Integer
                ' The attribute's arguments are ordered scale, sign, high, middle, low, so i = 0,
                ' 1, 2 reads arguments 4, 3, 2 and fills bits as low, middle, high, the order the
                ' Decimal constructor wants.
                For i As Integer = 0 To 2
                    Dim v As Object = a.ConstructorArguments(4 - i).Value
                    ' A uint argument is reinterpreted bit for bit as a signed int: 4294967295
                    ' becomes -1, keeping all 32 bits.
                    bits(i) = If(TypeOf v Is UInteger, BitConverter.ToInt32(BitConverter.GetBytes(CUInt(v)), 0), CInt(v))
                Next
                _isConstant = True
                ' A nonzero sign byte means negative; the scale byte is the count of decimal
                ' places.
                _constantValue = New Decimal(bits(0), bits(1), bits(2), CByte(a.ConstructorArguments(1).Value) <> 0, CByte(a.ConstructorArguments(0).Value))
                _state = 2
            Next
        End If
    End Sub

    ''' <summary>
    ''' Settable so the type can be filled in after the symbol is created.
    ''' </summary>
    Public Property FieldType() As Type
        Get
            Return _fieldType
        End Get
        Set(ByVal value As Type)
            _fieldType = value
        End Set
    End Property

    Public ReadOnly Property IsConstant() As Boolean
        Get
            Return _isConstant
        End Get
    End Property

    ''' <summary>
    ''' Set here for imported constants and through the setter for declared ones once evaluated.
    ''' </summary>
    Public Property ConstantValue() As Object
        Get
            Return _constantValue
        End Get
        Set(ByVal value As Object)
            _constantValue = value
        End Set
    End Property

    ''' <summary>For a declared constant: 0 not evaluated, 1 being evaluated, 2 done.</summary>
    Public Property State() As Integer
        Get
            Return _state
        End Get
        Set(ByVal value As Integer)
            _state = value
        End Set
    End Property

    Public ReadOnly Property Initializer() As IExpression
        Get
            Return _initializer
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean
        Get
            ' A declared field is read-only through its modifier; an imported one through the
            ' reflection init-only flag.
            Return HasModifier(MemberModifierCode.ReadOnly) OrElse (Info IsNot Nothing AndAlso DirectCast(Info, FieldInfo).IsInitOnly)
        End Get
    End Property

    Public Property Builder() As FieldInfo
        Get
            Return _builder
        End Get
        Set(ByVal value As FieldInfo)
            _builder = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' A constant shows "const " and never "static ", although constants are static.
        Return If(_isConstant, "const ", If(IsStatic, "static ", "")) & TypeName(_fieldType) & " " & TypeName(DeclaringType) & "." & Name
    End Function
End Class

''' <summary>A method, constructor, accessor or delegate method, declared or imported.</summary>
Partial Public Class MethodSymbol
    Inherits MemberSymbol

    Private _returnType As Type
    Private _parameterTypes As Type()
    ''' <summary>
    ''' One entry per parameter type; VariableProperty.None marks a by-value parameter.
    ''' </summary>
    Private _parameterModes As VariableProperty()
    Private _parameterNames As String()
    Private _hasParamArray As Boolean
    Private _isConstructor As Boolean
    ''' <summary>
    ''' Set together with TypeArguments for an instantiated generic method.
    ''' </summary>
    Private _genericDefinition As MethodSymbol
    Private _typeArguments As Type()
    ''' <summary>
    ''' The statement body of a declared method; imported methods have none.
    ''' </summary>
    Private _body As Statements.Block
    Private _builder As MethodBase
    Private _implementsInterface As Boolean
    Private _parameters As List(Of ParameterSymbol)

    Public Sub New(ByVal name As String, ByVal declaringType As Type, ByVal isStatic As Boolean, ByVal declaration As Ast, ByVal info As MethodBase, ByVal modifiers As List(Of MemberModifierCode), _
                   ByVal returnType As Type, ByVal parameterTypes As Type(), ByVal parameterModes As VariableProperty(), ByVal parameterNames As String(), ByVal hasParamArray As Boolean, ByVal isConstructor As Boolean)
        MyBase.New(name, declaringType, isStatic, declaration, info, modifiers)
        _returnType = returnType
        _parameterTypes = parameterTypes
        _parameterModes = parameterModes
        _parameterNames = parameterNames
        _hasParamArray = hasParamArray
        _isConstructor = isConstructor
    End Sub

    Public ReadOnly Property ReturnType() As Type
        Get
            Return _returnType
        End Get
    End Property

    Public ReadOnly Property ParameterTypes() As Type()
        Get
            Return _parameterTypes
        End Get
    End Property

    Public ReadOnly Property ParameterModes() As VariableProperty()
        Get
            Return _parameterModes
        End Get
    End Property

    Public ReadOnly Property ParameterNames() As String()
        Get
            Return _parameterNames
        End Get
    End Property

    Public ReadOnly Property HasParamArray() As Boolean
        Get
            Return _hasParamArray
        End Get
    End Property

    Public ReadOnly Property IsConstructor() As Boolean
        Get
            Return _isConstructor
        End Get
    End Property

    ''' <summary>The generic method definition this one instantiates with TypeArguments; Nothing otherwise.</summary>
    Public Property GenericDefinition() As MethodSymbol
        Get
            Return _genericDefinition
        End Get
        Set(ByVal value As MethodSymbol)
            _genericDefinition = value
        End Set
    End Property

    Public Property TypeArguments() As Type()
        Get
            Return _typeArguments
        End Get
        Set(ByVal value As Type())
            _typeArguments = value
        End Set
    End Property

    ''' <summary>An imported generic method definition whose type arguments are still to be inferred or given.</summary>
    Public ReadOnly Property IsGenericDefinition() As Boolean
        Get
            ' True only while no type arguments are set, and either type parameters are held or
            ' the imported method is a reflection generic method definition.
            Return _typeArguments Is Nothing AndAlso (_typeParameters IsNot Nothing OrElse Info IsNot Nothing AndAlso DirectCast(Info, MethodBase).IsGenericMethodDefinition)
        End Get
    End Property

    Public Property Body() As Statements.Block
        Get
            Return _body
        End Get
        Set(ByVal value As Statements.Block)
            _body = value
        End Set
    End Property

    ''' <summary>The parameters of a declared method, as its body binds them.</summary>
    Public Property Parameters() As List(Of ParameterSymbol)
        Get
            Return _parameters
        End Get
        Set(ByVal value As List(Of ParameterSymbol))
            _parameters = value
        End Set
    End Property

    Public Property Builder() As MethodBase
        Get
            Return _builder
        End Get
        Set(ByVal value As MethodBase)
            _builder = value
        End Set
    End Property

    ''' <summary>A declared method that implements an interface method: emitted virtual.</summary>
    Public Property ImplementsInterface() As Boolean
        Get
            Return _implementsInterface
        End Get
        Set(ByVal value As Boolean)
            _implementsInterface = value
        End Set
    End Property

    Public ReadOnly Property IsAbstract() As Boolean
        Get
            ' For an imported method, reflection decides.
            If Info IsNot Nothing Then Return DirectCast(Info, MethodBase).IsAbstract
            ' For a declared method, the abstract modifier decides, or the method belongs to a
            ' declared interface.
            Return HasModifier(MemberModifierCode.Abstract) OrElse (TypeOf DeclaringType Is SourceType AndAlso DeclaringType.IsInterface)
        End Get
    End Property

    Public ReadOnly Property IsVirtual() As Boolean
        Get
            ' An imported method that is virtual but final counts as not virtual, so a sealed
            ' override is not treated as overridable.
            If Info IsNot Nothing Then Return DirectCast(Info, MethodBase).IsVirtual AndAlso Not DirectCast(Info, MethodBase).IsFinal
            ' A declared method is virtual when abstract, virtual or override.
            Return IsAbstract OrElse HasModifier(MemberModifierCode.Virtual) OrElse HasModifier(MemberModifierCode.Override)
        End Get
    End Property

    ''' <summary>The same signature: parameter types and modes.</summary>
    Public Function SameParameters(ByVal other As MethodSymbol) As Boolean
        ' Differing parameter counts or generic arity rule out a match before any type is
        ' compared.
        If other._parameterTypes.Length <> _parameterTypes.Length OrElse other.GenericArity <> GenericArity Then Return False
        For i As Integer = 0 To _parameterTypes.Length - 1
            ' Modes compare only as by-reference against by-value, so M(ref int) and M(out int)
            ' match while M(int) does not.
            If Not SameType(other._parameterTypes(i), _parameterTypes(i)) OrElse (other._parameterModes(i) = VariableProperty.None) <> (_parameterModes(i) = VariableProperty.None) Then Return False
        Next
        Return True
    End Function

    Public Function Signature() As String
        Dim ps As New List(Of String)
        For i As Integer = 0 To _parameterTypes.Length - 1
            Dim p As String = TypeName(_parameterTypes(i))
            ' A by-reference parameter is prefixed with its mode's enum name in lower case.
            If _parameterModes(i) <> VariableProperty.None Then p = _parameterModes(i).ToString().ToLowerInvariant() & " " & p
            ' Only the last parameter of a params method gets the "params " prefix.
            If _hasParamArray AndAlso i = _parameterTypes.Length - 1 Then p = "params " & p
            ps.Add(p)
        Next
        Dim typeArgs As String = ""
        If _typeArguments IsNot Nothing OrElse _typeParameters IsNot Nothing Then
            Dim ts As New List(Of String)
            ' Type arguments are shown in preference to type parameters when both are present.
            For Each t As Type In If(_typeArguments, CType(_typeParameters, Type()))
                ts.Add(TypeName(t))
            Next
            typeArgs = "<" & String.Join(", ", ts.ToArray()) & ">"
        End If
        ' A constructor is shown by its type name alone; other methods by type name, a dot and the
        ' method name.
        Return If(_isConstructor, TypeName(DeclaringType), TypeName(DeclaringType) & "." & Name) & typeArgs & "(" & String.Join(", ", ps.ToArray()) & ")"
    End Function

    Public Overrides Function ToString() As String
        ' Constructors show no return type.
        Return If(IsStatic, "static ", "") & If(_isConstructor, "", TypeName(_returnType) & " ") & Signature()
    End Function
End Class

''' <summary>A property or an indexer (ParameterTypes not empty), with its accessors.</summary>
Public Class PropertySymbol
    Inherits MemberSymbol

    Private _propertyType As Type
    ''' <summary>
    ''' Non-empty for an indexer; ToString then writes "this[...]" instead of the name.
    ''' </summary>
    Private _parameterTypes As Type()
    Private _getter As MethodSymbol
    Private _setter As MethodSymbol
    ''' <summary>
    ''' Set by code generation for a declared property.
    ''' </summary>
    Private _builder As PropertyBuilder

    Public Sub New(ByVal name As String, ByVal declaringType As Type, ByVal propertyType As Type, ByVal parameterTypes As Type(), ByVal isStatic As Boolean, ByVal declaration As Ast, ByVal info As PropertyInfo, ByVal modifiers As List(Of MemberModifierCode))
        MyBase.New(name, declaringType, isStatic, declaration, info, modifiers)
        _propertyType = propertyType
        _parameterTypes = parameterTypes
    End Sub

    Public ReadOnly Property PropertyType() As Type
        Get
            Return _propertyType
        End Get
    End Property

    Public ReadOnly Property ParameterTypes() As Type()
        Get
            Return _parameterTypes
        End Get
    End Property

    Public Property Getter() As MethodSymbol
        Get
            Return _getter
        End Get
        Set(ByVal value As MethodSymbol)
            _getter = value
        End Set
    End Property

    Public Property Setter() As MethodSymbol
        Get
            Return _setter
        End Get
        Set(ByVal value As MethodSymbol)
            _setter = value
        End Set
    End Property

    Public Property Builder() As PropertyBuilder
        Get
            Return _builder
        End Get
        Set(ByVal value As PropertyBuilder)
            _builder = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Dim ps As New List(Of String)
        For Each p As Type In _parameterTypes
            ps.Add(TypeName(p))
        Next
        ' A getter-only property gives " { get; }" and one with both accessors gives " { get; set;
        ' }".
        Dim accessors As String = " {" & If(_getter IsNot Nothing, " get;", "") & If(_setter IsNot Nothing, " set;", "") & " }"
        Return If(IsStatic, "static ", "") & TypeName(_propertyType) & " " & TypeName(DeclaringType) & "." & _
            If(_parameterTypes.Length > 0, "this[" & String.Join(", ", ps.ToArray()) & "]", Name) & accessors
    End Function
End Class

''' <summary>An event with its add and remove methods; a declared field-like event also has its delegate field.</summary>
Public Class EventSymbol
    Inherits MemberSymbol

    Private _eventType As Type
    Private _adder As MethodSymbol
    Private _remover As MethodSymbol
    ''' <summary>
    ''' The delegate field behind a declared field-like event; not set for other events.
    ''' </summary>
    Private _field As FieldSymbol
    ''' <summary>
    ''' Set by code generation for a declared event.
    ''' </summary>
    Private _builder As EventBuilder

    Public Sub New(ByVal name As String, ByVal declaringType As Type, ByVal eventType As Type, ByVal isStatic As Boolean, ByVal declaration As Ast, ByVal info As EventInfo, ByVal modifiers As List(Of MemberModifierCode))
        MyBase.New(name, declaringType, isStatic, declaration, info, modifiers)
        _eventType = eventType
    End Sub

    Public ReadOnly Property EventType() As Type
        Get
            Return _eventType
        End Get
    End Property

    Public Property Adder() As MethodSymbol
        Get
            Return _adder
        End Get
        Set(ByVal value As MethodSymbol)
            _adder = value
        End Set
    End Property

    Public Property Remover() As MethodSymbol
        Get
            Return _remover
        End Get
        Set(ByVal value As MethodSymbol)
            _remover = value
        End Set
    End Property

    Public Property Field() As FieldSymbol
        Get
            Return _field
        End Get
        Set(ByVal value As FieldSymbol)
            _field = value
        End Set
    End Property

    Public Property Builder() As EventBuilder
        Get
            Return _builder
        End Get
        Set(ByVal value As EventBuilder)
            _builder = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return If(IsStatic, "static ", "") & "event " & TypeName(_eventType) & " " & TypeName(DeclaringType) & "." & Name
    End Function
End Class

''' <summary>A local variable or constant; Slot is its IL local, set by code generation.</summary>
Public Class LocalSymbol
    Private _name As String
    Private _type As Type
    Private _isConstant As Boolean
    ''' <summary>
    ''' Meaningful only when IsConstant is set.
    ''' </summary>
    Private _constantValue As Object
    ''' <summary>
    ''' Typed Object so code generation may store whatever its IL local is, which this class never
    ''' reads.
    ''' </summary>
    Private _slot As Object

    Public Sub New(ByVal name As String, ByVal type As Type)
        _name = name
        _type = type
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Type() As Type
        Get
            Return _type
        End Get
    End Property

    Public Property IsConstant() As Boolean
        Get
            Return _isConstant
        End Get
        Set(ByVal value As Boolean)
            _isConstant = value
        End Set
    End Property

    Public Property ConstantValue() As Object
        Get
            Return _constantValue
        End Get
        Set(ByVal value As Object)
            _constantValue = value
        End Set
    End Property

    Public Property Slot() As Object
        Get
            Return _slot
        End Get
        Set(ByVal value As Object)
            _slot = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return If(_isConstant, "local const ", "local ") & MemberSymbol.TypeName(_type) & " " & _name
    End Function
End Class

''' <summary>A parameter of a declared method; Index is its IL argument number.</summary>
Public Class ParameterSymbol
    Private _name As String
    Private _type As Type
    Private _mode As VariableProperty
    ''' <summary>
    ''' The IL argument number, not the position in the source parameter list.
    ''' </summary>
    Private _index As Integer

    Public Sub New(ByVal name As String, ByVal type As Type, ByVal mode As VariableProperty, ByVal index As Integer)
        _name = name
        _type = type
        _mode = mode
        _index = index
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Type() As Type
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Mode() As VariableProperty
        Get
            Return _mode
        End Get
    End Property

    Public ReadOnly Property Index() As Integer
        Get
            Return _index
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' A by-reference parameter shows its mode's enum name in lower case before the type.
        Return "parameter " & If(_mode <> VariableProperty.None, _mode.ToString().ToLowerInvariant() & " ", "") & MemberSymbol.TypeName(_type) & " " & _name
    End Function
End Class

''' <summary>The methods a name stands for before overload resolution, with the instance they are called on.</summary>
Public Class MethodGroup
    ''' <summary>
    ''' The candidates before overload resolution.
    ''' </summary>
    Private _methods As List(Of MethodSymbol)
    Private _instance As IExpression
    Private _typeArguments As Type()
    ''' <summary>
    ''' Set when the group was found by a simple name, so instance methods are called on this.
    ''' </summary>
    Private _implicitThis As Boolean

    Public Sub New(ByVal methods As List(Of MethodSymbol), ByVal instance As IExpression)
        _methods = methods
        _instance = instance
    End Sub

    Public ReadOnly Property Methods() As List(Of MethodSymbol)
        Get
            Return _methods
        End Get
    End Property

    ''' <summary>The instance expression (Nothing for static methods or an implicit this).</summary>
    Public ReadOnly Property Instance() As IExpression
        Get
            Return _instance
        End Get
    End Property

    ''' <summary>Type arguments written with the name ("F&lt;int&gt;"); Nothing when none.</summary>
    Public Property TypeArguments() As Type()
        Get
            Return _typeArguments
        End Get
        Set(ByVal value As Type())
            _typeArguments = value
        End Set
    End Property

    ''' <summary>Found by a simple name: instance methods are called on this.</summary>
    Public Property ImplicitThis() As Boolean
        Get
            Return _implicitThis
        End Get
        Set(ByVal value As Boolean)
            _implicitThis = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' The group is named by its first method; all of them share one name.
        Return "method group " & _methods(0).Name
    End Function
End Class

''' <summary>
''' A scope of names: a namespace body with its using directives, a type, or a block of locals.
''' </summary>
Public Class Scope
    Private _parent As Scope
    Private _namespace As String
    Private _usings As List(Of Namespaces.UsingDirective)
    Private _type As SourceType
    Private _locals As Dictionary(Of String, Object)

    ''' <summary>
    ''' Namespace and type scopes leave the locals dictionary Nothing, which is what ends outward
    ''' searches such as FindLabel at the member boundary.
    ''' </summary>
    Public Sub New(ByVal parent As Scope, ByVal [namespace] As String, ByVal usings As List(Of Namespaces.UsingDirective), ByVal type As SourceType)
        _parent = parent
        _namespace = [namespace]
        _usings = usings
        _type = type
    End Sub

    ''' <summary>A block scope for locals.</summary>
    Public Sub New(ByVal parent As Scope)
        _parent = parent
        ' A block scope has only a parent and a locals dictionary; its namespace, usings and type
        ' stay Nothing.
        _locals = New Dictionary(Of String, Object)
    End Sub

    Public ReadOnly Property Parent() As Scope
        Get
            Return _parent
        End Get
    End Property

    ''' <summary>The namespace of a namespace scope ("" for the global one); Nothing for other scopes.</summary>
    Public ReadOnly Property [Namespace]() As String
        Get
            Return _namespace
        End Get
    End Property

    Public ReadOnly Property Usings() As List(Of Namespaces.UsingDirective)
        Get
            Return _usings
        End Get
    End Property

    Public ReadOnly Property Type() As SourceType
        Get
            Return _type
        End Get
    End Property

    ''' <summary>Locals and parameters by name (LocalSymbol or ParameterSymbol); Nothing for other scopes.</summary>
    Public ReadOnly Property Locals() As Dictionary(Of String, Object)
        Get
            Return _locals
        End Get
    End Property

    ''' <summary>The names of the locals declared in the blocks nested in this one (none of them may be declared here after).</summary>
    Public ReadOnly Property NestedNames() As HashSet(Of String)
        Get
            ' Created on first use, so scopes that never gain nested locals allocate no set.
            If _nestedNames Is Nothing Then _nestedNames = New HashSet(Of String)
            Return _nestedNames
        End Get
    End Property
    Private _nestedNames As HashSet(Of String)
End Class

End Namespace
