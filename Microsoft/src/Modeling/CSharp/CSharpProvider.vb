' Implements C# typing rules over System.Type values: ArgumentInfo describes an argument as
' overload resolution sees it, and CSharpProvider answers which conversions exist, which
' predefined operator an expression uses, what a constant expression folds to and which overload a
' call binds. The keyword and implicit-numeric tables are shared and built once by the shared
' constructor; the instance rules need Compiler set first, since they ask it for delegate Invoke
' methods, method-group resolution, user-defined conversions and generic instantiation.
' ResolveOverload drives resolution: it infers type arguments through InferTypeArguments and
' Infer, filters candidates with Applicable, which rests on Implicit, and picks the winner by
' pairwise Better and BetterConversion. The folding methods share an ok flag that they only ever
' clear, so a caller sets it to True first.
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions

Namespace Modeling.CSharp

''' <summary>An argument as overload resolution sees it: its type, how it is passed, and its expression (Nothing for a delegate's parameter).</summary>
Public Class ArgumentInfo
    ''' <summary>
    ''' Nothing for the null literal or a method group; InferTypeArguments skips such arguments, and
    ''' Better then falls back to the anonymous-function rule.
    ''' </summary>
    Private _type As Type
    ''' <summary>
    ''' VariableProperty.None for a by-value argument; Applicable requires the ref/out-ness of
    ''' argument and parameter to agree, and then an exact type match.
    ''' </summary>
    Private _mode As VariableProperty
    ''' <summary>
    ''' When this is Nothing, Implicit sees only the type, so no constant, null or method-group rule
    ''' can apply.
    ''' </summary>
    Private _expression As Expression

    Public Sub New(ByVal type As Type, ByVal mode As VariableProperty, ByVal expression As Expression)
        _type = type
        _mode = mode
        _expression = expression
    End Sub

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

    Public ReadOnly Property Expression() As Expression
        Get
            Return _expression
        End Get
    End Property
End Class

''' <summary>
''' The rules of C# the back end applies: predefined types, conversions, numeric promotion, the
''' predefined operators, constant folding, overload resolution with better conversions, params and
''' ref/out, and method type inference.
''' </summary>
Partial Public Class CSharpProvider
    ''' <summary>
    ''' Maps each C# keyword to its runtime type; each type appears under one keyword only, so
    ''' TypeName's reverse scan finds a single name.
    ''' </summary>
    Private Shared ReadOnly _keywords As New Dictionary(Of String, Type)
    ''' <summary>
    ''' For each numeric source TypeCode, the TypeCodes it widens to implicitly. Double and Decimal
    ''' have no entry, so ImplicitNumeric is False for them as sources; identity is in no list and
    ''' is tested in ImplicitType.
    ''' </summary>
    Private Shared ReadOnly _implicitNumeric As New Dictionary(Of TypeCode, TypeCode())
    ''' <summary>
    ''' Must be set through Compiler before Implicit, Explicit, BinaryOperator or ResolveOverload
    ''' runs, since each calls into it.
    ''' </summary>
    Private _compiler As LanguageCompiler

    ''' <summary>
    ''' Runs once, before the class is first used; the two arrays are matched by index, so a keyword
    ''' and its type must sit at the same position.
    ''' </summary>
    Shared Sub New()
        Dim names As String() = {"bool", "byte", "sbyte", "short", "ushort", "int", "uint", "long", "ulong", "char", "float", "double", "decimal", "string", "object", "void"}
        Dim types As Type() = {GetType(Boolean), GetType(Byte), GetType(SByte), GetType(Short), GetType(UShort), GetType(Integer), GetType(UInteger), GetType(Long), GetType(ULong), GetType(Char), GetType(Single), GetType(Double), GetType(Decimal), GetType(String), GetType(Object), GetType(Void)}
        For i As Integer = 0 To names.Length - 1
            _keywords.Add(names(i), types(i))
        Next
        ' Long and ulong both widen only to float, double and decimal, so they share this array.
        Dim wide As TypeCode() = {TypeCode.Single, TypeCode.Double, TypeCode.Decimal}
        _implicitNumeric(TypeCode.SByte) = {TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal}
        _implicitNumeric(TypeCode.Byte) = {TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal}
        _implicitNumeric(TypeCode.Int16) = {TypeCode.Int32, TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal}
        _implicitNumeric(TypeCode.UInt16) = {TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal}
        _implicitNumeric(TypeCode.Int32) = {TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal}
        _implicitNumeric(TypeCode.UInt32) = {TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal}
        _implicitNumeric(TypeCode.Int64) = wide
        _implicitNumeric(TypeCode.UInt64) = wide
        ' Char reaches ushort and wider but no signed 8- or 16-bit type; no list contains Char, so
        ' nothing widens implicitly to char.
        _implicitNumeric(TypeCode.Char) = {TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal}
        ' Float widens only to double; with no decimal here, float and decimal stay apart, as they
        ' do in PromoteNumeric.
        _implicitNumeric(TypeCode.Single) = {TypeCode.Double}
    End Sub

    ''' <summary>The compiler whose symbols the rules look into (delegate signatures, constructed types).</summary>
    Public Property Compiler() As LanguageCompiler
        Get
            Return _compiler
        End Get
        Set(ByVal value As LanguageCompiler)
            _compiler = value
        End Set
    End Property

