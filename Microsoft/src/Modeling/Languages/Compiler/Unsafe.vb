' Adds unsafe code to the compiler: pointer types, address-of and dereference, pointer indexing,
' pointer arithmetic and conversions, sizeof, and the fixed statement. Type checking runs first.
' ResolvePointerType and MakePointerType build the pointer types, and the Bind and Check functions
' set result types and report errors. CheckFixed also stores the fixed statement's local in _info.
' Code generation then reads those results: EmitFixed takes the local back from _info, and
' EmitPointerAddress reuses EmitPointerOperator to scale an index by the element size. CheckFixed
' and BindPointerExpression share _inFixedInitializer, which is True only while a fixed
' initializer is being checked.
Imports System.Reflection
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

''' <summary>A pointer to a declared struct (a pointer to an imported type is an ordinary System.Type).</summary>
Public Class PointerType
    Inherits TypeDelegator

    ''' <summary>
    ''' The declared struct this pointer points to; it supplies the name, namespace and element
    ''' type.
    ''' </summary>
    Private _element As Type

    ''' <summary>
    ''' The delegator wraps Object only to satisfy TypeDelegator; the identifying members below take
    ''' their answers from the element instead.
    ''' </summary>
    Public Sub New(ByVal element As Type)
        MyBase.New(GetType(Object))
        _element = element
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' For example, an element named Point gives "Point*", and FullName adds the same star
            ' to the element's full name.
            Return _element.Name & "*"
        End Get
    End Property

    Public Overrides ReadOnly Property [Namespace]() As String
        Get
            Return _element.Namespace
        End Get
    End Property

    Public Overrides ReadOnly Property FullName() As String
        Get
            Return _element.FullName & "*"
        End Get
    End Property

    Public Overrides ReadOnly Property BaseType() As Type
        Get
            ' A pointer has no base class, so any walk up BaseType stops at once.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property UnderlyingSystemType() As Type
        Get
            ' Returning the instance itself makes it its own runtime identity, so comparisons with
            ' Is against the instance cached in _pointerTypes hold.
            Return Me
        End Get
    End Property

    Protected Overrides Function IsPointerImpl() As Boolean
        Return True
    End Function

    Protected Overrides Function HasElementTypeImpl() As Boolean
        Return True
    End Function

    Public Overrides Function GetElementType() As Type
        Return _element
    End Function

    Protected Overrides Function IsValueTypeImpl() As Boolean
        ' IsValueType is False here, so checks for unmanaged or value types test IsPointer before
        ' IsValueType.
        Return False
    End Function

    Public Overrides Function GetInterfaces() As Type()
        Return Type.EmptyTypes
    End Function

    Protected Overrides Function GetAttributeFlagsImpl() As TypeAttributes
        Return TypeAttributes.Public
    End Function

    Public Overrides Function ToString() As String
        Return FullName
    End Function
End Class

' Unsafe code: pointer types, &, *, ->, p[i], pointer arithmetic, sizeof and fixed.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' Holds one PointerType per declared element type, so repeated requests for T* return the same
    ''' instance and types can be compared by reference, as CheckFixed does with Is.
    ''' </summary>
    Private _pointerTypes As New Dictionary(Of Type, PointerType)
    ''' <summary>Set while the initializer of a fixed statement is checked: there &amp; may take a moveable variable's address.</summary>
    Private _inFixedInitializer As Boolean

    Public Function MakePointerType(ByVal element As Type) As Type
        ' Types that IsUserType rejects get the runtime pointer type from Type.MakePointerType;
        ' only the others go through the cache.
        If Not IsUserType(element) Then Return element.MakePointerType()
        Dim p As PointerType = Nothing
        If Not _pointerTypes.TryGetValue(element, p) Then
            p = New PointerType(element)
            _pointerTypes.Add(element, p)
        End If
        Return p
    End Function

    ''' <summary>An unmanaged type: a pointer, a primitive, an enum, or a struct whose instance fields are all unmanaged.</summary>
    Private Function IsUnmanaged(ByVal t As Type) As Boolean
        ' Void counts as unmanaged so that void* can be declared, and a Boolean counts alongside
        ' the numeric types and enums.
        If t Is GetType(Void) OrElse t.IsPointer OrElse t.IsEnum OrElse CSharpProvider.NumericCode(t) <> TypeCode.Empty OrElse t Is GetType(Boolean) Then Return True
        ' Reference types, generic parameters and constructed generic types are never unmanaged.
        If Not t.IsValueType OrElse t.IsGenericParameter OrElse t.IsGenericType Then Return False
        If TypeOf t Is SourceType Then
            ' A declared struct is checked through its symbols, and only its instance fields
            ' count; a field whose type is the struct itself is skipped so the check does not
            ' recurse into the same type.
            For Each m As MemberSymbol In DirectCast(t, SourceType).Members
                If TypeOf m Is FieldSymbol AndAlso Not m.IsStatic AndAlso DirectCast(m, FieldSymbol).FieldType IsNot t AndAlso Not IsUnmanaged(DirectCast(m, FieldSymbol).FieldType) Then Return False
            Next
            Return True
        End If
        ' An imported struct is checked by reflection over every instance field, public or not,
        ' each one recursively.
        For Each f As FieldInfo In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If Not IsUnmanaged(f.FieldType) Then Return False
        Next
        Return True
    End Function

    ''' <summary>"T*": the pointer type (the element must be unmanaged).</summary>
    Private Function ResolvePointerType(ByVal e As Types.UnmanagedPointerTypeExpression, ByVal scope As Scope) As Type
        Dim el As Type = ResolveType(e.ElementType, scope)
        ' When the element type fails to resolve, Nothing is returned and no further error is
        ' reported here.
        If el Is Nothing Then Return Nothing
        If Not IsUnmanaged(el) Then
            ReportError(e, "Cannot take the address of, get the size of, or declare a pointer to a managed type ('" & N(el) & "')")
            Return Nothing
        End If
        Return MakePointerType(el)
    End Function

