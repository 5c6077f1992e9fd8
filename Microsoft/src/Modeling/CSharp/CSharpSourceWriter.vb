' Turns a parsed C# syntax tree back into source text on a TextWriter. WriteCompilationUnit starts
' the walk. WriteMember handles declarations and WriteStatement handles statements, and both write
' whole lines through Line; Expr and TypeText return expression and type text as strings for those
' lines to embed. All output shares one indent level, and the name of the type whose body is being
' written is kept so that a destructor can be printed under it. Parentheses are added by comparing
' an operand's Precedence with the level its position needs, and a block inside an expression is
' captured by redirecting the writer into a string for a moment.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Microsoft.Modeling.CSharp.CSharpTypes
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Namespaces
Imports Microsoft.Modeling.Languages.Queries
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.Languages.Types

Namespace Modeling.CSharp

''' <summary>
''' Prints a syntax tree as C# source: using directives, namespaces, types and members with their
''' attributes, modifiers, type parameters and constraints, every statement, and expressions with
''' the parentheses their precedence needs (the tree keeps none of its own). Literals are printed
''' from their values (strings and characters escaped anew, numeric suffixes kept). Nothing is read
''' but the tree as the parser builds it, so it prints before and after type checking.
''' </summary>
Public Class CSharpSourceWriter
    ''' <summary>The operator tokens, indexed by PrimitiveOperator.</summary>
    Private Shared ReadOnly _operatorText As String() = {"", "+", "-", "*", "/", "%", "<<", ">>", "<", ">", "<=", ">=", "==", "!=", "&", "|", "^", "~", "&&", "||", "!", "++", "--", "is", "as", "implicit", "explicit", "true", "false"}
    ''' <summary>The precedence of each binary operator, indexed by PrimitiveOperator (see Precedence).</summary>
    Private Shared ReadOnly _binaryPrecedence As Integer() = {0, 13, 13, 14, 14, 14, 12, 12, 11, 11, 11, 11, 9, 9, 8, 6, 7, 0, 5, 4}
    ''' <summary>The System types C# names by a keyword.</summary>
    Private Shared ReadOnly _keywords As String() = {"Void", "void", "Boolean", "bool", "Byte", "byte", "SByte", "sbyte", "Int16", "short", "UInt16", "ushort", "Int32", "int", "UInt32", "uint", "Int64", "long", "UInt64", "ulong", "Single", "float", "Double", "double", "Decimal", "decimal", "Char", "char", "String", "string", "Object", "object"}

    ' Precedence levels, loosest first. Relational operators bind tighter than is/as, as in the grammar.
    Private Const Lowest As Integer = 1        ' assignment, lambda, query
    ''' <summary>
    ''' Conditional, Coalesce and LogicOr sit just above Lowest. The condition of "?:" and the left
    ''' side of "??" therefore demand LogicOr, which puts parentheses around any assignment, lambda,
    ''' conditional or coalesce found there.
    ''' </summary>
    Private Const Conditional As Integer = 2
    Private Const Coalesce As Integer = 3
    Private Const LogicOr As Integer = 4
    ''' <summary>
    ''' TypeTest lies between equality (9) and relational (11) in _binaryPrecedence. "a &lt; b is T"
    ''' needs no parentheses, but "(a == b) is T" keeps them because 9 is below 10.
    ''' </summary>
    Private Const TypeTest As Integer = 10
    ''' <summary>
    ''' Unary (15) is above multiplicative (14). A cast, a prefix operator or a negative literal
    ''' used as a binary operand gets no parentheses, while any binary expression under a prefix
    ''' operator or cast does.
    ''' </summary>
    Private Const Unary As Integer = 15
    ''' <summary>
    ''' Primary is demanded of the target of an invocation, member access or element access and of
    ''' the operand of a postfix operator, so anything looser is wrapped; a negative literal gives
    ''' "(-1).ToString()".
    ''' </summary>
    Private Const Primary As Integer = 16

    ''' <summary>
    ''' InlineBlock swaps this for a StringWriter while it writes a block inside an expression, then
    ''' puts the original back.
    ''' </summary>
    Private _writer As TextWriter
    ''' <summary>
    ''' Number of indent levels; Line turns each level into four spaces. Every step that raises it
    ''' lowers it again once the nested body is written.
    ''' </summary>
    Private _indent As Integer
    ''' <summary>
    ''' Name of the type whose body is being written. WriteType sets it and restores it, and
    ''' MethodHeadText reads it to name a destructor.
    ''' </summary>
    Private _typeName As String

    ''' <summary>
    ''' Output goes straight to the given writer. The class never flushes or closes it, so that
    ''' stays with the caller.
    ''' </summary>
    Public Sub New(ByVal writer As TextWriter)
        _writer = writer
    End Sub

    ''' <summary>
    ''' The compilation unit prints like a namespace body at indent zero: using directives first,
    ''' then the declarations.
    ''' </summary>
    Public Sub WriteCompilationUnit(ByVal unit As CompilationUnit)
        WriteNamespaceBody(unit.Usings, unit.Declarations)
    End Sub

#Region "Declarations"

    ''' <summary>
    ''' Indents by four spaces for each level of _indent. Callers change _indent around nested
    ''' bodies instead of padding the text themselves.
    ''' </summary>
    Private Sub Line(ByVal text As String)
        _writer.Write(New String(" "c, 4 * _indent))
        _writer.WriteLine(text)
    End Sub

    Private Sub WriteNamespaceBody(ByVal usings As List(Of UsingDirective), ByVal declarations As List(Of IDeclaration))
        If usings IsNot Nothing Then
            For Each u As UsingDirective In usings
                ' An alias directive prints as "using A = X.Y;". Keyword and nullable forms are
                ' turned off, so a name such as System.Int32 stays as written, since C# allows no
                ' keyword there.
                Line("using " & If(u.AliasName.HasValue, u.AliasName.Value.GetTextString() & " = ", "") & TypeText(u.Name, False, False) & ";")
            Next
        End If
        ' A blank line comes before the first declaration only when some using directive was
        ' printed; otherwise the first member follows directly.
        WriteMembers(declarations, usings Is Nothing OrElse usings.Count = 0)
    End Sub

    ''' <summary>Members one after another, a blank line between them (and before the first unless <paramref name="first"/>).</summary>
    Private Sub WriteMembers(ByVal members As IEnumerable, ByVal first As Boolean)
        If members Is Nothing Then Return
        For Each m As IAst In members
            ' After the first member, each following member gets one blank line before it. The
            ' flag only controls whether the very first member also gets one.
            If Not first Then _writer.WriteLine()
            first = False
            WriteMember(m)
        Next
    End Sub

    ''' <summary>
    ''' Body of a type: the members go one level deeper inside braces, with no blank line after "{".
    ''' </summary>
    Private Sub WriteBody(ByVal members As IEnumerable)
        Line("{")
        _indent += 1
        WriteMembers(members, True)
        _indent -= 1
        Line("}")
    End Sub

    Private Sub WriteMember(ByVal m As IAst)
        ' A namespace is handled before the modifier lookup below because it has no attributes or
        ' modifiers. Its body may carry its own using directives, printed inside the braces.
        If TypeOf m Is NamespaceDeclaration Then
            Dim n As NamespaceDeclaration = DirectCast(m, NamespaceDeclaration)
            Line("namespace " & TypeText(n.Name, False, False))
            Line("{")
            _indent += 1
            WriteNamespaceBody(n.Body.Usings, n.Body.Declarations)
            _indent -= 1
            Line("}")
            Return
        ElseIf TypeOf m Is AttributeSection Then
            Line(AttributeSectionText(DirectCast(m, AttributeSection)))
            Return
        End If

        ' Most declarations carry attributes and modifiers themselves. A method keeps them on its
        ' Header, so the header stands in for it; anything with neither is rejected.
        Dim d As ModifiedDeclaration = TryCast(m, ModifiedDeclaration)
        If d Is Nothing AndAlso TypeOf m Is MethodDeclaration Then d = DirectCast(m, MethodDeclaration).Header
        If d Is Nothing Then Throw New NotSupportedException("no C# for " & m.GetType().Name)
        WriteAttributes(d.Attributes)
        ' Ends in a space whenever it is not empty, so each branch concatenates the keyword or
        ' type straight after it.
        Dim mods As String = ModifiersText(d.Modifiers)

        If TypeOf m Is ClassDeclaration Then
            Dim c As ClassDeclaration = DirectCast(m, ClassDeclaration)
            ' Classes, structs and interfaces share WriteType and differ only in their keyword.
            WriteType(mods, c.IsPartial, "class ", c.Name, c.TypeParameters, c.BaseTypes, c.Constraints, c.Members)
        ElseIf TypeOf m Is StructDeclaration Then
            Dim s As StructDeclaration = DirectCast(m, StructDeclaration)
            WriteType(mods, s.IsPartial, "struct ", s.Name, s.TypeParameters, s.BaseTypes, s.Constraints, s.Members)
        ElseIf TypeOf m Is InterfaceDeclaration Then
            Dim i As InterfaceDeclaration = DirectCast(m, InterfaceDeclaration)
            WriteType(mods, i.IsPartial, "interface ", i.Name, i.TypeParameters, i.BaseTypes, i.Constraints, i.Members)
        ElseIf TypeOf m Is EnumDeclaration Then
            Dim e As EnumDeclaration = DirectCast(m, EnumDeclaration)
            ' The underlying type follows a colon only when one was declared, as in "enum E :
            ' byte".
            Line(mods & "enum " & e.Name.GetTextString() & If(e.BaseType Is Nothing, "", " : " & TypeText(e.BaseType)))
            Line("{")
            _indent += 1
            If e.Members IsNot Nothing Then
                For i As Integer = 0 To e.Members.Count - 1
                    Dim em As EnumMemberDeclaration = e.Members(i)
                    WriteAttributes(em.Attributes)
                    ' Every member except the last is followed by a comma, and "= value" appears
                    ' only where a value was given. Each member's attributes go on their own lines
                    ' above it.
                    Line(em.Name.GetTextString() & If(em.Value Is Nothing, "", " = " & Expr(em.Value)) & If(i < e.Members.Count - 1, ",", ""))
                Next
            End If
            _indent -= 1
            Line("}")
        ElseIf TypeOf m Is DelegateDeclaration Then
            Dim dd As DelegateDeclaration = DirectCast(m, DelegateDeclaration)
            ' Type parameters follow the name and constraints follow the parameter list, as in
            ' "delegate T D<T>(int a) where T : class;".
            Line(mods & "delegate " & TypeText(dd.ReturnType) & " " & dd.Name.GetTextString() & TypeParametersText(dd.TypeParameters) & "(" & ParametersText(dd.Parameters) & ")" & ConstraintsText(dd.Constraints) & ";")
        ElseIf TypeOf m Is FieldDeclaration Then
            Dim f As FieldDeclaration = DirectCast(m, FieldDeclaration)
            ' All declarators share one type, giving "int a = 1, b;".
            Line(mods & TypeText(f.Type) & " " & VariablesText(f.Declarators) & ";")
        ElseIf TypeOf m Is ConstantDeclaration Then
            Dim k As ConstantDeclaration = DirectCast(m, ConstantDeclaration)
            Line(mods & "const " & TypeText(k.Type) & " " & ConstantsText(k.Declarators) & ";")
        ElseIf TypeOf m Is MethodDeclaration Then
            Dim md As MethodDeclaration = DirectCast(m, MethodDeclaration)
            WriteWithBody(MethodHeadText(md.Header, mods), md.Body)
        ElseIf TypeOf m Is ConstructorDeclaration Then
            Dim cd As ConstructorDeclaration = DirectCast(m, ConstructorDeclaration)
            Dim init As ConstructorInitializer = cd.Declarator.Initializer
            ' The constructor is named by its declarator. When an initializer exists, the text of
            ' its Kind goes after " : " and before the argument list.
            WriteWithBody(mods & cd.Declarator.Name.GetTextString() & "(" & ParametersText(cd.Declarator.Parameters) & ")" & If(init Is Nothing, "", " : " & init.Kind & "(" & ListText(init.Arguments) & ")"), cd.Body)
        ElseIf TypeOf m Is PropertyDeclaration Then
            Dim p As PropertyDeclaration = DirectCast(m, PropertyDeclaration)
            ' MemberNameText adds an explicit interface prefix such as "I.P". The accessors follow
            ' in their own braces.
            Line(mods & TypeText(p.Type) & " " & MemberNameText(p.Name))
            WriteAccessors(p.Accessors)
        ElseIf TypeOf m Is IndexerDeclaration Then
            Dim x As IndexerDeclaration = DirectCast(m, IndexerDeclaration)
            Dim iface As IScopeExpression = x.Declarator.InterfaceType
            ' An explicit interface implementation puts the interface before "this[...]".
            Line(mods & TypeText(x.Declarator.Type) & " " & If(iface Is Nothing, "", TypeText(iface) & ".") & "this[" & ParametersText(x.Declarator.Parameters) & "]")
            WriteAccessors(x.Accessors)
        ElseIf TypeOf m Is EventDeclaration Then
            Dim ev As EventDeclaration = DirectCast(m, EventDeclaration)
            ' With declarators the event is field-like and ends with ";". Otherwise it is written
            ' with add and remove accessor bodies.
            If ev.Declarators IsNot Nothing Then
                Line(mods & "event " & TypeText(ev.Type) & " " & VariablesText(ev.Declarators) & ";")
            Else
                Line(mods & "event " & TypeText(ev.Type) & " " & MemberNameText(ev.Name))
                Line("{")
                _indent += 1
                For Each a As EventAccessorDeclaration In ev.Accessors
                    WriteAttributes(a.Attributes)
                    ' Any accessor kind other than AddAccessorDeclaration is printed as "remove".
                    Line(If(a.Kind = EventAccessorType.AddAccessorDeclaration, "add", "remove"))
                    WriteStatement(a.Body)
                Next
                _indent -= 1
                Line("}")
            End If
        ElseIf TypeOf m Is InterfaceMethodDeclaration Then
            Dim im As InterfaceMethodDeclaration = DirectCast(m, InterfaceMethodDeclaration)
            ' Interface members have no bodies and end with ";" or with an inline accessor list
            ' such as "{ get; set; }".
            Line(mods & TypeText(im.ReturnType) & " " & im.Name.GetTextString() & TypeParametersText(im.TypeParameters) & "(" & ParametersText(im.Parameters) & ")" & ConstraintsText(im.Constraints) & ";")
        ElseIf TypeOf m Is InterfacePropertyDeclaration Then
            Dim ip As InterfacePropertyDeclaration = DirectCast(m, InterfacePropertyDeclaration)
            Line(mods & TypeText(ip.Type) & " " & ip.Name.GetTextString() & InterfaceAccessorsText(ip.Accessors))
        ElseIf TypeOf m Is InterfaceIndexerDeclaration Then
            Dim ii As InterfaceIndexerDeclaration = DirectCast(m, InterfaceIndexerDeclaration)
            Line(mods & TypeText(ii.Type) & " this[" & ParametersText(ii.Parameters) & "]" & InterfaceAccessorsText(ii.Accessors))
        ElseIf TypeOf m Is InterfaceEventDeclaration Then
            Dim ie As InterfaceEventDeclaration = DirectCast(m, InterfaceEventDeclaration)
            Line(mods & "event " & TypeText(ie.Type) & " " & ie.Name.GetTextString() & ";")
        Else
            Throw New NotSupportedException("no C# for " & m.GetType().Name)
        End If
    End Sub

    Private Sub WriteType(ByVal mods As String, ByVal isPartial As Boolean, ByVal keyword As String, ByVal name As ParseTokenReference, ByVal typeParameters As List(Of TypeParameter), ByVal baseTypes As List(Of IScopeExpression), ByVal constraints As List(Of TypeParameterConstraint), ByVal members As IEnumerable)
        Line(mods & If(isPartial, "partial ", "") & keyword & name.GetTextString() & TypeParametersText(typeParameters) & If(baseTypes Is Nothing OrElse baseTypes.Count = 0, "", " : " & TypesText(baseTypes)) & ConstraintsText(constraints))
        ' _typeName is saved and restored, so a nested type's destructor uses the nested name and
        ' the outer type gets its own name back afterwards.
        Dim outer As String = _typeName
        _typeName = name.GetTextString()
        WriteBody(members)
        _typeName = outer
    End Sub

    ''' <summary>"head;" when there is no body, else the head and the block under it.</summary>
    Private Sub WriteWithBody(ByVal head As String, ByVal body As Block)
        ' A member without a body, such as an abstract or extern one, ends in ";" instead of a
        ' block.
        If body Is Nothing Then
            Line(head & ";")
        Else
            Line(head)
            WriteStatement(body)
        End If
    End Sub

    ''' <summary>
    ''' The head of a method or operator. The parser records a destructor as "protected override
    ''' void Finalize()", which C# forbids to write: it is printed as the destructor.
    ''' </summary>
    Private Function MethodHeadText(ByVal h As MethodHeader, ByVal mods As String) As String
        Dim params As String = "(" & ParametersText(h.Parameters) & ")"
        ' Conversion operators put their keyword before "operator" and the target type after it,
        ' with no separate return type: "public static implicit operator int(S s)".
        If h.Operator = PrimitiveOperator.Implicit OrElse h.Operator = PrimitiveOperator.Explicit Then
            Return mods & _operatorText(h.Operator) & " operator " & TypeText(h.ReturnType) & params
        ElseIf h.Operator <> PrimitiveOperator.None Then
            ' Other operators write the return type first: "public static S operator +(S a, S b)".
            Return mods & TypeText(h.ReturnType) & " operator " & _operatorText(h.Operator) & params
        ElseIf h.Name.Prefix Is Nothing AndAlso h.Name.Name = "Finalize" AndAlso h.Parameters Is Nothing AndAlso h.TypeParameters Is Nothing _
               AndAlso mods = "protected override " AndAlso TypeText(h.ReturnType) = "void" Then
            ' Modifiers and return type are dropped: inside class C this prints "~C()", with the
            ' body written below by WriteWithBody.
            Return "~" & _typeName & "()"
        End If
        ' Ordinary method: modifiers, return type, possibly qualified name, type parameters,
        ' parameters, then constraints.
        Return mods & TypeText(h.ReturnType) & " " & MemberNameText(h.Name) & TypeParametersText(h.TypeParameters) & params & ConstraintsText(h.Constraints)
    End Function

    Private Sub WriteAccessors(ByVal accessors As List(Of AccessorDeclaration))
        Line("{")
        _indent += 1
        For Each a As AccessorDeclaration In accessors
            WriteAttributes(a.Attributes)
            ' Accessor modifiers come before the lowercased kind, giving lines such as "private
            ' set;" without a body or "get" followed by its block.
            WriteWithBody(ModifiersText(a.Modifiers) & a.Kind.ToString().ToLowerInvariant(), a.Body)
        Next
        _indent -= 1
        Line("}")
    End Sub

    Private Function InterfaceAccessorsText(ByVal accessors As List(Of InterfaceAccessor)) As String
        Dim sb As New StringBuilder(" {")
        For Each a As InterfaceAccessor In accessors
            ' Each accessor is written with a leading blank and a trailing ";", and the closing
            ' adds " }", giving " { get; [A] set; }".
            sb.Append(" ").Append(AttributesInline(a.Attributes)).Append(a.Kind.ToString().ToLowerInvariant()).Append(";")
        Next
        Return sb.Append(" }").ToString()
    End Function

    Private Sub WriteAttributes(ByVal sections As List(Of AttributeSection))
        If sections Is Nothing Then Return
        For Each s As AttributeSection In sections
            ' Each section goes on a line of its own, above the declaration it belongs to.
            Line(AttributeSectionText(s))
        Next
    End Sub

    ''' <summary>The sections on one line, each followed by a blank.</summary>
    Private Function AttributesInline(ByVal sections As List(Of AttributeSection)) As String
        Dim sb As New StringBuilder()
        If sections IsNot Nothing Then
            For Each s As AttributeSection In sections
                ' Each section is followed by a blank, so the caller can place the parameter or
                ' accessor text straight after the result; no sections give "".
                sb.Append(AttributeSectionText(s)).Append(" ")
            Next
        End If
        Return sb.ToString()
    End Function

    Private Function AttributeSectionText(ByVal s As AttributeSection) As String
        Dim target As String
        Select Case s.Target
            Case EAttributeTargets.Default
                target = ""
            Case EAttributeTargets.Parameter
                target = "param: "
            Case EAttributeTargets.ReturnValue
                target = "return: "
            Case Else
                ' Targets other than the three above print their enum name in lowercase followed
                ' by ": "; a target named Field would print "[field: ...]".
                target = s.Target.ToString().ToLowerInvariant() & ": "
        End Select
        Dim items As New List(Of String)
        For Each a As EAttribute In s.Attributes
            Dim text As String = TypeText(a.Type)
            ' With no argument list the attribute prints bare. Named arguments print as "Name =
            ' value" among the positional ones, in their stored order.
            If a.Arguments IsNot Nothing Then
                Dim args As New List(Of String)
                For Each arg As AttributeArgument In a.Arguments
                    args.Add(If(arg.Name Is Nothing, "", arg.Name & " = ") & Expr(arg.Value))
                Next
                text &= "(" & String.Join(", ", args.ToArray()) & ")"
            End If
            items.Add(text)
        Next
        Return "[" & target & String.Join(", ", items.ToArray()) & "]"
    End Function

    Private Function ModifiersText(ByVal modifiers As List(Of MemberModifierCode)) As String
        Dim sb As New StringBuilder()
        If modifiers IsNot Nothing Then
            For Each m As MemberModifierCode In modifiers
                ' Each modifier is written in lowercase and in stored order, followed by a space.
                ' MethodHeadText depends on that exact form when it compares against "protected
                ' override ".
                sb.Append(m.ToString().ToLowerInvariant()).Append(" ")
            Next
        End If
        Return sb.ToString()
    End Function

    Private Function MemberNameText(ByVal name As MemberName) As String
        ' The prefix names the interface of an explicit implementation, as in
        ' "IDisposable.Dispose".
        Return If(name.Prefix Is Nothing, "", TypeText(name.Prefix) & ".") & name.Name
    End Function

    Private Function TypeParametersText(ByVal parameters As List(Of TypeParameter)) As String
        ' Nothing means the declaration is not generic, and no angle brackets are written.
        If parameters Is Nothing Then Return ""
        Dim items As New List(Of String)
        For Each p As TypeParameter In parameters
            items.Add(AttributesInline(p.Attributes) & p.Name.GetTextString())
        Next
        Return "<" & String.Join(", ", items.ToArray()) & ">"
    End Function

    Private Function ConstraintsText(ByVal constraints As List(Of TypeParameterConstraint)) As String
        Dim sb As New StringBuilder()
        If constraints IsNot Nothing Then
            For Each c As TypeParameterConstraint In constraints
                ' Each constraint clause starts with its own " where ", giving " where T : class
                ' where U : T".
                sb.Append(" where ").Append(c.Name.GetTextString()).Append(" : ").Append(TypesText(c.Constraints))
            Next
        End If
        Return sb.ToString()
    End Function

    Private Function ParametersText(ByVal signature As SignatureDeclaration) As String
        Dim items As New List(Of String)
        ' Fixed parameters come first and the params array last. A missing signature gives "" and
        ' callers add the parentheses, for example "()".
        If signature IsNot Nothing Then
            If signature.Parameters IsNot Nothing Then
                For Each p As FixedParameter In signature.Parameters
                    ' Parameter names go through Name, so the generated transparent identifiers of
                    ' a query can be written; the params array name below does not.
                    items.Add(AttributesInline(p.Attributes) & ModifierText(p.Modifier) & TypeText(p.Type) & " " & Name(p.Name.GetTextString()))
                Next
            End If
            Dim pa As ParameterArray = signature.ParameterArray
            If pa IsNot Nothing Then items.Add(AttributesInline(pa.Attributes) & "params " & TypeText(pa.Type) & " " & pa.Name.GetTextString())
        End If
        Return String.Join(", ", items.ToArray())
    End Function

    Private Shared Function ModifierText(ByVal modifier As VariableProperty) As String
        ' VariableProperty.None gives nothing; any other value prints as its lowercased enum name
        ' plus a space, for example "ref " or "out ".
        Return If(modifier = VariableProperty.None, "", modifier.ToString().ToLowerInvariant() & " ")
    End Function

    Private Function VariablesText(ByVal declarators As List(Of VariableDeclarator)) As String
        Dim items As New List(Of String)
        For Each v As VariableDeclarator In declarators
            ' Each declarator prints as "name" or "name = initializer", and the caller adds the
            ' shared type.
            items.Add(v.Name.GetTextString() & If(v.Initializer Is Nothing, "", " = " & Expr(v.Initializer)))
        Next
        Return String.Join(", ", items.ToArray())
    End Function

    Private Function ConstantsText(ByVal declarators As List(Of ConstantDeclarator)) As String
        Dim items As New List(Of String)
        For Each c As ConstantDeclarator In declarators
            ' A constant always has a value, so the " = " is written unconditionally.
            items.Add(c.Name.GetTextString() & " = " & Expr(c.Value))
        Next
        Return String.Join(", ", items.ToArray())
    End Function

#End Region

#Region "Types"

    Private Function TypesText(ByVal types As List(Of IScopeExpression)) As String
        Dim items As New List(Of String)
        For Each t As IScopeExpression In types
            items.Add(TypeText(t))
        Next
        Return String.Join(", ", items.ToArray())
    End Function

    Private Function TypeText(ByVal t As IScopeExpression) As String
        ' Type positions allow both the keyword and the "T?" forms; only namespace names, using
        ' directives and member-access containers ask for less.
        Return TypeText(t, True, True)
    End Function

    ''' <summary>
    ''' A type or namespace name. The parser turns "int" into System.Int32 and "T?" into
    ''' System.Nullable&lt;T&gt;; they are printed back as the keyword and "T?" where
    ''' <paramref name="keyword"/> and <paramref name="nullable"/> allow (not in using directives
    ''' and namespace names, and no "?" before a member access).
    ''' </summary>
    Private Function TypeText(ByVal t As IScopeExpression, ByVal keyword As Boolean, ByVal nullable As Boolean) As String
        ' An absent type prints as nothing. For example, a query's from clause without a type
        ' relies on callers testing for Nothing first.
        If t Is Nothing Then Return ""
        If TypeOf t Is ScopeExpression Then
            Dim s As ScopeExpression = DirectCast(t, ScopeExpression)
            Dim p As ScopeExpression = TryCast(s.Prefix, ScopeExpression)
            ' The test holds only when the prefix is exactly the bare name System.
            ' "global::System.Int32" has a prefix on System, so it prints as written.
            Dim inSystem As Boolean = p IsNot Nothing AndAlso p.Prefix Is Nothing AndAlso p.Name = "System" AndAlso p.TypeArguments Is Nothing
            If inSystem AndAlso keyword AndAlso s.TypeArguments Is Nothing Then
                ' _keywords alternates CLR names and keywords. Accepting only even indexes means a
                ' CLR name matched: "Int32" is found at 12 and prints as "int" from index 13,
                ' while a type named "int" would match an odd index and be left alone.
                Dim i As Integer = Array.IndexOf(_keywords, s.Name)
                If i >= 0 AndAlso i Mod 2 = 0 Then Return _keywords(i + 1)
            End If
            ' System.Nullable with exactly one type argument prints as that argument plus "?", so
            ' System.Nullable<System.Int32> becomes "int?" because the argument may use its
            ' keyword.
            If inSystem AndAlso nullable AndAlso s.Name = "Nullable" AndAlso s.TypeArguments IsNot Nothing AndAlso s.TypeArguments.Count = 1 AndAlso s.TypeArguments(0) IsNot Nothing Then
                Return TypeText(s.TypeArguments(0)) & "?"
            End If
            Dim text As String = s.Name
            If TypeOf s.Prefix Is GlobalScopeExpression Then
                text = "global::" & text
            ElseIf s.Prefix IsNot Nothing Then
                ' The prefix is a namespace or a containing type, so it keeps its full name: no
                ' keyword and no "?".
                text = TypeText(s.Prefix, False, False) & "." & text
            End If
            If s.TypeArguments IsNot Nothing Then
                Dim args As New List(Of String)
                For Each a As IScopeExpression In s.TypeArguments
                    args.Add(TypeText(a))
                Next
                ' Type arguments may use keywords and "?", giving "List<int?>".
                text &= "<" & String.Join(", ", args.ToArray()) & ">"
            End If
            Return text
        ElseIf TypeOf t Is ArrayTypeExpression Then
            ' "T[][,]" is an array of T[,]: the outermost rank is written first.
            Dim ranks As New StringBuilder()
            Dim element As IScopeExpression = t
            Do While TypeOf element Is ArrayTypeExpression
                Dim a As ArrayTypeExpression = DirectCast(element, ArrayTypeExpression)
                ' A rank of n gives n - 1 commas: rank 1 prints "[]" and rank 3 prints "[,,]".
                ' Walking from the outside inward writes the outermost rank first.
                ranks.Append("[").Append(New String(","c, a.Rank - 1)).Append("]")
                element = a.ElementType
            Loop
            Return TypeText(element) & ranks.ToString()
        ElseIf TypeOf t Is UnmanagedPointerTypeExpression Then
            ' Pointer depth stacks from the inside outward: a pointer to a pointer to void prints
            ' "void**".
            Return TypeText(DirectCast(t, UnmanagedPointerTypeExpression).ElementType) & "*"
        ElseIf TypeOf t Is CSharpPrimitiveTypeExpression Then
            ' Primitive type names such as "var" are stored as text and written unchanged.
            Return DirectCast(t, CSharpPrimitiveTypeExpression).Name
        ElseIf TypeOf t Is AccessModifiedTypeExpression Then
            Dim am As AccessModifiedTypeExpression = DirectCast(t, AccessModifiedTypeExpression)
            Return TypeText(am.Type) & "`" & am.Modifier.ToString().ToLowerInvariant()
        ElseIf TypeOf t Is TypeConstraint Then
            Dim c As TypeConstraint = DirectCast(t, TypeConstraint)
            ' A constraint object prints as one of three forms, and the default-constructor flag
            ' is checked first.
            Return If(c.DefaultConstructor, "new()", If(c.ReferenceType, "class", "struct"))
        ElseIf TypeOf t Is TypeAccessConstraint Then
            Dim items As New List(Of String)
            For Each m As AccessModifier In DirectCast(t, TypeAccessConstraint).Modifiers
                items.Add(m.ToString().ToLowerInvariant())
            Next
            ' Access constraint modifiers are lowercased and joined with " | ".
            Return String.Join(" | ", items.ToArray())
        ElseIf TypeOf t Is GlobalScopeExpression Then
            ' Reached only when the global scope stands alone. As a prefix it is written as
            ' "global::" by the ScopeExpression branch.
            Return "global"
        End If
        Throw New NotSupportedException("no C# for " & t.GetType().Name)
    End Function

#End Region

#Region "Statements"

    Private Sub WriteBlockBody(ByVal statements As List(Of IStatement))
        Line("{")
        _indent += 1
        WriteStatements(statements)
        _indent -= 1
        Line("}")
    End Sub

    ''' <summary>The statement under if, while, for ...: a block at the same indent, another one indented.</summary>
    Private Sub WriteEmbedded(ByVal s As IStatement)
        ' A block keeps the indent of its if, while or for, while a single embedded statement goes
        ' one level deeper under it.
        If TypeOf s Is Block Then
            WriteStatement(s)
        Else
            _indent += 1
            WriteStatement(s)
            _indent -= 1
        End If
    End Sub

    ''' <summary>The statement <paramref name="s"/> ends in (the body of a loop, the last branch of an if ...); Nothing when it ends itself.</summary>
    Private Shared Function Tail(ByVal s As IStatement) As IStatement
        ' An if ends in its else branch when it has one, otherwise in its then branch. Statements
        ' not listed here, such as blocks and do statements, end in their own closing text, and
        ' Nothing is returned for them.
        If TypeOf s Is IfStatement Then
            Dim i As IfStatement = DirectCast(s, IfStatement)
            Return If(i.ElseStatement, i.ThenStatement)
        ElseIf TypeOf s Is WhileStatement Then
            Return DirectCast(s, WhileStatement).Body
        ElseIf TypeOf s Is ForStatement Then
            Return DirectCast(s, ForStatement).Body
        ElseIf TypeOf s Is ForeachStatement Then
            Return DirectCast(s, ForeachStatement).Body
        ElseIf TypeOf s Is LockStatement Then
            Return DirectCast(s, LockStatement).Body
        ElseIf TypeOf s Is UsingStatement Then
            Return DirectCast(s, UsingStatement).Body
        ElseIf TypeOf s Is FixedStatement Then
            Return DirectCast(s, FixedStatement).Body
        ElseIf TypeOf s Is LabeledStatement Then
            Return DirectCast(s, LabeledStatement).Statement
        ElseIf TypeOf s Is DynamicInterleaveStatement Then
            Return DirectCast(s, DynamicInterleaveStatement).Body
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' True when <paramref name="s"/> ends in an if without else (an else after it would go to
    ''' that if), or with <paramref name="openIf"/> False, in a do statement.
    ''' </summary>
    Private Shared Function EndsIn(ByVal s As IStatement, ByVal openIf As Boolean) As Boolean
        ' Follows the chain of tails. "while (a) if (b) x;" ends in an if without else, and "for
        ' (;;) do x; while (c)" ends in a do statement.
        Do While s IsNot Nothing
            If openIf AndAlso TypeOf s Is IfStatement AndAlso DirectCast(s, IfStatement).ElseStatement Is Nothing Then Return True
            If Not openIf AndAlso TypeOf s Is DoStatement Then Return True
            s = Tail(s)
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Statements one after another. The grammar's do statement ends at "while (c)", so its
    ''' ";" is the empty statement after it: that one is left out, as the do prints its ";".
    ''' </summary>
    Private Sub WriteStatements(ByVal statements As List(Of IStatement))
        If statements Is Nothing Then Return
        Dim previous As IStatement = Nothing
        For Each s As IStatement In statements
            ' The tree holds a do statement, or a statement that ends in one such as "while (a) do
            ' x; while (c)", followed by an empty statement. That empty statement is skipped so
            ' that only one ";" is printed.
            If Not (TypeOf s Is EmptyStatement AndAlso EndsIn(previous, False)) Then WriteStatement(s)
            previous = s
        Next
    End Sub

    Private Sub WriteIf(ByVal s As IfStatement, ByVal prefix As String)
        Line(prefix & "if (" & Expr(s.Condition) & ")")
        ' Braces guard the else. In "if (a) { if (b) x; } else y;" the else belongs to the outer
        ' if, and without braces it would be read back as belonging to the inner one. A then
        ' branch ending in a do needs them too, because the do's ";" would be read as a separate
        ' statement before the else.
        If s.ElseStatement IsNot Nothing AndAlso (EndsIn(s.ThenStatement, True) OrElse EndsIn(s.ThenStatement, False)) Then
            WriteBlockBody(New List(Of IStatement)(New IStatement() {s.ThenStatement}))
        Else
            WriteEmbedded(s.ThenStatement)
        End If
        ' An else branch that is itself an if goes on the same line, "else if (...)", and the
        ' recursion continues the chain at the same indent.
        If TypeOf s.ElseStatement Is IfStatement Then
            WriteIf(DirectCast(s.ElseStatement, IfStatement), "else ")
        ElseIf s.ElseStatement IsNot Nothing Then
            Line("else")
            WriteEmbedded(s.ElseStatement)
        End If
    End Sub

    Private Sub WriteStatement(ByVal s As IStatement)
        ' The DirectCast to Block shows a SharedBlock is also a Block. It must be tested first, or
        ' the Block branch would take it and the "shared" keyword would be lost.
        If TypeOf s Is SharedBlock Then
            Line("shared")
            WriteBlockBody(DirectCast(s, Block).Statements)
        ElseIf TypeOf s Is Block Then
            WriteBlockBody(DirectCast(s, Block).Statements)
        ElseIf TypeOf s Is ExpressionStatement Then
            Line(Expr(DirectCast(s, ExpressionStatement).Expression) & ";")
        ElseIf TypeOf s Is LocalVariableDeclaration Then
            Line(LocalText(DirectCast(s, LocalVariableDeclaration)) & ";")
        ElseIf TypeOf s Is LocalConstantDeclaration Then
            Dim c As LocalConstantDeclaration = DirectCast(s, LocalConstantDeclaration)
            Line("const " & TypeText(c.Type) & " " & ConstantsText(c.Declarators) & ";")
        ElseIf TypeOf s Is IfStatement Then
            WriteIf(DirectCast(s, IfStatement), "")
        ElseIf TypeOf s Is EmptyStatement Then
            Line(";")
        ElseIf TypeOf s Is LabeledStatement Then
            Dim l As LabeledStatement = DirectCast(s, LabeledStatement)
            ' The label goes on a line of its own, and the labeled statement follows at the same
            ' indent.
            Line(l.Label.GetTextString() & ":")
            WriteStatement(l.Statement)
        ElseIf TypeOf s Is SwitchStatement Then
            Dim sw As SwitchStatement = DirectCast(s, SwitchStatement)
            Line("switch (" & Expr(sw.Expression) & ")")
            Line("{")
            _indent += 1
            For Each section As SwitchSection In sw.Sections
                For Each label As IExpression In section.Labels
                    ' A Nothing label stands for default. Several labels on one section print as
                    ' consecutive lines, and the section's statements go one level deeper below
                    ' them.
                    Line(If(label Is Nothing, "default:", "case " & Expr(label) & ":"))
                Next
                _indent += 1
                WriteStatements(section.Statements)
                _indent -= 1
            Next
            _indent -= 1
            Line("}")
        ElseIf TypeOf s Is WhileStatement Then
            Dim w As WhileStatement = DirectCast(s, WhileStatement)
            Line("while (" & Expr(w.Condition) & ")")
            WriteEmbedded(w.Body)
        ElseIf TypeOf s Is DoStatement Then
            Dim d As DoStatement = DirectCast(s, DoStatement)
            Line("do")
            WriteEmbedded(d.Body)
            ' The do statement writes its own closing ";", which is why WriteStatements drops the
            ' empty statement the parser places after it.
            Line("while (" & Expr(d.Condition) & ");")
        ElseIf TypeOf s Is ForStatement Then
            Dim f As ForStatement = DirectCast(s, ForStatement)
            Dim init As String = ""
            ' The initializer is either a local declaration ("int i = 0") or a list of expressions
            ' ("i = 0, j = 1"). An absent initializer, condition or iterator list leaves its slot
            ' empty, as in "for (;;)".
            If TypeOf f.Initializer Is LocalVariableDeclaration Then
                init = LocalText(DirectCast(f.Initializer, LocalVariableDeclaration))
            ElseIf f.Initializer IsNot Nothing Then
                init = ListText(DirectCast(f.Initializer, List(Of IExpression)))
            End If
            Line("for (" & init & ";" & If(f.Condition Is Nothing, "", " " & Expr(f.Condition)) & ";" & If(f.Iterators Is Nothing, "", " " & ListText(f.Iterators)) & ")")
            WriteEmbedded(f.Body)
        ElseIf TypeOf s Is ForeachStatement Then
            Dim fe As ForeachStatement = DirectCast(s, ForeachStatement)
            Line("foreach (" & TypeText(fe.VariableType) & " " & fe.VariableName & " in " & Expr(fe.Collection) & ")")
            WriteEmbedded(fe.Body)
        ElseIf TypeOf s Is BreakStatement Then
            Line("break;")
        ElseIf TypeOf s Is ContinueStatement Then
            Line("continue;")
        ElseIf TypeOf s Is GotoStatement Then
            Line("goto " & DirectCast(s, GotoStatement).Label.GetTextString() & ";")
        ElseIf TypeOf s Is GotoCaseStatement Then
            Dim g As GotoCaseStatement = DirectCast(s, GotoCaseStatement)
            ' A goto case without an expression is "goto default;".
            Line(If(g.Expression Is Nothing, "goto default;", "goto case " & Expr(g.Expression) & ";"))
        ElseIf TypeOf s Is ReturnStatement Then
            Line(ValueStatement("return", DirectCast(s, ReturnStatement).Expression))
        ElseIf TypeOf s Is YieldReturnStatement Then
            Line(ValueStatement("yield return", DirectCast(s, YieldReturnStatement).Expression))
        ElseIf TypeOf s Is YieldBreakStatement Then
            Line("yield break;")
        ElseIf TypeOf s Is ThrowStatement Then
            Line(ValueStatement("throw", DirectCast(s, ThrowStatement).Expression))
        ElseIf TypeOf s Is TryStatement Then
            Dim t As TryStatement = DirectCast(s, TryStatement)
            Line("try")
            WriteStatement(t.Body)
            If t.CatchClauses IsNot Nothing Then
                If t.CatchClauses.SpecificClauses IsNot Nothing Then
                    For Each c As CatchClause In t.CatchClauses.SpecificClauses
                        ' Without a name the catch clause shows only its exception type: "catch
                        ' (IOException)".
                        Dim name As String = c.Name.GetTextString()
                        Line("catch (" & TypeText(c.ExceptionType) & If(name Is Nothing, "", " " & name) & ")")
                        WriteStatement(c.Body)
                    Next
                End If
                ' The general catch clause comes after all specific ones, followed by finally.
                If t.CatchClauses.GeneralClause IsNot Nothing Then
                    Line("catch")
                    WriteStatement(t.CatchClauses.GeneralClause.Body)
                End If
            End If
            If t.FinallyClause IsNot Nothing Then
                Line("finally")
                WriteStatement(t.FinallyClause.Body)
            End If
        ElseIf TypeOf s Is OverflowControlStatement Then
            Dim o As OverflowControlStatement = DirectCast(s, OverflowControlStatement)
            Line(If(o.IsChecked, "checked", "unchecked"))
            WriteStatement(o.Body)
        ElseIf TypeOf s Is LockStatement Then
            Dim lk As LockStatement = DirectCast(s, LockStatement)
            Line("lock (" & Expr(lk.Expression) & ")")
            WriteEmbedded(lk.Body)
        ElseIf TypeOf s Is UsingStatement Then
            Dim u As UsingStatement = DirectCast(s, UsingStatement)
            Dim resource As String
            ' The resource is either a declaration, as in "using (var r = ...)", or an expression,
            ' as in "using (r)".
            If TypeOf u.Resource Is LocalVariableDeclaration Then
                resource = LocalText(DirectCast(u.Resource, LocalVariableDeclaration))
            Else
                resource = Expr(DirectCast(u.Resource, IExpression))
            End If
            Line("using (" & resource & ")")
            WriteEmbedded(u.Body)
        ElseIf TypeOf s Is FixedStatement Then
            Dim fx As FixedStatement = DirectCast(s, FixedStatement)
            Line("fixed (" & TypeText(fx.PointerType) & " " & fx.VariableName & " = " & Expr(fx.Initializer) & ")")
            WriteEmbedded(fx.Body)
        ElseIf TypeOf s Is StaticInterleaveStatement Then
            Line("interleave")
            WriteBlockBody(DirectCast(s, StaticInterleaveStatement).Statements)
        ElseIf TypeOf s Is DynamicInterleaveStatement Then
            Dim di As DynamicInterleaveStatement = DirectCast(s, DynamicInterleaveStatement)
            ' Written like a foreach header with the "interleave" keyword. The static form above
            ' takes a braced list of statements instead.
            Line("interleave (" & TypeText(di.VariableType) & " " & di.VariableName.GetTextString() & " in " & Expr(di.Collection) & ")")
            WriteEmbedded(di.Body)
        Else
            Throw New NotSupportedException("no C# for " & s.GetType().Name)
        End If
    End Sub

    Private Function ValueStatement(ByVal keyword As String, ByVal value As IExpression) As String
        ' Without a value the result is "return;" or "throw;"; with one it is "return x;".
        Return keyword & If(value Is Nothing, "", " " & Expr(value)) & ";"
    End Function

    ''' <summary>"T a = 1, b": a local variable declaration without its semicolon.</summary>
    Private Function LocalText(ByVal d As LocalVariableDeclaration) As String
        Dim items As New List(Of String)
        For Each v As LocalVariableDeclarator In d.Declarators
            ' Each declarator prints as "name" or "name = initializer", and the type is written
            ' once before all of them.
            items.Add(v.Name.GetTextString() & If(v.Initializer Is Nothing, "", " = " & Expr(v.Initializer)))
        Next
        Return TypeText(d.Type) & " " & String.Join(", ", items.ToArray())
    End Function

    ''' <summary>A block inside an expression: on the lines below, at the indent of the statement that holds it.</summary>
    Private Function InlineBlock(ByVal b As Block) As String
        ' The block is written at the current _indent into a StringWriter, so its lines line up
        ' with the statement that contains the expression. The Finally puts the real writer back
        ' even when an unsupported node throws.
        Dim outer As TextWriter = _writer
        Dim inner As New StringWriter()
        _writer = inner
        Try
            WriteStatement(b)
        Finally
            _writer = outer
        End Try
        ' Starts with a newline and drops the trailing one, so the caller's Line can append ";" or
        ' ")" right after the closing brace, as in "x = delegate(int a)" then "{...}" then "};".
        Return inner.NewLine & inner.ToString().TrimEnd()
    End Function

#End Region

#Region "Expressions"

    Private Function ListText(ByVal expressions As List(Of IExpression)) As String
        Dim items As New List(Of String)
        ' A missing list prints as nothing, so "f()" and "new T()" need no special case.
        If expressions IsNot Nothing Then
            For Each e As IExpression In expressions
                items.Add(Expr(e))
            Next
        End If
        Return String.Join(", ", items.ToArray())
    End Function

    ''' <summary>
    ''' How tightly an expression binds, from Lowest (assignment, lambda, query) through
    ''' Conditional, Coalesce, the binary operators, TypeTest (is, as) and Unary to Primary.
    ''' </summary>
    Private Function Precedence(ByVal e As IExpression) As Integer
        If TypeOf e Is BinaryExpression Then
            ' Binary operators take their level from the table by operator value: "+" gives 13 and
            ' "&&" gives 5.
            Return _binaryPrecedence(DirectCast(e, BinaryExpression).Operator)
        ElseIf TypeOf e Is BinaryTypeExpression Then
            Return TypeTest
        ElseIf TypeOf e Is ConditionalExpression Then
            Return Conditional
        ElseIf TypeOf e Is CoalesceExpression Then
            Return Coalesce
        ElseIf TypeOf e Is Assignment OrElse TypeOf e Is QueryExpression OrElse (TypeOf e Is ClosureExpression AndAlso DirectCast(e, ClosureExpression).IsLambda) Then
            Return Lowest
        ElseIf TypeOf e Is UnaryExpression Then
            Return If(DirectCast(e, UnaryExpression).IsPostfix, Primary, Unary)
        ElseIf TypeOf e Is CastExpression OrElse TypeOf e Is DereferenceExpression OrElse TypeOf e Is AddressOfExpression Then
            Return Unary
        ElseIf TypeOf e Is Literal AndAlso LiteralText(DirectCast(e, Literal)).StartsWith("-") Then
            Return Unary
        End If
        Return Primary
    End Function

    ''' <summary>The expression, in parentheses when it binds less tightly than <paramref name="minimum"/>.</summary>
    Private Function Operand(ByVal e As IExpression, ByVal minimum As Integer) As String
        Dim text As String = Expr(e)
        ' An operand gets parentheses only when it binds strictly less tightly than its position
        ' requires. Equal levels are left bare, so the caller chooses associativity through the
        ' minimum it passes.
        Return If(Precedence(e) < minimum, "(" & text & ")", text)
    End Function

    ''' <summary>
    ''' The operand of a prefix operator or a cast. "- -x" and "(T)-x" (which C# reads as a
    ''' subtraction unless T is a keyword) get parentheses: "-(-x)", "(T)(-x)".
    ''' </summary>
    Private Function PrefixOperand(ByVal e As IExpression, ByVal lead As String) As String
        ' Parentheses also go around an operand whose text starts with one of the characters in
        ' lead. Negating "-x" gives "-(-x)" instead of "--x", which would read as a decrement.
        Dim text As String = Operand(e, Unary)
        If text.Length > 0 AndAlso lead.IndexOf(text(0)) >= 0 Then Return "(" & text & ")"
        Return text
    End Function

    Private Function Expr(ByVal e As IExpression) As String
        If TypeOf e Is Literal Then
            Return LiteralText(DirectCast(e, Literal))
        ElseIf TypeOf e Is SimpleName Then
            ' Names pass through Name so that identifiers made during type checking still form
            ' valid C#.
            Return Name(DirectCast(e, SimpleName).Name)
        ElseIf TypeOf e Is MemberAccess Then
            Dim m As MemberAccess = DirectCast(e, MemberAccess)
            Dim container As String
            If TypeOf m.Container Is IExpression Then
                ' An expression container must be Primary, giving "(a + b).M" and "(-1).M". A type
                ' container is written with keywords allowed but without "?", as in
                ' "int.MaxValue".
                container = Operand(DirectCast(m.Container, IExpression), Primary)
            Else
                container = TypeText(DirectCast(m.Container, IScopeExpression), True, False)
            End If
            ' p->x parses as a member access of the pointer p: the checked type tells the arrow back
            Dim pointer As Boolean = TypeOf m.Container Is Expression AndAlso DirectCast(m.Container, Expression).ResultType IsNot Nothing AndAlso DirectCast(m.Container, Expression).ResultType.IsPointer
            Return container & If(pointer, "->", ".") & Name(m.MemberName)
        ElseIf TypeOf e Is BinaryExpression Then
            Dim b As BinaryExpression = DirectCast(e, BinaryExpression)
            Dim p As Integer = _binaryPrecedence(b.Operator)
            ' The right operand must bind one level tighter, which keeps left associativity. For
            ' "a - (b - c)" the right side has 13, below 14, so it keeps its parentheses, while
            ' "(a - b) - c" prints as "a - b - c".
            Return Operand(b.Left, p) & " " & _operatorText(b.Operator) & " " & Operand(b.Right, p + 1)
        ElseIf TypeOf e Is UnaryExpression Then
            Dim u As UnaryExpression = DirectCast(e, UnaryExpression)
            ' A postfix operator needs a Primary operand: "x++", "(-x)++".
            If u.IsPostfix Then Return Operand(u.Operand, Primary) & _operatorText(u.Operator)
            Dim op As String = _operatorText(u.Operator)
            ' Only operators starting with "+" or "-" pass their first character as lead. "-" over
            ' "-x" gives "-(-x)", and "++" over "+x" gives "++(+x)"; "!" and "~" never add these
            ' parentheses.
            Return op & PrefixOperand(u.Operand, If("+-".IndexOf(op(0)) >= 0, op.Substring(0, 1), ""))
        ElseIf TypeOf e Is InvocationExpression Then
            Dim i As InvocationExpression = DirectCast(e, InvocationExpression)
            Return Operand(i.Target, Primary) & "(" & ListText(i.Arguments) & ")"
        ElseIf TypeOf e Is ElementAccess Then
            Dim a As ElementAccess = DirectCast(e, ElementAccess)
            Dim target As String = Operand(a.Target, Primary)
            ' "new int[3][0]" would be a jagged array creation (and the grammar indexes no array creation).
            If TypeOf a.Target Is ArrayCreationExpression Then target = "(" & target & ")"
            Return target & "[" & ListText(a.Indexes) & "]"
        ElseIf TypeOf e Is Assignment Then
            Dim a As Assignment = DirectCast(e, Assignment)
            ' The target must be at least Unary, and the operator text is the binary operator
            ' followed by "=". None gives "=" and Plus gives "+=". The value is written bare
            ' because assignment is the loosest level and groups to the right.
            Return Operand(a.Target, Unary) & " " & _operatorText(a.Operator) & "= " & Expr(a.Value)
        ElseIf TypeOf e Is ConditionalExpression Then
            Dim c As ConditionalExpression = DirectCast(e, ConditionalExpression)
            ' The condition must be at least LogicOr, so "(a = b) ? x : y" keeps its parentheses.
            ' The branches are written bare, so nested conditionals read to the right.
            Return Operand(c.Condition, LogicOr) & " ? " & Expr(c.WhenTrue) & " : " & Expr(c.WhenFalse)
        ElseIf TypeOf e Is CoalesceExpression Then
            Dim c As CoalesceExpression = DirectCast(e, CoalesceExpression)
            ' The left side must bind tighter than "??" and the right side only as tightly, which
            ' matches right grouping: "a ?? (b ?? c)" prints as "a ?? b ?? c", while "(a ?? b) ??
            ' c" keeps its parentheses.
            Return Operand(c.Left, LogicOr) & " ?? " & Operand(c.Right, Coalesce)
        ElseIf TypeOf e Is BinaryTypeExpression Then
            Dim b As BinaryTypeExpression = DirectCast(e, BinaryTypeExpression)
            ' The operand must be at least TypeTest. "a < b is T" stays bare, while "(a == b) is
            ' T" keeps its parentheses.
            Return Operand(b.Operand, TypeTest) & " " & _operatorText(b.Operator) & " " & TypeText(b.Type)
        ElseIf TypeOf e Is CastExpression Then
            Dim c As CastExpression = DirectCast(e, CastExpression)
            Dim type As String = TypeText(c.Type)
            ' Behind a keyword type the operand needs no guard: "(int)-x". Otherwise a leading +,
            ' -, * or & gets parentheses, "(T)(-x)", so the cast is not read as a parenthesized
            ' expression followed by a binary operator. A type not in _keywords gives index -1,
            ' and -1 Mod 2 is -1 in Visual Basic, so it counts as a non-keyword.
            Return "(" & type & ")" & PrefixOperand(c.Operand, If(Array.IndexOf(_keywords, type) Mod 2 = 1, "", "+-*&"))
        ElseIf TypeOf e Is ThisAccess Then
            Return "this"
        ElseIf TypeOf e Is BaseAccess Then
            Return "base"
        ElseIf TypeOf e Is GenericMethodExpression Then
            Dim g As GenericMethodExpression = DirectCast(e, GenericMethodExpression)
            Return Expr(g.Method) & "<" & TypesText(g.TypeArguments) & ">"
        ElseIf TypeOf e Is VariableReference Then
            Dim v As VariableReference = DirectCast(e, VariableReference)
            ' A ref or out argument prints its modifier before the variable, as in "ref x".
            Return ModifierText(v.Modifier) & Expr(v.Variable)
        ElseIf TypeOf e Is TypeofExpression Then
            Return "typeof(" & TypeText(DirectCast(e, TypeofExpression).Type) & ")"
        ElseIf TypeOf e Is SizeofExpression Then
            Return "sizeof(" & TypeText(DirectCast(e, SizeofExpression).Type) & ")"
        ElseIf TypeOf e Is DefaultValueExpression Then
            Return "default(" & TypeText(DirectCast(e, DefaultValueExpression).Type) & ")"
        ElseIf TypeOf e Is OverflowControlExpression Then
            Dim o As OverflowControlExpression = DirectCast(e, OverflowControlExpression)
            Return If(o.Checked, "checked(", "unchecked(") & Expr(o.Operand) & ")"
        ElseIf TypeOf e Is DereferenceExpression Then
            ' Dereference passes no lead, so "*p" and "**p" are written without extra parentheses.
            Return "*" & PrefixOperand(DirectCast(e, DereferenceExpression).Pointer, "")
        ElseIf TypeOf e Is AddressOfExpression Then
            ' "&" before an operand starting with "&" is parenthesized, "&(&x)", so it is not read
            ' as "&&".
            Return "&" & PrefixOperand(DirectCast(e, AddressOfExpression).Variable, "&")
        ElseIf TypeOf e Is AllocExpression Then
            Dim a As AllocExpression = DirectCast(e, AllocExpression)
            Dim text As String = "new " & TypeText(a.Type)
            ' The argument list is written when there are arguments or when nothing follows. "new
            ' T()" keeps its parentheses, while "new T { X = 1 }" may omit them.
            If a.Arguments IsNot Nothing OrElse a.Initializer Is Nothing Then text &= "(" & ListText(a.Arguments) & ")"
            If a.Initializer IsNot Nothing Then text &= " " & InitializerText(a.Initializer)
            Return text
        ElseIf TypeOf e Is ArrayCreationExpression Then
            Dim a As ArrayCreationExpression = DirectCast(e, ArrayCreationExpression)
            Dim text As String = "new"
            ' The "var" element type marks an implicitly typed array, so no type is written and
            ' the result has the form "new[] { 1, 2 }".
            If Not (TypeOf a.Type Is CSharpPrimitiveTypeExpression AndAlso DirectCast(a.Type, CSharpPrimitiveTypeExpression).Name = "var") Then text &= " " & TypeText(a.Type)
            If a.Sizes IsNot Nothing Then text &= "[" & ListText(a.Sizes) & "]"
            ' After any sizes, each rank specifier adds one bracket pair with as many commas as
            ' its list has entries; a Nothing list gives "[]". "new int[3][]" is a size followed
            ' by one rank specifier.
            If a.RankSpecifiers IsNot Nothing Then
                For Each r As List(Of String) In a.RankSpecifiers
                    text &= "[" & New String(","c, If(r Is Nothing, 0, r.Count)) & "]"
                Next
            End If
            If a.Initializer IsNot Nothing Then text &= " " & Expr(a.Initializer)
            Return text
        ElseIf TypeOf e Is ArrayInitializer Then
            ' Array initializers use BracedList, so an empty one prints "{ }".
            Return BracedList(ListText(DirectCast(e, ArrayInitializer).Elements))
        ElseIf TypeOf e Is ClosureExpression Then
            Return ClosureText(DirectCast(e, ClosureExpression))
        ElseIf TypeOf e Is AnonymousObjectCreationExpression Then
            Dim items As New List(Of String)
            Dim members As List(Of MemberDeclarator) = DirectCast(e, AnonymousObjectCreationExpression).Members
            If members IsNot Nothing Then
                For Each m As MemberDeclarator In members
                    ' "x" and "a.x" name the member after themselves.
                    Dim value As String = Expr(m.Value)
                    ' When the value is a simple name or member access that ends in the member's
                    ' own name, the "Name =" part is left out: "new { x, a.y }" instead of "new {
                    ' x = x, y = a.y }".
                    Dim named As Boolean = (TypeOf m.Value Is SimpleName AndAlso DirectCast(m.Value, SimpleName).Name = m.Name) _
                        OrElse (TypeOf m.Value Is MemberAccess AndAlso DirectCast(m.Value, MemberAccess).MemberName = m.Name)
                    items.Add(If(named, value, Name(m.Name) & " = " & value))
                Next
            End If
            Return "new " & BracedList(String.Join(", ", items.ToArray()))
        ElseIf TypeOf e Is QueryExpression Then
            Dim q As QueryExpression = DirectCast(e, QueryExpression)
            ' A query is its first from clause followed by the body, which QueryBodyText builds
            ' recursively through any "into" continuations.
            Return FromText(q.From.Type, q.From.Identifier, q.From.Source) & QueryBodyText(q.Body)
        End If
        Throw New NotSupportedException("no C# for " & e.GetType().Name)
    End Function

    ''' <summary>
    ''' A name as C# can write it: the names type checking makes for a query's transparent
    ''' identifiers ("&lt;&gt;h__TransparentIdentifier0") get "_" for "&lt;" and "&gt;".
    ''' </summary>
    Private Shared Function Name(ByVal text As String) As String
        ' Only the angle brackets are replaced: "<>h__TransparentIdentifier0" becomes
        ' "__h__TransparentIdentifier0". All other characters are kept.
        Return text.Replace("<"c, "_"c).Replace(">"c, "_"c)
    End Function

    Private Shared Function BracedList(ByVal items As String) As String
        ' An empty list prints as "{ }"; otherwise the items are padded with one space inside each
        ' brace.
        Return If(items.Length = 0, "{ }", "{ " & items & " }")
    End Function

    Private Function InitializerText(ByVal init As AllocInitializer) As String
        Dim items As New List(Of String)
        If init.MemberInitializers IsNot Nothing Then
            For Each m As MemberInitializer In init.MemberInitializers
                ' A member whose value is itself an initializer recurses, giving "P = { X = 1 }";
                ' otherwise the value is printed as an expression.
                items.Add(m.Name & " = " & If(m.Initializer Is Nothing, Expr(m.Value), InitializerText(m.Initializer)))
            Next
        ElseIf init.ElementInitializers IsNot Nothing Then
            For Each el As ElementInitializer In init.ElementInitializers
                If el.Arguments.Count = 1 Then
                    ' An assignment alone would read as a member initializer.
                    items.Add(Operand(el.Arguments(0), Conditional))
                Else
                    ' An element with several arguments is braced, as in a dictionary entry "{ k,
                    ' v }".
                    items.Add(BracedList(ListText(el.Arguments)))
                End If
            Next
        End If
        ' With no member or element initializers the result is "{ }". Member initializers take
        ' priority when both lists are present.
        Return BracedList(String.Join(", ", items.ToArray()))
    End Function

    ''' <summary>
    ''' An anonymous method "delegate (params) { }" or a lambda. A lambda whose body is one return
    ''' statement is written with that expression as its body (the parser builds such a block
    ''' for an expression body).
    ''' </summary>
    Private Function ClosureText(ByVal c As ClosureExpression) As String
        If Not c.IsLambda Then
            ' An anonymous method without a signature prints as "delegate" followed directly by
            ' its block. With a signature it prints as "delegate(int a)" and then the block.
            Return "delegate" & If(c.Signature Is Nothing, "", "(" & ParametersText(c.Signature) & ")") & InlineBlock(c.Body)
        End If
        Dim params As String
        If c.ImplicitlyTyped Then
            Dim names As New List(Of String)
            For Each p As FixedParameter In c.Signature.Parameters
                names.Add(Name(p.Name.GetTextString()))
            Next
            params = String.Join(", ", names.ToArray())
            ' One implicitly typed parameter prints bare, "x => ...". Zero or several are
            ' parenthesized: "() => ..." and "(a, b) => ...".
            If names.Count <> 1 Then params = "(" & params & ")"
        Else
            params = "(" & ParametersText(c.Signature) & ")"
        End If
        Dim statements As List(Of IStatement) = c.Body.Statements
        ' A body that is a single return with a value prints as an expression body, "x => x + 1".
        ' A return without a value, or any other body, keeps the block form.
        If statements IsNot Nothing AndAlso statements.Count = 1 AndAlso TypeOf statements(0) Is ReturnStatement AndAlso DirectCast(statements(0), ReturnStatement).Expression IsNot Nothing Then
            Return params & " => " & Expr(DirectCast(statements(0), ReturnStatement).Expression)
        End If
        Return params & " =>" & InlineBlock(c.Body)
    End Function

    Private Function FromText(ByVal type As IScopeExpression, ByVal identifier As String, ByVal source As IExpression) As String
        ' The range variable's type is optional, giving "from x in s" or "from int x in s".
        Return "from " & If(type Is Nothing, "", TypeText(type) & " ") & identifier & " in " & Expr(source)
    End Function

    Private Function QueryBodyText(ByVal body As QueryBody) As String
        Dim sb As New StringBuilder()
        If body.Clauses IsNot Nothing Then
            For Each clause As IQueryBodyClause In body.Clauses
                sb.Append(" ")
                If TypeOf clause Is FromClause Then
                    Dim f As FromClause = DirectCast(clause, FromClause)
                    sb.Append(FromText(f.Type, f.Identifier, f.Source))
                ElseIf TypeOf clause Is LetClause Then
                    Dim l As LetClause = DirectCast(clause, LetClause)
                    sb.Append("let ").Append(l.Identifier).Append(" = ").Append(Expr(l.Value))
                ElseIf TypeOf clause Is WhereClause Then
                    sb.Append("where ").Append(Expr(DirectCast(clause, WhereClause).Condition))
                ElseIf TypeOf clause Is JoinClause Then
                    Dim j As JoinClause = DirectCast(clause, JoinClause)
                    ' FromText starts with the five characters "from ", and Substring(5) removes
                    ' them so the join reuses the rest: "join x in s on a equals b".
                    sb.Append("join ").Append(FromText(j.Type, j.Identifier, j.Source).Substring(5)).Append(" on ").Append(Expr(j.OuterKey)).Append(" equals ").Append(Expr(j.InnerKey))
                    ' A join with "into" groups its matches under the given identifier.
                    If j.IntoIdentifier IsNot Nothing Then sb.Append(" into ").Append(j.IntoIdentifier)
                ElseIf TypeOf clause Is OrderByClause Then
                    Dim keys As New List(Of String)
                    For Each o As Ordering In DirectCast(clause, OrderByClause).Orderings
                        ' Ascending keys print without a keyword, and descending ones get "
                        ' descending".
                        keys.Add(Expr(o.Key) & If(o.Ascending, "", " descending"))
                    Next
                    sb.Append("orderby ").Append(String.Join(", ", keys.ToArray()))
                Else
                    Throw New NotSupportedException("no C# for " & clause.GetType().Name)
                End If
            Next
        End If
        ' A body ends in either select or group; with no select clause, the group clause is what
        ' gets printed.
        If body.SelectClause IsNot Nothing Then
            sb.Append(" select ").Append(Expr(body.SelectClause.Selector))
        Else
            sb.Append(" group ").Append(Expr(body.GroupClause.Element)).Append(" by ").Append(Expr(body.GroupClause.Key))
        End If
        ' A continuation appends "into name" and then a full body of its own, recursively: "...
        ' select x into y where y > 0 select y".
        If body.Into IsNot Nothing Then sb.Append(" into ").Append(body.Into.Identifier).Append(QueryBodyText(body.Into.Body))
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' A literal from its value: "null", "true", numbers with the suffix of their type (u, L, UL,
    ''' f, m; a double always has a point or an exponent), strings and characters escaped.
    ''' </summary>
    Private Shared Function LiteralText(ByVal lit As Literal) As String
        Dim v As Object = lit.Value
        ' A literal without a value prints as "null", unless it is marked as an error, in which
        ' case its source text is written back.
        If v Is Nothing Then Return If(lit.IsError, lit.Text, "null")
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        ' Types with no suffix, such as Int32, Byte and Int16, fall to Case Else and print in the
        ' invariant culture with no suffix.
        Select Case System.Type.GetTypeCode(v.GetType())
            Case TypeCode.Boolean
                Return If(CBool(v), "true", "false")
            Case TypeCode.String
                Return Escape(CStr(v), """"c)
            Case TypeCode.Char
                Return Escape(CStr(v), "'"c)
            Case TypeCode.UInt32
                Return CUInt(v).ToString(inv) & "u"
            Case TypeCode.Int64
                Return CLng(v).ToString(inv) & "L"
            Case TypeCode.UInt64
                Return CULng(v).ToString(inv) & "UL"
            Case TypeCode.Single
                ' Negative zero compares equal to zero, but 1 divided by it is negative infinity.
                ' That test writes it explicitly as "-0f" so its sign is kept. Other values use
                ' round-trip "R" formatting and get the "f" suffix.
                Return If(CSng(v) = 0 AndAlso 1 / CSng(v) < 0, "-0", CSng(v).ToString("R", inv)) & "f"
            Case TypeCode.Double
                Dim text As String = If(CDbl(v) = 0 AndAlso 1 / CDbl(v) < 0, "-0", CDbl(v).ToString("R", inv))
                ' A double without "." or "E" gets ".0", so 3.0 prints as "3.0" and is not read
                ' back as an int; "1E+20" is left as it is.
                Return If(text.IndexOfAny(".E".ToCharArray()) < 0, text & ".0", text)
            Case TypeCode.Decimal
                ' The m suffix keeps the value a decimal, and ToString keeps its trailing zeros:
                ' 1.50 prints as "1.50m".
                Return CDec(v).ToString(inv) & "m"
            Case Else
                ' Remaining values, such as Int32, Byte and Int16, print in the invariant culture
                ' without a suffix.
                Return Convert.ToString(v, inv)
        End Select
    End Function

    ''' <summary>The text quoted by <paramref name="quote"/>, with the characters C# cannot hold as they are escaped.</summary>
    Private Shared Function Escape(ByVal text As String, ByVal quote As Char) As String
        Dim sb As New StringBuilder()
        sb.Append(quote)
        For Each c As Char In text
            Dim code As Integer = AscW(c)
            ' The codes of NUL, bell, backspace, tab, line feed, vertical tab, form feed and
            ' carriage return map by position into "0abtnvfr". Tab (9) is at index 3, for example,
            ' and prints as "\t".
            Dim simple As Integer = Array.IndexOf(New Integer() {0, 7, 8, 9, 10, 11, 12, 13}, code)
            ' A backslash or the enclosing quote is escaped with a backslash. The other quote
            ' character is left alone, so a string prints ' and a char literal prints " unescaped.
            If c = "\"c OrElse c = quote Then
                sb.Append("\"c).Append(c)
            ElseIf simple >= 0 Then
                sb.Append("\"c).Append("0abtnvfr"(simple))
            ElseIf code < 32 OrElse code >= 127 Then
                sb.Append("\u").Append(code.ToString("X4"))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.Append(quote).ToString()
    End Function

#End Region

End Class

End Namespace
