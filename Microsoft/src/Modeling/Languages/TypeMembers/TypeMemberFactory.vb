' Gives the grammar actions one creation function for each kind of type member node: constants,
' fields, methods, properties, events, indexers, constructors, enum members and interface members.
' Each function builds its node with the matching constructor. Nodes are built from the inside
' out: declarators, names, signatures and headers are made first and then passed into the
' declaration that holds them, as CreateMethodHeader's result feeds CreateMethodDeclaration. Most
' functions pass their arguments on unchanged and in the same order. The exceptions are the
' member-name functions, which keep only the token's text, and the overloads that fill an omitted
' argument with Nothing.
Namespace Modeling.Languages.TypeMembers

''' <summary>
''' The factories the grammar actions call as TypeMembers.CreateX. A Module, so that its members
''' are reached through the namespace name.
''' </summary>
Public Module TypeMemberFactory

    ''' <summary>
    ''' Several declarators share one attribute list, one modifier list and one type, as in "const
    ''' int a = 1, b = 2;"; the lists go to the node as given, without copying or checking.
    ''' </summary>
    Public Function CreateConstantDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal type As IScopeExpression, ByVal declarators As List(Of ConstantDeclarator)) As ConstantDeclaration
        Return New ConstantDeclaration(attributes, modifiers, type, declarators)
    End Function

    ''' <summary>
    ''' The name stays a token here, unlike in CreateMemberName, so the constant declarator gets the
    ''' token itself and not just its text.
    ''' </summary>
    Public Function CreateConstantDeclarator(ByVal name As ParseTokenReference, ByVal value As IExpression) As ConstantDeclarator
        Return New ConstantDeclarator(name, value)
    End Function

    Public Function CreateFieldDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal type As IScopeExpression, ByVal declarators As List(Of VariableDeclarator)) As FieldDeclaration
        Return New FieldDeclaration(attributes, modifiers, type, declarators)
    End Function

    ''' <summary>
    ''' The parameters come before the constraints in this argument list, which is the opposite of
    ''' CreateInterfaceMethodDeclaration; a grammar action must follow each function's own order.
    ''' </summary>
    Public Function CreateMethodHeader(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal returnType As IScopeExpression, ByVal name As MemberName, ByVal typeParameters As List(Of Types.TypeParameter), ByVal parameters As SignatureDeclaration, ByVal constraints As List(Of Types.TypeParameterConstraint)) As MethodHeader
        Return New MethodHeader(attributes, modifiers, returnType, name, typeParameters, parameters, constraints)
    End Function

    ''' <summary>
    ''' The header and the body are built separately and joined only here, so the header needs no
    ''' knowledge of the block.
    ''' </summary>
    Public Function CreateMethodDeclaration(ByVal header As MethodHeader, ByVal body As Statements.Block) As MethodDeclaration
        Return New MethodDeclaration(header, body)
    End Function

    ''' <summary>
    ''' Only the token's text reaches the MemberName. The token object is not passed on, unlike in
    ''' the declarator functions that take a ParseTokenReference.
    ''' </summary>
    Public Function CreateMemberName(ByVal name As ParseTokenReference) As MemberName
        Return New MemberName(name.GetTextString())
    End Function

    ''' <summary>
    ''' Used for a name written after a prefix expression. The prefix goes to the node unchanged,
    ''' and again only the name token's text is kept.
    ''' </summary>
    Public Function CreateMemberName(ByVal prefix As IScopeExpression, ByVal name As ParseTokenReference) As MemberName
        Return New MemberName(prefix, name.GetTextString())
    End Function

    ''' <summary>
    ''' This overload covers a signature of fixed parameters only and passes no parameter array, so
    ''' the other constructor is used.
    ''' </summary>
    Public Function CreateSignatureDeclaration(ByVal parameters As List(Of FixedParameter)) As SignatureDeclaration
        Return New SignatureDeclaration(parameters)
    End Function

    ''' <summary>
    ''' Used when fixed parameters are followed by a parameter array.
    ''' </summary>
    Public Function CreateSignatureDeclaration(ByVal parameters As List(Of FixedParameter), ByVal parameterArray As ParameterArray) As SignatureDeclaration
        Return New SignatureDeclaration(parameters, parameterArray)
    End Function

    ''' <summary>
    ''' A signature with only a parameter array gets Nothing, not an empty list, for its fixed
    ''' parameters, so code that reads Parameters must allow for Nothing.
    ''' </summary>
    Public Function CreateSignatureDeclaration(ByVal parameterArray As ParameterArray) As SignatureDeclaration
        Return New SignatureDeclaration(Nothing, parameterArray)
    End Function

    ''' <summary>
    ''' The modifier is one VariableProperty value, with VariableProperty.None when there is none.
    ''' QueryTranslator builds its implicitly typed lambda parameters by calling this constructor
    ''' directly, with Nothing for the attributes.
    ''' </summary>
    Public Function CreateFixedParameter(ByVal attributes As List(Of AttributeSection), ByVal modifier As VariableProperty, ByVal type As IScopeExpression, ByVal name As ParseTokenReference) As FixedParameter
        Return New FixedParameter(attributes, modifier, type, name)
    End Function

    Public Function CreatePropertyDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal type As IScopeExpression, ByVal name As MemberName, ByVal accessors As List(Of AccessorDeclaration)) As PropertyDeclaration
        Return New PropertyDeclaration(attributes, modifiers, type, name, accessors)
    End Function

    Public Function CreateAccessorDeclaration(ByVal kind As AccessorType, ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal body As Statements.Block) As AccessorDeclaration
        Return New AccessorDeclaration(kind, attributes, modifiers, body)
    End Function

    ''' <summary>A field-like event "event T a, b;".</summary>
    Public Function CreateEventDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal type As IScopeExpression, ByVal declarators As List(Of VariableDeclarator)) As EventDeclaration
        ' Both event overloads build an EventDeclaration. This one keeps a list of declarators and
        ' no accessors.
        Return New EventDeclaration(attributes, modifiers, type, declarators)
    End Function

    ''' <summary>An event with add and remove accessors.</summary>
    Public Function CreateEventDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal type As IScopeExpression, ByVal name As MemberName, ByVal accessors As List(Of EventAccessorDeclaration)) As EventDeclaration
        ' This overload keeps one name and its accessors, and no declarators.
        Return New EventDeclaration(attributes, modifiers, type, name, accessors)
    End Function

    Public Function CreateEventAccessorDeclaration(ByVal kind As EventAccessorType, ByVal attributes As List(Of AttributeSection), ByVal body As Statements.Block) As EventAccessorDeclaration
        Return New EventAccessorDeclaration(kind, attributes, body)
    End Function

    Public Function CreateIndexerDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal declarator As IndexerDeclarator, ByVal accessors As List(Of AccessorDeclaration)) As IndexerDeclaration
        Return New IndexerDeclaration(attributes, modifiers, declarator, accessors)
    End Function

    Public Function CreateIndexerDeclarator(ByVal type As IScopeExpression, ByVal parameters As SignatureDeclaration) As IndexerDeclarator
        ' Nothing stands for the interface type, which marks an ordinary indexer and not an
        ' explicit implementation.
        Return New IndexerDeclarator(type, Nothing, parameters)
    End Function

    ''' <summary>"T I.this[...]": the explicit implementation of an interface indexer.</summary>
    Public Function CreateIndexerDeclarator(ByVal type As IScopeExpression, ByVal interfaceType As IScopeExpression, ByVal parameters As SignatureDeclaration) As IndexerDeclarator
        Return New IndexerDeclarator(type, interfaceType, parameters)
    End Function

    Public Function CreateConstructorDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal declarator As ConstructorDeclarator, ByVal body As Statements.Block) As ConstructorDeclaration
        ' The declarator holds the name, the parameters and the initializer, so this node adds
        ' only the attributes, the modifiers and the body.
        Return New ConstructorDeclaration(attributes, modifiers, declarator, body)
    End Function

    Public Function CreateConstructorDeclarator(ByVal name As ParseTokenReference, ByVal parameters As SignatureDeclaration, ByVal initializer As ConstructorInitializer) As ConstructorDeclarator
        Return New ConstructorDeclarator(name, parameters, initializer)
    End Function

    ''' <summary>kind is "base" or "this".</summary>
    Public Function CreateConstructorInitializer(ByVal kind As String, ByVal arguments As List(Of IExpression)) As ConstructorInitializer
        ' The kind string is passed on as given and is not checked against "base" or "this" here.
        Return New ConstructorInitializer(kind, arguments)
    End Function

    Public Function CreateEnumMemberDeclaration(ByVal attributes As List(Of AttributeSection), ByVal name As ParseTokenReference, Optional ByVal value As IExpression = Nothing) As EnumMemberDeclaration
        ' When an enum member has no "= value", the optional argument leaves value as Nothing.
        Return New EnumMemberDeclaration(attributes, name, value)
    End Function

    Public Function CreateInterfaceAccessor(ByVal kind As AccessorType, ByVal attributes As List(Of AttributeSection)) As InterfaceAccessor
        ' An interface accessor has a kind and attributes but no body, unlike
        ' CreateAccessorDeclaration.
        Return New InterfaceAccessor(kind, attributes)
    End Function

    ''' <summary>
    ''' Takes the constraints before the parameters, as the grammar action passes them.
    ''' </summary>
    Public Function CreateInterfaceMethodDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal returnType As IScopeExpression, ByVal name As ParseTokenReference, ByVal typeParameters As List(Of Types.TypeParameter), ByVal constraints As List(Of Types.TypeParameterConstraint), ByVal parameters As SignatureDeclaration) As InterfaceMethodDeclaration
        Return New InterfaceMethodDeclaration(attributes, modifiers, returnType, name, typeParameters, constraints, parameters)
    End Function

    Public Function CreateInterfacePropertyDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal type As IScopeExpression, ByVal name As ParseTokenReference, ByVal accessors As List(Of InterfaceAccessor)) As InterfacePropertyDeclaration
        ' The name is kept as a raw token, whereas CreatePropertyDeclaration takes a MemberName.
        Return New InterfacePropertyDeclaration(attributes, modifiers, type, name, accessors)
    End Function

    Public Function CreateInterfaceEventDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal type As IScopeExpression, ByVal name As ParseTokenReference) As InterfaceEventDeclaration
        Return New InterfaceEventDeclaration(attributes, modifiers, type, name)
    End Function

    Public Function CreateInterfaceIndexerDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal type As IScopeExpression, ByVal parameters As SignatureDeclaration, ByVal accessors As List(Of InterfaceAccessor)) As InterfaceIndexerDeclaration
        Return New InterfaceIndexerDeclaration(attributes, modifiers, type, parameters, accessors)
    End Function
End Module

End Namespace