#Region "Type checking"
    ''' <summary>"*p" and "&amp;x".</summary>
    Private Function BindPointerExpression(ByVal x As Expression) As Boolean
        ' For *p, the operand must be a pointer other than void*, and the result type is the
        ' pointed-to type.
        If TypeOf x Is DereferenceExpression Then
            Dim p As IExpression = DirectCast(x, DereferenceExpression).Pointer
            If Not Check(p) Then Return False
            Dim t As Type = ResultOf(p)
            If t Is Nothing OrElse Not t.IsPointer OrElse t.GetElementType() Is GetType(Void) Then
                ReportError(x, "The * or -> operator must be applied to a pointer")
                Return False
            End If
            x.ResultType = t.GetElementType()
            Return True
        End If
        ' For &x, the operand must bind to a value that is a variable, and that variable must have
        ' an unmanaged type.
        Dim v As Expression = DirectCast(DirectCast(x, AddressOfExpression).Variable, Expression)
        If Not Bind(v) OrElse Not IsValue(v) OrElse Not IsVariable(v, True) Then Return False
        If Not IsUnmanaged(v.ResultType) Then
            ReportError(x, "Cannot take the address of, get the size of, or declare a pointer to a managed type ('" & N(v.ResultType) & "')")
            Return False
        End If
        ' Outside a fixed initializer, only the address of a fixed variable may be taken. While
        ' CheckFixed checks its initializer, the address of a moveable variable such as an array
        ' element or a class field is accepted too.
        If Not _inFixedInitializer AndAlso Not IsFixedVariable(v) Then
            ReportError(x, "You can only take the address of an unfixed expression inside of a fixed statement initializer")
            Return False
        End If
        x.ResultType = MakePointerType(v.ResultType)
        Return True
    End Function

    ''' <summary>A fixed variable: a local, a value parameter, *p, p-&gt;f, p[i], or a field of a fixed struct variable.</summary>
    Private Function IsFixedVariable(ByVal v As Expression) As Boolean
        ' Locals and by-value parameters are fixed; ref and out parameters, whose Mode is not
        ' None, are not.
        If TypeOf v.Symbol Is LocalSymbol Then Return True
        If TypeOf v.Symbol Is ParameterSymbol Then Return DirectCast(v.Symbol, ParameterSymbol).Mode = VariableProperty.None
        If TypeOf v Is DereferenceExpression Then Return True
        ' An element access is fixed only when its target is a pointer, not an array.
        If TypeOf v Is ElementAccess Then Return ResultOf(DirectCast(v, ElementAccess).Target).IsPointer
        ' An instance field is fixed when it is reached through a pointer (p->f), or when its
        ' container is a struct that is itself fixed. For example, s.a.b with s a local struct
        ' recurses through s.a to s. Static fields, and fields of a class instance, are not fixed.
        If TypeOf v.Symbol Is FieldSymbol AndAlso Not DirectCast(v.Symbol, FieldSymbol).IsStatic AndAlso TypeOf v Is MemberAccess Then
            Dim c As Expression = TryCast(DirectCast(v, MemberAccess).Container, Expression)
            If c Is Nothing Then Return False
            If c.ResultType IsNot Nothing AndAlso c.ResultType.IsPointer Then Return True
            Return c.ResultType IsNot Nothing AndAlso c.ResultType.IsValueType AndAlso IsFixedVariable(c)
        End If
        Return False
    End Function

    ''' <summary>"p[i]": *(p + i).</summary>
    Private Function BindPointerElement(ByVal e As ElementAccess, ByVal t As Type) As Boolean
        ' void* is rejected here as well, because an element of unknown size cannot be indexed.
        If e.Indexes.Count <> 1 OrElse t.GetElementType() Is GetType(Void) Then
            ReportError(e, "A pointer must be indexed by only one value")
            Return False
        End If
        Dim i As IExpression = e.Indexes(0)
        If Not Check(i) Then Return False
        ' The index takes the first of int, uint, long and ulong that it converts to implicitly,
        ' in that order; a short index becomes int, and a uint index stays uint.
        For Each c As Type In New Type() {GetType(Integer), GetType(UInteger), GetType(Long), GetType(ULong)}
            If _provider.Implicit(ResultOf(i), DirectCast(i, Expression), c) Then
                Coerce(i, c)
                e.ResultType = t.GetElementType()
                Return True
            End If
        Next
        ' When none of the four applies, the result is whatever coercing to Integer gives, and
        ' ResultType stays unset.
        Return Coerce(i, GetType(Integer))
    End Function

    ''' <summary>"fixed (T* p = e) s": e an array, a string or the address of a moveable variable.</summary>
    Private Function CheckFixed(ByVal f As FixedStatement) As Boolean
        Dim pt As Type = ResolvePointerType(f.PointerType, _scope)
        ' The flag is set only around the initializer, so an & inside the body is checked under
        ' the normal rule again.
        _inFixedInitializer = True
        Dim ok As Boolean = Check(f.Initializer)
        _inFixedInitializer = False
        PushScope()
        ' The local is declared even when the pointer type failed to resolve, as IntPtr, so the
        ' body can still be checked. Adding it to _readOnlyLocals marks it read-only in the body.
        Dim local As LocalSymbol = DeclareLocal(f.VariableName, If(pt, GetType(IntPtr)), f)
        _readOnlyLocals.Add(local)
        If ok AndAlso pt IsNot Nothing Then
            Dim it As Type = ResultOf(f.Initializer)
            Dim source As Type = Nothing
            ' The initializer's pointer type depends on its kind: an array gives a pointer to its
            ' element type, a string gives char*, and &x keeps its own type. Any other initializer
            ' leaves source as Nothing.
            If it IsNot Nothing AndAlso it.IsArray Then
                source = MakePointerType(it.GetElementType())
            ElseIf it Is GetType(String) Then
                source = MakePointerType(GetType(Char))
            ElseIf TypeOf f.Initializer Is AddressOfExpression Then
                source = it
            End If
            If source Is Nothing Then
                ReportError(f.Initializer, "The right hand side of a fixed statement assignment may not be a cast expression")
            ElseIf source IsNot pt AndAlso Not CSharpProvider.ImplicitType(source, pt) Then
                ReportError(f.Initializer, "Cannot implicitly convert type '" & N(source) & "' to '" & N(pt) & "'")
            End If
        End If
        ' EmitFixed reads this local back from _info to find the slot that receives the pointer.
        _info(f) = local
        Dim r As Boolean = CheckStatement(f.Body)
        PopScope()
        Return r
    End Function