#Region "Types"
    ''' <summary>The type a C# keyword names ("int", "string" ...); Nothing for another word.</summary>
    Public Function PredefinedType(ByVal keyword As String) As Type
        Dim t As Type = Nothing
        ' TryGetValue leaves t Nothing for an unknown word; the default string comparer is
        ' case-sensitive, so "Int" gives Nothing.
        _keywords.TryGetValue(keyword, t)
        Return t
    End Function

    ''' <summary>The name of a type as C# writes it: keywords for predefined types, "T[]", "List&lt;int&gt;", "A.B" for nested types.</summary>
    Public Shared Function TypeName(ByVal t As Type) As String
        If t Is Nothing Then Return "?"
        ' Predefined types are tested first, so System.Int32 prints as "int", and an object array
        ' prints as "object[]" through the array branch.
        For Each kv As KeyValuePair(Of String, Type) In _keywords
            If kv.Value Is t Then Return kv.Key
        Next
        ' The rank becomes commas: a two-dimensional int array has rank 2 and gives "int[,]".
        If t.IsArray Then Return TypeName(t.GetElementType()) & "[" & New String(","c, t.GetArrayRank() - 1) & "]"
        ' A ref or out parameter type prints as its element type, without a modifier.
        If t.IsByRef Then Return TypeName(t.GetElementType())
        If t.IsPointer Then Return TypeName(t.GetElementType()) & "*"
        ' Tested before the generic branch, so Nullable(Of Integer) prints as "int?" and not as
        ' "Nullable<int>".
        If IsNullable(t) Then Return TypeName(NullableUnderlying(t)) & "?"
        If t.IsGenericParameter Then Return t.Name
        Dim name As String = t.Name
        ' Strips the arity suffix from a generic name: "List`1" becomes "List".
        If name.IndexOf("`"c) >= 0 Then name = name.Substring(0, name.IndexOf("`"c))
        If t.IsGenericType Then
            Dim args As New List(Of String)
            For Each a As Type In t.GetGenericArguments()
                args.Add(TypeName(a))
            Next
            name &= "<" & String.Join(", ", args.ToArray()) & ">"
        End If
        If t.DeclaringType IsNot Nothing Then Return TypeName(t.DeclaringType) & "." & name
        ' A top-level type carries its namespace, so List(Of Integer) prints as
        ' "System.Collections.Generic.List<int>"; a nested type takes its prefix from its
        ' declaring type instead.
        Return If(String.IsNullOrEmpty(t.Namespace), name, t.Namespace & "." & name)
    End Function

    ''' <summary>The TypeCode of a numeric type or char (enums are not numeric); Empty for others.</summary>
    Public Shared Function NumericCode(ByVal t As Type) As TypeCode
        ' Enums are left out so their underlying integral type does not make them numeric; enum
        ' operators go through BinaryOperator's enum branch.
        If t Is Nothing OrElse t.IsEnum Then Return TypeCode.Empty
        ' Decimal is not primitive, so it is let through by name; primitives such as Boolean and
        ' IntPtr fall outside the TypeCode range tested next.
        If Not t.IsPrimitive AndAlso t IsNot GetType(Decimal) Then Return TypeCode.Empty
        Dim c As TypeCode = Type.GetTypeCode(t)
        ' The TypeCode order is Char, SByte, Byte, Int16, UInt16, Int32, UInt32, Int64, UInt64,
        ' Single, Double, Decimal, and the range tests in this class rely on it.
        Return If(c >= TypeCode.Char AndAlso c <= TypeCode.Decimal, c, TypeCode.Empty)
    End Function

    Public Shared Function IsIntegral(ByVal t As Type) As Boolean
        Dim c As TypeCode = NumericCode(t)
        ' Char counts as integral here, together with the eight integer types.
        Return c >= TypeCode.Char AndAlso c <= TypeCode.UInt64
    End Function

    Public Shared Function IsSigned(ByVal c As TypeCode) As Boolean
        ' Char and the unsigned codes count as unsigned.
        Return c = TypeCode.SByte OrElse c = TypeCode.Int16 OrElse c = TypeCode.Int32 OrElse c = TypeCode.Int64
    End Function

    Public Shared Function IsReferenceType(ByVal t As Type) As Boolean
        ' A GenericParameter answers from its own IsReferenceType, ahead of the IsValueType test
        ' below.
        If TypeOf t Is GenericParameter Then Return DirectCast(t, GenericParameter).IsReferenceType
        ' Nothing, value types, void and pointers are not reference types.
        Return t IsNot Nothing AndAlso Not t.IsValueType AndAlso t IsNot GetType(Void) AndAlso Not t.IsPointer
    End Function

    ''' <summary>The enum's underlying type, or the type itself.</summary>
    Public Shared Function Underlying(ByVal t As Type) As Type
        ' Constant conversion calls this first, so an enum target converts as its underlying
        ' integral type.
        If t IsNot Nothing AndAlso t.IsEnum Then Return t.GetEnumUnderlyingType()
        Return t
    End Function

    ''' <summary>A class or struct that may declare a user-defined conversion to a numeric type.</summary>
    Private Shared Function UserConvertible(ByVal t As Type) As Boolean
        ' Only a type outside every built-in kind listed, and not numeric, is asked for
        ' user-defined numeric conversions by UserNumeric and by BinaryOperator's numeric search.
        Return t IsNot Nothing AndAlso Not t.IsPrimitive AndAlso Not t.IsEnum AndAlso Not t.IsInterface AndAlso Not t.IsPointer AndAlso Not t.IsArray AndAlso Not t.IsGenericParameter AndAlso Not IsNullable(t) AndAlso t IsNot GetType(String) AndAlso t IsNot GetType(Object) AndAlso NumericCode(t) = TypeCode.Empty
    End Function

    Private Shared Function IsDelegate(ByVal t As Type) As Boolean
        ' Tests the direct base only: a declared delegate type derives from MulticastDelegate, so
        ' MulticastDelegate and Delegate themselves do not count.
        Return t IsNot Nothing AndAlso t.BaseType Is GetType(MulticastDelegate)
    End Function

    ''' <summary>True when <paramref name="t"/> is <paramref name="b"/> or derives from it.</summary>
    Public Shared Function DerivesFrom(ByVal t As Type, ByVal b As Type) As Boolean
        ' Walks the base-class chain only; interfaces are left to HasInterface.
        While t IsNot Nothing
            If t Is b Then Return True
            t = t.BaseType
        End While
        Return False
    End Function

    Private Shared Function HasInterface(ByVal t As Type, ByVal i As Type) As Boolean
        If t Is i Then Return True
        ' GetInterfaces also returns interfaces inherited through base types and other interfaces,
        ' so one flat search suffices.
        For Each j As Type In t.GetInterfaces()
            If j Is i Then Return True
        Next
        Return False
    End Function
#End Region

