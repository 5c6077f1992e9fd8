Namespace Modeling.Languages.Types

''' <summary>
''' The factories the grammar actions call as Types.CreateX. A Module, so that its members are
''' reached through the namespace name.
''' </summary>
Public Module TypeFactory

    ''' <summary>
    ''' The array type "elementType[r1][r2]...": each rank specifier is a list with one "," per
    ''' dimension separator, so its rank is its count plus one. The first specifier is the
    ''' outermost array, as in C#: "int[][,]" is an array of "int[,]".
    ''' </summary>
    Public Function CreateArrayTypeExpression(ByVal elementType As IScopeExpression, ByVal rankSpecifiers As List(Of List(Of String))) As ArrayTypeExpression
        Dim result As ArrayTypeExpression = Nothing
        Dim element As IScopeExpression = elementType
        For i As Integer = rankSpecifiers.Count - 1 To 0 Step -1
            Dim separators As List(Of String) = rankSpecifiers(i)
            result = New ArrayTypeExpression(element, If(separators Is Nothing, 0, separators.Count) + 1)
            element = result
        Next
        Return result
    End Function

    Public Function CreateDelegateDeclaration(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal returnType As IScopeExpression, ByVal name As ParseTokenReference, ByVal typeParameters As List(Of TypeParameter), ByVal parameters As TypeMembers.SignatureDeclaration, ByVal constraints As List(Of TypeParameterConstraint)) As DelegateDeclaration
        Return New DelegateDeclaration(attributes, modifiers, returnType, name, typeParameters, parameters, constraints)
    End Function

    Public Function CreateTypeParameter(ByVal attributes As List(Of AttributeSection), ByVal name As ParseTokenReference) As TypeParameter
        Return New TypeParameter(attributes, name)
    End Function

    Public Function CreateTypeParameterConstraint(ByVal name As ParseTokenReference, ByVal constraints As List(Of IScopeExpression)) As TypeParameterConstraint
        Return New TypeParameterConstraint(name, constraints)
    End Function
End Module

End Namespace