#End Region

#Region "Code generation"
    ''' <summary>Is the expression a place reached through a pointer (*p or p[i])?</summary>
    Private Shared Function IsPointerPlace(ByVal x As Expression) As Boolean
        If TypeOf x Is DereferenceExpression Then Return True
        ' An ElementAccess on an array is not a pointer place; only one whose target has a pointer
        ' type is.
        Return TypeOf x Is ElementAccess AndAlso ResultOf(DirectCast(x, ElementAccess).Target).IsPointer
    End Function

    ''' <summary>Pushes the address of a place reached through a pointer.</summary>
    Private Sub EmitPointerAddress(ByVal x As Expression)
        If TypeOf x Is DereferenceExpression Then
            ' For *p the pointer value is itself the address, so nothing is added to it.
            EmitExpr(DirectCast(x, DereferenceExpression).Pointer)
            Return
        End If
        Dim a As ElementAccess = DirectCast(x, ElementAccess)
        EmitExpr(a.Target)
        EmitExpr(a.Indexes(0))
        ' FinalType gives the index type after BindPointerElement coerced it, so a uint or ulong
        ' index is widened unsigned. For example, p[3] with p an int* pushes p and 3, then adds 3
        ' * 4 = 12 bytes.
        EmitPointerOperator(PrimitiveOperator.Plus, ResultOf(a.Target), FinalType(DirectCast(a.Indexes(0), Expression)))
    End Sub

    Private Sub EmitSizeOf(ByVal t As Type)
        ' Underlying lets an enum take the size of its underlying type.
        Dim c As TypeCode = CSharpProvider.NumericCode(CSharpProvider.Underlying(t))
        ' The sizes are indexed by the TypeCode value, and only codes that NumericCode returns are
        ' read here.
        Dim sizes As Integer() = {0, 0, 0, 1, 2, 1, 1, 2, 2, 4, 4, 8, 8, 4, 8, 16}
        ' Boolean is checked before the numeric codes and takes one byte.
        If t Is GetType(Boolean) Then
            _il.Emit(OpCodes.Ldc_I4_1)
        ElseIf c <> TypeCode.Empty Then
            _il.Emit(OpCodes.Ldc_I4, sizes(c))
        Else
            ' Any other type, such as a declared struct, uses the sizeof opcode on the runtime
            ' type that ClrType gives.
            _il.Emit(OpCodes.Sizeof, ClrType(t))
        End If
    End Sub

    ''' <summary>Pointer arithmetic on the operands on the stack: p ± n (n scaled by the element size), n + p, p - q, comparisons.</summary>
    Private Sub EmitPointerOperator(ByVal op As PrimitiveOperator, ByVal lt As Type, ByVal rt As Type)
        ' Addresses are compared unsigned. The range from LessThan to NotEquals holds the
        ' comparison operators.
        If op >= PrimitiveOperator.LessThan AndAlso op <= PrimitiveOperator.NotEquals Then
            Select Case op
                Case PrimitiveOperator.Equals : _il.Emit(OpCodes.Ceq)
                ' Not-equal and the non-strict comparisons test the opposite result against zero;
                ' for example, a <= b is emitted as (a > b) == 0.
                Case PrimitiveOperator.NotEquals : _il.Emit(OpCodes.Ceq) : _il.Emit(OpCodes.Ldc_I4_0) : _il.Emit(OpCodes.Ceq)
                Case PrimitiveOperator.LessThan : _il.Emit(OpCodes.Clt_Un)
                Case PrimitiveOperator.GreaterThan : _il.Emit(OpCodes.Cgt_Un)
                Case PrimitiveOperator.LessThanOrEquals : _il.Emit(OpCodes.Cgt_Un) : _il.Emit(OpCodes.Ldc_I4_0) : _il.Emit(OpCodes.Ceq)
                ' The remaining operator in the range is emitted as (a < b) == 0.
                Case Else : _il.Emit(OpCodes.Clt_Un) : _il.Emit(OpCodes.Ldc_I4_0) : _il.Emit(OpCodes.Ceq)
            End Select
            Return
        End If
        ' p - q divides the byte difference by the element size and gives a long. For example,
        ' with int* q = p + 3, the difference is 12 bytes and 12 / 4 = 3.
        If lt.IsPointer AndAlso rt.IsPointer Then
            _il.Emit(OpCodes.Sub)
            EmitSizeOf(lt.GetElementType())
            _il.Emit(OpCodes.Div)
            _il.Emit(OpCodes.Conv_I8)
            Return
        End If
        Dim p As Type = If(lt.IsPointer, lt, rt)
        Dim n As Type = If(lt.IsPointer, rt, lt)
        Dim saved As LocalBuilder = Nothing
        ' For n + p the pointer is on top of the stack. It is saved to a temporary so the integer
        ' beneath it can be scaled, then loaded again.
        If Not lt.IsPointer Then
            saved = _il.DeclareLocal(ClrType(p))
            _il.Emit(OpCodes.Stloc, saved)
        End If
        ' The integer is widened to native size, with conv.u for uint and ulong and conv.i
        ' otherwise, then multiplied by the element size. For example, p + 2 with p an int* adds 8
        ' bytes.
        _il.Emit(If(n Is GetType(UInteger) OrElse n Is GetType(ULong), OpCodes.Conv_U, OpCodes.Conv_I))
        EmitSizeOf(p.GetElementType())
        _il.Emit(OpCodes.Mul)
        If saved IsNot Nothing Then _il.Emit(OpCodes.Ldloc, saved)
        _il.Emit(If(op = PrimitiveOperator.Minus, OpCodes.Sub, OpCodes.Add))
    End Sub

    ''' <summary>Conversions of pointers: to and from integers and other pointers.</summary>
    Private Function EmitPointerConversion(ByVal from As Type, ByVal [to] As Type) As Boolean
        ' Returns False when neither side is a pointer, which leaves the conversion to the caller.
        If Not from.IsPointer AndAlso Not [to].IsPointer Then Return False
        ' A pointer-to-pointer conversion changes only the static type, so no instruction is
        ' emitted.
        If from.IsPointer AndAlso [to].IsPointer Then Return True
        If [to].IsPointer Then
            Dim c As TypeCode = CSharpProvider.NumericCode(CSharpProvider.Underlying(from))
            ' For an integer-to-pointer conversion, signed sources are sign-extended and the
            ' others are zero-extended.
            _il.Emit(If(CSharpProvider.IsSigned(c), OpCodes.Conv_I, OpCodes.Conv_U))
            Return True
        End If
        ' A pointer-to-integer conversion truncates or extends the value to the target width; Case
        ' Else covers ulong and any other target.
        Select Case CSharpProvider.NumericCode(CSharpProvider.Underlying([to]))
            Case TypeCode.SByte : _il.Emit(OpCodes.Conv_I1)
            Case TypeCode.Byte : _il.Emit(OpCodes.Conv_U1)
            Case TypeCode.Int16 : _il.Emit(OpCodes.Conv_I2)
            Case TypeCode.UInt16, TypeCode.Char : _il.Emit(OpCodes.Conv_U2)
            Case TypeCode.Int32 : _il.Emit(OpCodes.Conv_I4)
            Case TypeCode.UInt32 : _il.Emit(OpCodes.Conv_U4)
            Case TypeCode.Int64 : _il.Emit(OpCodes.Conv_I8)
            Case Else : _il.Emit(OpCodes.Conv_U8)
        End Select
        Return True
    End Function

    Private Sub EmitFixed(ByVal f As FixedStatement)
        Dim p As LocalBuilder = LocalSlot(DirectCast(_info(f), LocalSymbol))
        Dim it As Type = ResultOf(f.Initializer)
        Dim pinned As LocalBuilder
        ' A string is held in a pinned string local, so it cannot move while p points into it.
        If it Is GetType(String) Then
            pinned = _il.DeclareLocal(GetType(String), True)
            Dim done As Label = _il.DefineLabel()
            EmitExpr(f.Initializer)
            _il.Emit(OpCodes.Stloc, pinned)
            _il.Emit(OpCodes.Ldloc, pinned)
            _il.Emit(OpCodes.Conv_U)
            ' The value left by Dup becomes p when the string is null, so p is then zero.
            ' Otherwise, OffsetToStringData is added to reach the first character.
            _il.Emit(OpCodes.Dup)
            _il.Emit(OpCodes.Brfalse, done)
            _il.Emit(OpCodes.Call, GetType(System.Runtime.CompilerServices.RuntimeHelpers).GetProperty("OffsetToStringData").GetGetMethod())
            _il.Emit(OpCodes.Add)
            _il.MarkLabel(done)
            _il.Emit(OpCodes.Stloc, p)
        ElseIf it.IsArray Then
            Dim el As Type = ClrType(it.GetElementType())
            pinned = _il.DeclareLocal(el.MakeByRefType(), True)
            Dim arr As LocalBuilder = _il.DeclareLocal(ClrType(it))
            Dim empty As Label = _il.DefineLabel(), body As Label = _il.DefineLabel()
            EmitExpr(f.Initializer)
            _il.Emit(OpCodes.Stloc, arr)
            _il.Emit(OpCodes.Ldloc, arr)
            _il.Emit(OpCodes.Brfalse, empty)
            _il.Emit(OpCodes.Ldloc, arr)
            _il.Emit(OpCodes.Ldlen)
            _il.Emit(OpCodes.Conv_I4)
            _il.Emit(OpCodes.Brfalse, empty)
            _il.Emit(OpCodes.Ldloc, arr)
            _il.Emit(OpCodes.Ldc_I4_0)
            _il.Emit(OpCodes.Ldelema, el)
            _il.Emit(OpCodes.Stloc, pinned)
            _il.Emit(OpCodes.Ldloc, pinned)
            _il.Emit(OpCodes.Conv_U)
            _il.Emit(OpCodes.Stloc, p)
            _il.Emit(OpCodes.Br, body)
            _il.MarkLabel(empty)
            _il.Emit(OpCodes.Ldc_I4_0)
            _il.Emit(OpCodes.Conv_U)
            _il.Emit(OpCodes.Stloc, p)
            _il.MarkLabel(body)
        Else
            Dim v As Expression = DirectCast(DirectCast(f.Initializer, AddressOfExpression).Variable, Expression)
            ' The managed address of the variable is held in a pinned byref local for the length
            ' of the body.
            pinned = _il.DeclareLocal(ClrType(v.ResultType).MakeByRefType(), True)
            EmitAddress(v)
            _il.Emit(OpCodes.Stloc, pinned)
            _il.Emit(OpCodes.Ldloc, pinned)
            _il.Emit(OpCodes.Conv_U)
            _il.Emit(OpCodes.Stloc, p)
        End If
        EmitStatement(f.Body)
        ' unpin
        If it Is GetType(String) Then
            ' Storing null, or zero for a byref, into the pinned local after the body releases the
            ' pin.
            _il.Emit(OpCodes.Ldnull)
        Else
            _il.Emit(OpCodes.Ldc_I4_0)
            _il.Emit(OpCodes.Conv_U)
        End If
        _il.Emit(OpCodes.Stloc, pinned)
    End Sub
#End Region
End Class

End Namespace