#Region "Conversions"
    Public Shared Function ImplicitNumeric(ByVal from As Type, ByVal target As Type) As Boolean
        Dim cf As TypeCode = NumericCode(from)
        Dim ct As TypeCode = NumericCode(target)
        Dim targets As TypeCode() = Nothing
        ' Both types must be numeric and the source must have an entry: short to long is True
        ' because Int16's list holds Int64, while long to int is False.
        If cf = TypeCode.Empty OrElse ct = TypeCode.Empty OrElse Not _implicitNumeric.TryGetValue(cf, targets) Then Return False
        Return Array.IndexOf(targets, ct) >= 0
    End Function

    ''' <summary>An implicit reference conversion (identity left out).</summary>
    Public Shared Function ImplicitReference(ByVal from As Type, ByVal target As Type) As Boolean
        ' Both sides must be reference types, so a value type never passes here; value types reach
        ' object and interfaces through Boxing.
        If Not IsReferenceType(from) OrElse Not IsReferenceType(target) Then Return False
        If target Is GetType(Object) Then Return True
        If DerivesFrom(from, target) Then Return True
        If target.IsInterface AndAlso HasInterface(from, target) Then Return True
        ' Array covariance needs equal ranks and a reference conversion between the element types:
        ' string[] converts to object[], but int[] does not, because int is not a reference type.
        If from.IsArray AndAlso target.IsArray AndAlso from.GetArrayRank() = target.GetArrayRank() Then
            Dim fe As Type = from.GetElementType()
            Dim te As Type = target.GetElementType()
            Return fe Is te OrElse ImplicitReference(fe, te)
        End If
        Return False
    End Function

    ''' <summary>A boxing conversion: a value type to object, System.ValueType, System.Enum or an interface it implements.</summary>
    Public Shared Function Boxing(ByVal from As Type, ByVal target As Type) As Boolean
        ' Only value types box; reflection reports pointers as value types, so they are ruled out.
        If from Is Nothing OrElse Not from.IsValueType OrElse from.IsPointer Then Return False
        If target Is GetType(Object) OrElse target Is GetType(ValueType) Then Return True
        ' Only an enum boxes to System.Enum.
        If target Is GetType([Enum]) Then Return from.IsEnum
        Return target.IsInterface AndAlso HasInterface(from, target)
    End Function

    ''' <summary>The implicit conversion between types (no constant or null rules).</summary>
    Public Shared Function ImplicitType(ByVal from As Type, ByVal target As Type) As Boolean
        ' These are the conversions between types alone, with no expression: identity, numeric,
        ' reference, boxing, then user-declared.
        Return from Is target OrElse ImplicitNumeric(from, target) OrElse ImplicitReference(from, target) OrElse Boxing(from, target) OrElse ImplicitDeclared(from, target)
    End Function

    ''' <summary>
    ''' Is there an implicit conversion from the expression (of type <paramref name="from"/>; Nothing for
    ''' null or a method group) to <paramref name="target"/>? Includes the constant and null rules and
    ''' method group to delegate.
    ''' </summary>
    Public Function Implicit(ByVal from As Type, ByVal source As Expression, ByVal target As Type) As Boolean
        ' Without a target nothing converts.
        If target Is Nothing Then Return False
        Dim closure As Boolean
        ' An unbound anonymous function is decided by the closure hook alone; when the hook does
        ' not apply it returns False and the later rules run.
        If ImplicitClosure(source, target, closure) Then Return closure
        ' A method group has no type yet: it converts only to a delegate type for which the
        ' compiler resolves one method of the group.
        If source IsNot Nothing AndAlso TypeOf source.Symbol Is MethodGroup AndAlso source.ResultType Is Nothing Then
            Return IsDelegate(target) AndAlso _compiler.ResolveMethodGroup(DirectCast(source.Symbol, MethodGroup), target) IsNot Nothing
        End If
        ' A typeless constant is the null literal, which converts to a reference, nullable or
        ' pointer type; a typeless expression that is not constant converts to nothing.
        If from Is Nothing Then Return source IsNot Nothing AndAlso source.IsConstant AndAlso (IsReferenceType(target) OrElse IsNullable(target) OrElse target.IsPointer)
        If ImplicitType(from, target) Then Return True
        If source IsNot Nothing AndAlso source.IsConstant AndAlso source.ConstantValue IsNot Nothing Then
            Dim v As Object = source.ConstantValue
            ' The literal-zero rule: a numeric constant that is neither char nor enum and whose
            ' value is zero converts to any enum type, so 0 and 0.0 do and 1 does not.
            If target.IsEnum AndAlso NumericCode(from) <> TypeCode.Empty AndAlso from IsNot GetType(Char) AndAlso Convert.ToDecimal(v) = 0D AndAlso Not from.IsEnum Then Return True
            Dim cf As TypeCode = NumericCode(from)
            Dim ct As TypeCode = NumericCode(target)
            ' Constant narrowing: an int constant converts to any integral type, and a long
            ' constant to ulong, when the value fits; 200 to byte succeeds, while 300 to byte
            ' fails because checked ConvertConstant clears ok.
            If (cf = TypeCode.Int32 AndAlso ct >= TypeCode.SByte AndAlso ct <= TypeCode.UInt64 AndAlso ct <> TypeCode.Char) OrElse (cf = TypeCode.Int64 AndAlso ct = TypeCode.UInt64) Then
                ' ok must start True, because ConvertConstant only ever clears it.
                Dim ok As Boolean = True
                ConvertConstant(v, target, True, ok)
                Return ok
            End If
        End If
        ' Lifting: a non-nullable source converts to T? when it converts to T; the expression is
        ' passed on, so the constant rules still apply.
        If IsNullable(target) AndAlso Not IsNullable(from) Then Return Implicit(from, source, NullableUnderlying(target))
        Return _compiler.FindUserConversion(from, target, False) IsNot Nothing
    End Function

    ''' <summary>Is there an explicit conversion (a cast) from <paramref name="from"/> to <paramref name="target"/>?</summary>
    Public Function Explicit(ByVal from As Type, ByVal source As Expression, ByVal target As Type) As Boolean
        ' Every implicit conversion is also explicit.
        If Implicit(from, source, target) Then Return True
        ' The null literal and method groups get nothing beyond the implicit rules.
        If from Is Nothing Then Return False
        Dim nf As Boolean = NumericCode(from) <> TypeCode.Empty OrElse from.IsEnum
        Dim nt As Boolean = NumericCode(target) <> TypeCode.Empty OrElse target.IsEnum
        ' Any pair of numeric types, char and enums has an explicit conversion, for example double
        ' to an enum or long to char.
        If nf AndAlso nt Then Return True
        If ExplicitDeclared(from, target) Then Return True
        If IsReferenceType(from) AndAlso IsReferenceType(target) Then
            ' Downcasts: the target derives from the source, or converts to it by an implicit
            ' reference conversion.
            If DerivesFrom(target, from) OrElse ImplicitReference(target, from) Then Return True
            ' From an interface to any interface, to any unsealed class, or to a sealed class that
            ' implements it.
            If from.IsInterface AndAlso (target.IsInterface OrElse Not target.IsSealed OrElse HasInterface(target, from)) Then Return True
            ' From an unsealed class to any interface.
            If target.IsInterface AndAlso Not from.IsSealed Then Return True
            If from.IsArray AndAlso target.IsArray AndAlso from.GetArrayRank() = target.GetArrayRank() Then
                ' The element conversion must itself be explicit and between reference types, so
                ' object[] converts to string[] but not to int[].
                Return Explicit(from.GetElementType(), Nothing, target.GetElementType()) AndAlso IsReferenceType(from.GetElementType()) AndAlso IsReferenceType(target.GetElementType())
            End If
            ' Two reference types with none of the relations above have no conversion here, and
            ' user-defined conversions are not tried for them.
            Return False
        End If
        ' unboxing
        If target.IsValueType AndAlso Boxing(target, from) Then Return True
        ' Last, a user-defined conversion, asked with True where Implicit asks with False.
        Return _compiler.FindUserConversion(from, target, True) IsNot Nothing
    End Function
#End Region

#Region "Operators"
    ''' <summary>The binary numeric promotion of two operand types; Nothing when there is none.</summary>
    Public Shared Function PromoteNumeric(ByVal a As Type, ByVal b As Type) As Type
        Dim ca As TypeCode = NumericCode(a)
        Dim cb As TypeCode = NumericCode(b)
        If ca = TypeCode.Empty OrElse cb = TypeCode.Empty Then Return Nothing
        ' Decimal mixes with the integral types but not with float or double: decimal with double
        ' gives Nothing.
        If ca = TypeCode.Decimal OrElse cb = TypeCode.Decimal Then
            If ca = TypeCode.Single OrElse ca = TypeCode.Double OrElse cb = TypeCode.Single OrElse cb = TypeCode.Double Then Return Nothing
            Return GetType(Decimal)
        End If
        If ca = TypeCode.Double OrElse cb = TypeCode.Double Then Return GetType(Double)
        If ca = TypeCode.Single OrElse cb = TypeCode.Single Then Return GetType(Single)
        ' Ulong with any signed operand has no promotion: ulong with int gives Nothing, while
        ' ulong with char, byte, ushort or uint gives ulong.
        If ca = TypeCode.UInt64 OrElse cb = TypeCode.UInt64 Then
            If IsSigned(ca) OrElse IsSigned(cb) Then Return Nothing
            Return GetType(ULong)
        End If
        If ca = TypeCode.Int64 OrElse cb = TypeCode.Int64 Then Return GetType(Long)
        ' Uint with a signed operand widens to long: uint with int gives long, uint with ushort
        ' gives uint.
        If ca = TypeCode.UInt32 OrElse cb = TypeCode.UInt32 Then
            If IsSigned(ca) OrElse IsSigned(cb) Then Return GetType(Long)
            Return GetType(UInteger)
        End If
        ' Everything smaller, char included, promotes to int, so byte with byte gives int.
        Return GetType(Integer)
    End Function

    ''' <summary>The unary numeric promotion for +, - and ~; Nothing when the operator does not apply.</summary>
    ''' <summary>The first predefined numeric type a class or struct converts to implicitly (user-defined); else the type itself.</summary>
    Public Function UserNumeric(ByVal t As Type, ByVal e As Expression) As Type
        ' A type that cannot declare user conversions is returned as it is.
        If Not UserConvertible(t) Then Return t
        ' The first of these the type converts to implicitly wins: a struct with conversions to
        ' both long and double gives long.
        For Each n As Type In New Type() {GetType(Integer), GetType(UInteger), GetType(Long), GetType(ULong), GetType(Single), GetType(Double), GetType(Decimal)}
            If Implicit(t, e, n) Then Return n
        Next
        Return t
    End Function

    Public Shared Function PromoteUnary(ByVal op As PrimitiveOperator, ByVal t As Type) As Type
        Dim c As TypeCode = NumericCode(t)
        If c = TypeCode.Empty Then Return Nothing
        ' ~ needs an integral type, char included, so a double gives Nothing.
        If op = PrimitiveOperator.BitNot AndAlso Not IsIntegral(t) Then Return Nothing
        ' Char, sbyte, byte, short and ushort lie below Int32 in TypeCode order and promote to
        ' int.
        If c < TypeCode.Int32 Then Return GetType(Integer)
        ' Negating a uint widens to long, so the negated value stays representable.
        If op = PrimitiveOperator.Minus AndAlso c = TypeCode.UInt32 Then Return GetType(Long)
        ' No type negates a ulong.
        If op = PrimitiveOperator.Minus AndAlso c = TypeCode.UInt64 Then Return Nothing
        ' Int, long, float, double and decimal keep their type, as does uint or ulong for + and ~.
        Return t
    End Function

    Private Shared Function IsNull(ByVal e As Expression) As Boolean
        ' The null literal: a constant with no type.
        Return e IsNot Nothing AndAlso e.ResultType Is Nothing AndAlso e.IsConstant
    End Function

    ''' <summary>
    ''' The predefined binary operator for the operands: returns its result type and the types the
    ''' operands are converted to (Nothing: no operator applies). String concatenation leaves an
    ''' operand that is not a string unconverted.
    ''' </summary>
    Public Function BinaryOperator(ByVal op As PrimitiveOperator, ByVal left As Expression, ByVal right As Expression, ByRef leftType As Type, ByRef rightType As Type) As Type
        ' Both operand expressions must be set; their types may still be Nothing, for null or a
        ' method group.
        Dim l As Type = left.ResultType
        Dim r As Type = right.ResultType
        ' Cleared first; each success path below sets both.
        leftType = Nothing
        rightType = Nothing
        Select Case op
            Case PrimitiveOperator.LogicAnd, PrimitiveOperator.LogicOr
                ' && and || need both operands to convert to bool through Implicit.
                If Implicit(l, left, GetType(Boolean)) AndAlso Implicit(r, right, GetType(Boolean)) Then
                    leftType = GetType(Boolean) : rightType = GetType(Boolean)
                    Return GetType(Boolean)
                End If
                Return Nothing
            Case PrimitiveOperator.LeftShift, PrimitiveOperator.RightShift
                ' The shifted operand is promoted on its own, after any user-defined numeric
                ' conversion, so a byte shifts as int and a long as long; the count must convert
                ' to int.
                Dim t As Type = PromoteUnary(PrimitiveOperator.Plus, UserNumeric(l, left))
                ' When the built-in shift fails and either operand is nullable, the declared
                ' operators decide.
                If (t Is Nothing OrElse Not IsIntegral(t) OrElse Not Implicit(r, right, GetType(Integer))) AndAlso (IsNullable(l) OrElse IsNullable(r)) Then Return DeclaredBinaryOperator(op, left, right, leftType, rightType)
                If t Is Nothing OrElse Not IsIntegral(t) OrElse Not Implicit(r, right, GetType(Integer)) Then Return Nothing
                leftType = t : rightType = GetType(Integer)
                Return t
        End Select
        ' string concatenation
        If op = PrimitiveOperator.Plus AndAlso (l Is GetType(String) OrElse r Is GetType(String)) AndAlso l IsNot GetType(Void) AndAlso r IsNot GetType(Void) Then
            ' An operand keeps its own type unless it is string, null, or has a user-defined
            ' implicit conversion to string: 1 + "a" gives leftType Integer and rightType String.
            leftType = If(l Is GetType(String) OrElse l Is Nothing OrElse _compiler.FindUserConversion(l, GetType(String), False) IsNot Nothing, GetType(String), l)
            rightType = If(r Is GetType(String) OrElse r Is Nothing OrElse _compiler.FindUserConversion(r, GetType(String), False) IsNot Nothing, GetType(String), r)
            Return GetType(String)
        End If
        ' Declared operators take precedence over the numeric, bool, enum and delegate rules
        ' below.
        Dim declared As Type = DeclaredBinaryOperator(op, left, right, leftType, rightType)
        If declared IsNot Nothing Then Return declared
        Dim isEquality As Boolean = op = PrimitiveOperator.Equals OrElse op = PrimitiveOperator.NotEquals
        ' The range test relies on LessThan through GreaterThanOrEquals being consecutive in
        ' PrimitiveOperator.
        Dim isRelational As Boolean = isEquality OrElse (op >= PrimitiveOperator.LessThan AndAlso op <= PrimitiveOperator.GreaterThanOrEquals)
        ' numeric: the first of the predefined operand types both operands convert to (user-defined implicit conversions included)
        Dim n As Type = Nothing
        ' Only numeric types, or types that may convert to one, enter the search; equality between
        ' two reference types is left to the reference-equality rule below.
        If (NumericCode(l) <> TypeCode.Empty OrElse UserConvertible(l)) AndAlso (NumericCode(r) <> TypeCode.Empty OrElse UserConvertible(r)) AndAlso Not (isEquality AndAlso IsReferenceType(l) AndAlso IsReferenceType(r)) Then
            ' Narrowest first: short with byte finds int; a non-constant int with uint finds long,
            ' since int does not convert to uint; int with double finds double.
            For Each t As Type In New Type() {GetType(Integer), GetType(UInteger), GetType(Long), GetType(ULong), GetType(Single), GetType(Double), GetType(Decimal)}
                If Implicit(l, left, t) AndAlso Implicit(r, right, t) Then
                    n = t
                    Exit For
                End If
            Next
        End If
        ' LogicNot is unary and has no binary form.
        If n IsNot Nothing AndAlso op <> PrimitiveOperator.LogicNot Then
            ' &, | and ^ on a floating or decimal common type have no predefined operator, and the
            ' bool and enum rules are not tried.
            If (op = PrimitiveOperator.BitAnd OrElse op = PrimitiveOperator.BitOr OrElse op = PrimitiveOperator.BitXor) AndAlso Not IsIntegral(n) Then Return Nothing
            leftType = n : rightType = n
            ' Comparisons give bool; arithmetic gives the common type.
            Return If(isRelational, GetType(Boolean), n)
        End If
        ' bool
        If l Is GetType(Boolean) AndAlso r Is GetType(Boolean) AndAlso (isEquality OrElse op = PrimitiveOperator.BitAnd OrElse op = PrimitiveOperator.BitOr OrElse op = PrimitiveOperator.BitXor) Then
            leftType = l : rightType = r
            Return l
        End If
        ' enums
        Dim e As Type = If(l IsNot Nothing AndAlso l.IsEnum, l, If(r IsNot Nothing AndAlso r.IsEnum, r, Nothing))
        If e IsNot Nothing Then
            Dim u As Type = e.GetEnumUnderlyingType()
            Dim lE As Boolean = l Is e
            Dim rE As Boolean = r Is e
            If isRelational OrElse op = PrimitiveOperator.BitAnd OrElse op = PrimitiveOperator.BitOr OrElse op = PrimitiveOperator.BitXor Then
                ' Comparison and bitwise operators need both sides in the enum type; the other
                ' side may be the constant zero through Implicit's literal-zero rule.
                If (lE OrElse Implicit(l, left, e)) AndAlso (rE OrElse Implicit(r, right, e)) Then
                    leftType = e : rightType = e
                    Return If(isRelational, GetType(Boolean), e)
                End If
            ElseIf op = PrimitiveOperator.Minus AndAlso lE AndAlso rE Then
                leftType = e : rightType = e
                Return u
            ElseIf (op = PrimitiveOperator.Plus OrElse op = PrimitiveOperator.Minus) AndAlso lE AndAlso Implicit(r, right, u) Then
                leftType = e : rightType = u
                Return e
            ElseIf op = PrimitiveOperator.Plus AndAlso rE AndAlso Implicit(l, left, u) Then
                leftType = u : rightType = e
                Return e
            End If
            ' An enum operand that fits none of these forms ends the search.
            Return Nothing
        End If
        ' delegates
        If (op = PrimitiveOperator.Plus OrElse op = PrimitiveOperator.Minus) AndAlso IsDelegate(l) AndAlso Implicit(r, right, l) Then
            leftType = l : rightType = l
            Return l
        End If
        ' reference equality
        If isEquality Then
            ' Null compared with null compares as objects.
            If IsNull(left) AndAlso IsNull(right) Then
                leftType = GetType(Object) : rightType = GetType(Object)
                Return GetType(Boolean)
            End If
            ' A null side takes the other side's type, so x == null compares two values of x's
            ' type.
            Dim lt As Type = If(IsNull(left), r, l)
            Dim rt As Type = If(IsNull(right), l, r)
            ' Reference equality needs related reference types, or an interface on either side:
            ' string compared with object[] fails.
            If IsReferenceType(lt) AndAlso IsReferenceType(rt) AndAlso (lt Is rt OrElse ImplicitReference(lt, rt) OrElse ImplicitReference(rt, lt) OrElse lt.IsInterface OrElse rt.IsInterface) Then
                leftType = lt : rightType = rt
                Return GetType(Boolean)
            End If
            ' string equality through a user-defined implicit conversion to string
            If (l Is GetType(String) OrElse r Is GetType(String)) AndAlso Implicit(l, left, GetType(String)) AndAlso Implicit(r, right, GetType(String)) Then
                leftType = GetType(String) : rightType = GetType(String)
                Return GetType(Boolean)
            End If
            ' a value of a type parameter not known to be a value type compared with null: boxed (false for a value)
            If (IsNull(left) AndAlso r.IsGenericParameter AndAlso Not r.IsValueType) OrElse (IsNull(right) AndAlso l.IsGenericParameter AndAlso Not l.IsValueType) Then
                leftType = GetType(Object) : rightType = GetType(Object)
                Return GetType(Boolean)
            End If
        End If
        ' Nothing means no operator applies.
        Return Nothing
    End Function
#End Region

#Region "Constants"
    ''' <summary>
    ''' The constant <paramref name="v"/> converted to <paramref name="target"/> (an enum: its underlying
    ''' type). A value out of range clears <paramref name="ok"/> when <paramref name="checked"/>, and
    ''' wraps around otherwise.
    ''' </summary>
    Public Shared Function ConvertConstant(ByVal v As Object, ByVal target As Type, ByVal checked As Boolean, ByRef ok As Boolean) As Object
        ' A null constant converts to Nothing, with ok untouched.
        If v Is Nothing Then Return Nothing
        target = Underlying(target)
        Dim c As TypeCode = NumericCode(target)
        ' A non-numeric target such as string, bool or object returns the value unchanged, with ok
        ' untouched.
        If c = TypeCode.Empty Then Return v
        ' A char value continues as its code, so 'A' converted to int gives 65.
        If TypeOf v Is Char Then v = AscW(DirectCast(v, Char))
        ' Bool and string never convert to numbers; ok is cleared and the value returned as it is.
        If TypeOf v Is Boolean OrElse TypeOf v Is String Then
            ok = False
            Return v
        End If
        Try
            Select Case c
                ' Floating and decimal targets convert directly, and checked does not apply; an
                ' overflow from Convert is caught below.
                Case TypeCode.Single
                    Return CSng(Convert.ToDouble(v))
                Case TypeCode.Double
                    Return Convert.ToDouble(v)
                Case TypeCode.Decimal
                    Return Convert.ToDecimal(v)
            End Select
            Dim d As Decimal
            ' Floating sources truncate toward zero; NaN and magnitudes above 1e28 clear ok
            ' whether or not checked is set.
            If TypeOf v Is Single OrElse TypeOf v Is Double Then
                Dim x As Double = Math.Truncate(Convert.ToDouble(v))
                If Double.IsNaN(x) OrElse Math.Abs(x) > 1.0E+28 Then
                    ok = False
                    Return v
                End If
                d = CDec(x)
            Else
                d = Decimal.Truncate(Convert.ToDecimal(v))
            End If
            ' The bit width: 8 for sbyte and byte, 16 for char, short and ushort, 32 for int and
            ' uint, 64 for long and ulong; the nested tests rely on TypeCode order.
            Dim bits As Integer = If(c = TypeCode.Char, 16, If(c <= TypeCode.Byte, 8, If(c <= TypeCode.UInt16, 16, If(c <= TypeCode.UInt32, 32, 64))))
            Dim signed As Boolean = IsSigned(c)
            ' Span is 2 to the power bits, built as 2^(bits-1) times 2 so the 64-bit case does not
            ' overflow the shift: byte gives span 256, min 0, max 255; sbyte gives min -128, max
            ' 127.
            Dim span As Decimal = CDec(1UL << (bits - 1)) * 2D
            Dim min As Decimal = If(signed, -span / 2, 0D)
            Dim max As Decimal = If(signed, span / 2 - 1, span - 1)
            If d < min OrElse d > max Then
                If checked Then
                    ok = False
                    Return v
                End If
                ' Unchecked wrap into [min, max]: 300 to byte gives 300 - floor(300/256)*256 = 44;
                ' -1 to byte gives 255; 200 to sbyte gives 200 - floor(328/256)*256 = -56.
                d = d - Decimal.Floor((d - min) / span) * span
            End If
            Select Case c
                ' D now lies within the target's range.
                Case TypeCode.Char : Return ChrW(CInt(d))
                Case TypeCode.SByte : Return CSByte(d)
                Case TypeCode.Byte : Return CByte(d)
                Case TypeCode.Int16 : Return CShort(d)
                Case TypeCode.UInt16 : Return CUShort(d)
                Case TypeCode.Int32 : Return CInt(d)
                Case TypeCode.UInt32 : Return CUInt(d)
                Case TypeCode.Int64 : Return CLng(d)
                Case Else : Return CULng(d)
            End Select
        Catch ex As OverflowException
            ' An overflow, such as a huge double converted to decimal, clears ok and returns the
            ' original value.
            ok = False
            Return v
        End Try
    End Function

    Private Shared Function ToBits(ByVal d As Decimal) As Long
        ' Turns a value in the signed or unsigned 64-bit range into its two's-complement pattern:
        ' ulong.MaxValue, 18446744073709551615, becomes -1.
        Return If(d > Long.MaxValue, CLng(d - 18446744073709551616D), CLng(d))
    End Function

    ''' <summary>A unary operator on a constant of (promoted) type <paramref name="t"/>.</summary>
    Public Shared Function FoldUnary(ByVal op As PrimitiveOperator, ByVal v As Object, ByVal t As Type, ByVal checked As Boolean, ByRef ok As Boolean) As Object
        Select Case op
            Case PrimitiveOperator.LogicNot
                Return Not CBool(v)
            Case PrimitiveOperator.Plus
                ' Unary plus is the conversion to the promoted type, range-checked as requested.
                Return ConvertConstant(v, t, checked, ok)
            Case PrimitiveOperator.Minus
                ' Floating negation goes through double, so negating 0.0 gives -0.0.
                If t Is GetType(Double) OrElse t Is GetType(Single) Then Return ConvertConstant(-Convert.ToDouble(v), t, checked, ok)
                ' Other types fold 0 - v: checked negation of int.MinValue clears ok, because
                ' 2147483648 is out of range, and unchecked negation wraps back to int.MinValue.
                Return FoldBinary(PrimitiveOperator.Minus, ConvertConstant(0, t, checked, ok), ConvertConstant(v, t, checked, ok), t, checked, ok)
            Case PrimitiveOperator.BitNot
                ' ~v is computed as -v - 1 in decimal and wrapped unchecked: ~0 as int gives -1,
                ' and ~0 as uint gives -1 wrapped to 4294967295.
                Return ConvertConstant(-Convert.ToDecimal(ConvertConstant(v, t, checked, ok)) - 1D, t, False, ok)
        End Select
        ' Any other operator has no unary fold.
        ok = False
        Return Nothing
    End Function

    ''' <summary>A binary operator on constants converted to the operand type <paramref name="t"/>; clears ok when it is no constant.</summary>
    Public Shared Function FoldBinary(ByVal op As PrimitiveOperator, ByVal a As Object, ByVal b As Object, ByVal t As Type, ByVal checked As Boolean, ByRef ok As Boolean) As Object
        Try
            If t Is GetType(String) OrElse t Is GetType(Object) Then
                Select Case op
                    ' Concatenation uses the invariant culture, so 1.5 + "x" folds to "1.5x"
                    ' whatever the current culture.
                    Case PrimitiveOperator.Plus : Return Convert.ToString(a, Globalization.CultureInfo.InvariantCulture) & Convert.ToString(b, Globalization.CultureInfo.InvariantCulture)
                    Case PrimitiveOperator.Equals : Return Object.Equals(a, b)
                    Case PrimitiveOperator.NotEquals : Return Not Object.Equals(a, b)
                End Select
            ElseIf t Is GetType(Boolean) Then
                Dim x As Boolean = CBool(a), y As Boolean = CBool(b)
                Select Case op
                    Case PrimitiveOperator.BitAnd, PrimitiveOperator.LogicAnd : Return x And y
                    Case PrimitiveOperator.BitOr, PrimitiveOperator.LogicOr : Return x Or y
                    ' For bools, != is exclusive or.
                    Case PrimitiveOperator.BitXor, PrimitiveOperator.NotEquals : Return x Xor y
                    Case PrimitiveOperator.Equals : Return x = y
                End Select
            Else
                Dim u As Type = Underlying(t)
                ' Both operands are first brought into the operand type, or into its underlying
                ' type for an enum.
                a = ConvertConstant(a, u, checked, ok)
                b = ConvertConstant(b, u, checked, ok)
                Select Case op
                    ' Equality compares after conversion, so 1 and 1L, both brought to long, are
                    ' equal.
                    Case PrimitiveOperator.Equals : Return Object.Equals(a, b)
                    Case PrimitiveOperator.NotEquals : Return Not Object.Equals(a, b)
                End Select
                ' Integral arithmetic runs in Decimal, which holds any sum or difference of 64-bit
                ' values exactly before ConvertConstant checks or wraps it; a product too large
                ' for Decimal throws, which clears ok.
                If IsIntegral(u) Then
                    ' A char operand continues as its code.
                    Dim x As Decimal = Convert.ToDecimal(If(TypeOf a Is Char, AscW(CChar(a)), a))
                    Dim y As Decimal = Convert.ToDecimal(If(TypeOf b Is Char, AscW(CChar(b)), b))
                    Dim r As Decimal
                    Select Case op
                        Case PrimitiveOperator.LessThan : Return x < y
                        Case PrimitiveOperator.GreaterThan : Return x > y
                        Case PrimitiveOperator.LessThanOrEquals : Return x <= y
                        Case PrimitiveOperator.GreaterThanOrEquals : Return x >= y
                        Case PrimitiveOperator.Plus : r = x + y
                        Case PrimitiveOperator.Minus : r = x - y
                        Case PrimitiveOperator.Multiply : r = x * y
                        ' Division truncates toward zero, so -7 / 2 gives -3; division by zero
                        ' throws DivideByZeroException, an ArithmeticException, which clears ok.
                        Case PrimitiveOperator.Divide : r = Decimal.Truncate(x / y)
                        ' The remainder takes the dividend's sign: -7 % 2 = -7 - (-3)*2 = -1.
                        Case PrimitiveOperator.Mod : r = x - Decimal.Truncate(x / y) * y
                        Case PrimitiveOperator.BitAnd, PrimitiveOperator.BitOr, PrimitiveOperator.BitXor, PrimitiveOperator.LeftShift, PrimitiveOperator.RightShift
                            ' Bitwise work is done on 64-bit patterns; ToBits maps large ulong
                            ' values to negative longs.
                            Dim bx As Long = ToBits(x), bv As Long = ToBits(y)
                            ' The shift count is masked to 5 bits for types up to 32 bits and to 6
                            ' bits for long and ulong, so 1 << 33 on int shifts by 1 and gives 2.
                            Dim count As Integer = CInt(bv And If(Type.GetTypeCode(u) >= TypeCode.Int64, 63L, 31L))
                            Dim unsigned As Boolean = Not IsSigned(Type.GetTypeCode(u))
                            Dim rl As Long
                            Select Case op
                                Case PrimitiveOperator.BitAnd : rl = bx And bv
                                Case PrimitiveOperator.BitOr : rl = bx Or bv
                                Case PrimitiveOperator.BitXor : rl = bx Xor bv
                                Case PrimitiveOperator.LeftShift : rl = bx << count
                                Case Else
                                    ' An unsigned right shift is logical: the pattern is rebuilt
                                    ' as a ulong with its top bit restored, then shifted, so an
                                    ' all-ones ulong shifted right by 60 gives 15.
                                    If unsigned Then Return ConvertConstant(CDec(If(bx < 0, CULng(bx And Long.MaxValue) Or &H8000000000000000UL, CULng(bx)) >> count), u, False, ok)
                                    rl = bx >> count
                            End Select
                            ' A negative pattern of an unsigned type is read back as its unsigned
                            ' value before the unchecked wrap.
                            r = If(unsigned AndAlso rl < 0, CDec(rl) + 18446744073709551616D, CDec(rl))
                            ' Bitwise and shift results always wrap, even when checked is set.
                            Return ConvertConstant(r, u, False, ok)
                        Case Else
                            ok = False
                            Return Nothing
                    End Select
                    ' Arithmetic results follow checked: out of range clears ok when checked and
                    ' wraps otherwise.
                    Return ConvertConstant(r, u, checked, ok)
                ElseIf u Is GetType(Decimal) Then
                    ' Decimal arithmetic never wraps; overflow or division by zero throws and
                    ' clears ok.
                    Dim x As Decimal = CDec(a), y As Decimal = CDec(b)
                    Select Case op
                        Case PrimitiveOperator.LessThan : Return x < y
                        Case PrimitiveOperator.GreaterThan : Return x > y
                        Case PrimitiveOperator.LessThanOrEquals : Return x <= y
                        Case PrimitiveOperator.GreaterThanOrEquals : Return x >= y
                        Case PrimitiveOperator.Plus : Return x + y
                        Case PrimitiveOperator.Minus : Return x - y
                        Case PrimitiveOperator.Multiply : Return x * y
                        Case PrimitiveOperator.Divide : Return x / y
                        Case PrimitiveOperator.Mod : Return Decimal.Remainder(x, y)
                    End Select
                Else
                    ' Float and double fold in double; Mod keeps the sign of x, and division by
                    ' zero gives infinity or NaN without an exception.
                    Dim x As Double = CDbl(a), y As Double = CDbl(b)
                    Dim r As Double
                    Select Case op
                        Case PrimitiveOperator.LessThan : Return x < y
                        Case PrimitiveOperator.GreaterThan : Return x > y
                        Case PrimitiveOperator.LessThanOrEquals : Return x <= y
                        Case PrimitiveOperator.GreaterThanOrEquals : Return x >= y
                        Case PrimitiveOperator.Plus : r = x + y
                        Case PrimitiveOperator.Minus : r = x - y
                        Case PrimitiveOperator.Multiply : r = x * y
                        Case PrimitiveOperator.Divide : r = x / y
                        Case PrimitiveOperator.Mod : r = x Mod y
                        Case Else
                            ok = False
                            Return Nothing
                    End Select
                    ' A float operand type rounds the double result back to Single.
                    Return If(u Is GetType(Single), CObj(CSng(r)), CObj(r))
                End If
            End If
        Catch ex As ArithmeticException
        End Try
        ' Reached by an operator with no fold for the type, or after an arithmetic exception.
        ok = False
        Return Nothing
    End Function
#End Region

#Region "Overload resolution"
    ''' <summary>The parameter type an argument at <paramref name="i"/> meets, in the normal or the expanded (params) form.</summary>
    Public Shared Function ParameterType(ByVal m As MethodSymbol, ByVal i As Integer, ByVal expanded As Boolean) As Type
        Dim n As Integer = m.ParameterTypes.Length
        ' In the expanded form, every argument from the params position on meets the element type:
        ' for M(int a, params string[] b), the third argument meets string.
        If expanded AndAlso i >= n - 1 Then Return m.ParameterTypes(n - 1).GetElementType()
        Return m.ParameterTypes(i)
    End Function

    Private Function Applicable(ByVal m As MethodSymbol, ByVal args As IList(Of ArgumentInfo), ByVal expanded As Boolean) As Boolean
        Dim n As Integer = m.ParameterTypes.Length
        If expanded Then
            ' The expanded form needs a params array and at least the fixed parameters; the params
            ' part may receive no arguments.
            If Not m.HasParamArray OrElse args.Count < n - 1 Then Return False
        ElseIf args.Count <> n Then
            Return False
        End If
        For i As Integer = 0 To args.Count - 1
            ' Arguments in the params tail are always by value.
            Dim mode As VariableProperty = If(expanded AndAlso i >= n - 1, VariableProperty.None, m.ParameterModes(i))
            ' Ref/out-ness must agree on both sides: a ref argument to a by-value parameter, or
            ' the reverse, rules the method out.
            If (mode = VariableProperty.None) <> (args(i).Mode = VariableProperty.None) Then Return False
            Dim p As Type = ParameterType(m, i, expanded)
            If mode <> VariableProperty.None Then
                ' A ref or out argument must have exactly the parameter's type, with no
                ' conversion.
                If args(i).Type IsNot p Then Return False
            ElseIf Not Implicit(args(i).Type, args(i).Expression, p) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>Which conversion of an argument is better: 1 to <paramref name="t1"/>, 2 to <paramref name="t2"/>, 0 neither.</summary>
    Public Shared Function BetterConversion(ByVal s As Type, ByVal t1 As Type, ByVal t2 As Type) As Integer
        ' Identical parameter types give no preference.
        If t1 Is t2 Then Return 0
        ' An exact match to the argument's type wins.
        If s IsNot Nothing AndAlso s Is t1 Then Return 1
        If s IsNot Nothing AndAlso s Is t2 Then Return 2
        ' Otherwise, the type that converts implicitly to the other is better: for an int
        ' argument, long beats double, since long converts to double and not back.
        Dim a As Boolean = ImplicitType(t1, t2)
        Dim b As Boolean = ImplicitType(t2, t1)
        If a AndAlso Not b Then Return 1
        If b AndAlso Not a Then Return 2
        Dim c1 As TypeCode = NumericCode(t1)
        Dim c2 As TypeCode = NumericCode(t2)
        ' Signed beats an unsigned type of higher code when neither converts to the other: sbyte
        ' beats byte, int beats uint and ulong, long beats ulong.
        If IsSigned(c1) AndAlso c2 >= TypeCode.Byte AndAlso c2 <= TypeCode.UInt64 AndAlso Not IsSigned(c2) AndAlso c2 > c1 Then Return 1
        If IsSigned(c2) AndAlso c1 >= TypeCode.Byte AndAlso c1 <= TypeCode.UInt64 AndAlso Not IsSigned(c1) AndAlso c1 > c2 Then Return 2
        Return 0
    End Function

    Private Function Better(ByVal m1 As MethodSymbol, ByVal x1 As Boolean, ByVal m2 As MethodSymbol, ByVal x2 As Boolean, ByVal args As IList(Of ArgumentInfo)) As Boolean
        Dim anyBetter As Boolean = False
        Dim same As Boolean = True
        For i As Integer = 0 To args.Count - 1
            Dim p1 As Type = ParameterType(m1, i, x1)
            Dim p2 As Type = ParameterType(m2, i, x2)
            ' Same records whether both parameter lists agree at every position; the tie-breaks
            ' below need it.
            If p1 IsNot p2 Then same = False
            ' Ref and out arguments match exactly and give no preference.
            If args(i).Mode <> VariableProperty.None Then Continue For
            Dim b As Integer = BetterConversion(args(i).Type, p1, p2)
            ' A typeless argument, a lambda or method group, falls back to the delegate
            ' return-type rule.
            If b = 0 AndAlso args(i).Type Is Nothing Then b = BetterClosureConversion(args(i).Expression, p1, p2)
            ' M1 must be at least as good for every argument; one worse conversion decides against
            ' it.
            If b = 2 Then Return False
            If b = 1 Then anyBetter = True
        Next
        ' And binds tighter than OrElse, so this reads anyBetter OrElse (normal m1 against
        ' expanded m2).
        If anyBetter OrElse Not x1 AndAlso x2 Then Return True ' neither conversion better: the normal form beats the expanded one
        If same Then
            ' With equal parameter types, a non-generic method beats a generic one.
            If m1.GenericDefinition Is Nothing AndAlso m2.GenericDefinition IsNot Nothing Then Return True
            ' When both are expanded, the one declaring more parameters wins.
            If x1 AndAlso x2 AndAlso m1.ParameterTypes.Length > m2.ParameterTypes.Length Then Return True
            Dim flags As Integer = 0
            For i As Integer = 0 To args.Count - 1
                ' Then the declared types decide: m1 wins only when it is more specific somewhere
                ' and less specific nowhere; declared (T, int) against (int, T) gives flags 2 then
                ' 1, or'ed to 3, a tie.
                flags = flags Or MoreSpecific(ParameterType(If(m1.GenericDefinition, m1), i, x1), ParameterType(If(m2.GenericDefinition, m2), i, x2))
            Next
            If flags = 1 Then Return True
        End If
        Return False
    End Function

    ''' <summary>The tie-break of equal parameter types on the declared ones: 1 where <paramref name="t1"/> is more specific (a type parameter is less specific than any other type), 2 where <paramref name="t2"/> is, or'ed.</summary>
    Private Shared Function MoreSpecific(ByVal t1 As Type, ByVal t2 As Type) As Integer
        ' A type parameter loses to any other type; two type parameters tie.
        If t1.IsGenericParameter OrElse t2.IsGenericParameter Then Return If(t1.IsGenericParameter = t2.IsGenericParameter, 0, If(t1.IsGenericParameter, 2, 1))
        ' Otherwise the parts are compared: the element type of an array, pointer or by-ref, or a
        ' generic's type arguments, so List<int> is more specific than List<T>.
        Dim a1 As Type() = If(t1.HasElementType, New Type() {t1.GetElementType()}, If(t1.IsGenericType, t1.GetGenericArguments(), New Type() {}))
        Dim a2 As Type() = If(t2.HasElementType, New Type() {t2.GetElementType()}, If(t2.IsGenericType, t2.GetGenericArguments(), New Type() {}))
        Dim flags As Integer = 0
        ' Parts are paired up to the shorter list; a type with no parts ties.
        For k As Integer = 0 To Math.Min(a1.Length, a2.Length) - 1
            flags = flags Or MoreSpecific(a1(k), a2(k))
        Next
        Return flags
    End Function

    ''' <summary>
    ''' Picks the best applicable method for the arguments (generic methods get their type arguments
    ''' inferred, or <paramref name="typeArguments"/>). Returns Nothing when none applies, or when no
    ''' single one is best (<paramref name="ambiguous"/> then is True); <paramref name="expanded"/> tells
    ''' whether the params form was taken.
    ''' </summary>
    Public Function ResolveOverload(ByVal candidates As IList(Of MethodSymbol), ByVal args As IList(Of ArgumentInfo), ByVal typeArguments As Type(), ByRef expanded As Boolean, ByRef ambiguous As Boolean) As MethodSymbol
        ' Parallel lists: forms(i) is True when methods(i) applies only in its expanded form.
        Dim methods As New List(Of MethodSymbol)
        Dim forms As New List(Of Boolean)
        ambiguous = False
        For Each m As MethodSymbol In candidates
            Dim info As System.Reflection.MethodBase = TryCast(m.Info, System.Reflection.MethodBase)
            If info IsNot Nothing AndAlso (info.CallingConvention And System.Reflection.CallingConventions.VarArgs) <> 0 Then Continue For ' an __arglist method takes no ordinary call
            If m.IsGenericDefinition Then
                Dim targs As Type() = typeArguments
                ' Without explicit type arguments a generic method is instantiated with inferred
                ' ones; a candidate whose inference fails is skipped without error.
                If targs Is Nothing Then targs = InferTypeArguments(m, args)
                ' Explicit type arguments must match the method's arity.
                If targs Is Nothing OrElse targs.Length <> m.GenericParameters.Length Then Continue For
                m = _compiler.InstantiateMethod(m, targs)
            ElseIf typeArguments IsNot Nothing Then
                Continue For
            End If
            ' The normal form comes first, and the expanded form is tried only when the normal one
            ' fails, so M(params int[] a) called with an int[] takes the normal form.
            If Applicable(m, args, False) Then
                methods.Add(m) : forms.Add(False)
            ElseIf m.HasParamArray AndAlso Applicable(m, args, True) Then
                methods.Add(m) : forms.Add(True)
            End If
        Next
        If methods.Count = 0 Then Return Nothing
        ' The winner must beat every other applicable method under Better; two indistinguishable
        ' candidates never beat each other, so neither is chosen.
        For i As Integer = 0 To methods.Count - 1
            Dim best As Boolean = True
            For j As Integer = 0 To methods.Count - 1
                If i <> j AndAlso Not Better(methods(i), forms(i), methods(j), forms(j), args) Then
                    best = False
                    Exit For
                End If
            Next
            If best Then
                expanded = forms(i)
                Return methods(i)
            End If
        Next
        ' Expanded keeps its prior value here and when nothing applies.
        ambiguous = True
        Return Nothing
    End Function

    ''' <summary>C# 2.0 type inference: each argument gives the type parameters in its parameter's type a type; they must agree and cover all.</summary>
    Public Function InferTypeArguments(ByVal m As MethodSymbol, ByVal args As IList(Of ArgumentInfo)) As Type()
        Dim gps As Type() = m.GenericParameters
        ' Result(i) holds the type inferred for gps(i); Nothing means none yet.
        Dim result(gps.Length - 1) As Type
        Dim n As Integer = m.ParameterTypes.Length
        For i As Integer = 0 To args.Count - 1
            ' Typeless arguments give no bound here; lambdas and method groups are handled by
            ' InferFromClosures afterwards.
            If args(i).Type Is Nothing Then Continue For
            ' More arguments than parameters, with no params array, fails inference.
            If i >= n AndAlso Not m.HasParamArray Then Return Nothing
            Dim p As Type = m.ParameterTypes(Math.Min(i, n - 1))
            ' An argument in the params tail infers from the element type, unless it is the only
            ' argument for the params slot and is an array: for M<T>(params T[] a), M(1, 2) binds
            ' T to int, and a single string[] binds T to string.
            If m.HasParamArray AndAlso i >= n - 1 AndAlso Not (args.Count = n AndAlso args(i).Type.IsArray) Then p = p.GetElementType()
            If Not Infer(args(i).Type, p, gps, result) Then Return Nothing
        Next
        ' Lambdas and method groups whose delegate parameter types are now known add bounds from
        ' their return types.
        If Not InferFromClosures(m, args, gps, result) Then Return Nothing
        ' Every type parameter must have a type, so M<T>() called with no arguments fails.
        For Each t As Type In result
            If t Is Nothing Then Return Nothing
        Next
        Return result
    End Function

    Private Function Infer(ByVal a As Type, ByVal p As Type, ByVal gps As Type(), ByVal result As Type()) As Boolean
        ' A ref or out parameter infers from its element type.
        If p.IsByRef Then p = p.GetElementType()
        If p.IsGenericParameter Then
            Dim i As Integer = Array.IndexOf(gps, p)
            ' A type parameter that is not one of this method's gives no bound.
            If i < 0 Then Return True
            ' C# 3.0 fixing: of two bounds, the one the other converts to implicitly (Max(3, 4.5): double).
            If result(i) IsNot Nothing AndAlso result(i) IsNot a AndAlso Not ImplicitType(result(i), a) Then Return ImplicitType(a, result(i))
            ' Reached for the first bound, or when the old bound converts to the new one, which
            ' then widens it; with int and string, neither converts and inference fails above.
            result(i) = a
            Return True
        End If
        If p.IsArray Then
            ' Arrays match element by element when the ranks agree; a non-array argument gives no
            ' bound but does not fail.
            If a.IsArray AndAlso a.GetArrayRank() = p.GetArrayRank() Then Return Infer(a.GetElementType(), p.GetElementType(), gps, result)
            Return True
        End If
        ' For a constructed parameter type such as IEnumerable<T>, the argument type, its base
        ' classes and then its interfaces are searched for the same definition: List<int> finds
        ' IEnumerable<int> and binds T to int.
        If p.IsGenericType AndAlso p.ContainsGenericParameters Then
            Dim def As Type = p.GetGenericTypeDefinition()
            Dim candidates As New List(Of Type)
            Dim t As Type = a
            While t IsNot Nothing
                candidates.Add(t)
                t = t.BaseType
            End While
            candidates.AddRange(a.GetInterfaces())
            For Each c As Type In candidates
                If c.IsGenericType AndAlso c.GetGenericTypeDefinition() Is def Then
                    Dim ca As Type() = c.GetGenericArguments()
                    Dim pa As Type() = p.GetGenericArguments()
                    For k As Integer = 0 To pa.Length - 1
                        If Not Infer(ca(k), pa(k), gps, result) Then Return False
                    Next
                    ' The first match decides, and its type arguments are inferred pairwise.
                    Return True
                End If
            Next
        End If
        ' Any other pairing adds no bound and does not fail; Applicable checks the instantiated
        ' method afterwards.
        Return True
    End Function
#End Region
End Class

End Namespace
