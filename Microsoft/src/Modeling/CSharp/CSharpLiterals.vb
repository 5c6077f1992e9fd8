Imports System.Globalization
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions

Namespace Modeling.CSharp

''' <summary>
''' The C# numeric literals, decoded to the .NET value of the type C# gives them. A value that does
''' not fit gives a literal marked IsError with no value (the type checker reports it).
''' </summary>
Public NotInheritable Class CSharpLiterals

    Private Sub New()
    End Sub

    ''' <summary>
    ''' A decimal or hexadecimal ("0x") integer literal with an optional U and/or L suffix. Its type
    ''' is the first of these its value fits: no suffix int, uint, long, ulong; U uint, ulong;
    ''' L long, ulong; UL ulong.
    ''' </summary>
    Public Shared Function CreateIntegerLiteral(ByVal token As ParseTokenReference) As ILiteral
        Dim text As String = token.GetTextString()
        Dim digitsEnd As Integer = text.Length
        Dim unsignedSuffix As Boolean = False
        Dim longSuffix As Boolean = False
        Do While digitsEnd > 0
            Dim c As Char = Char.ToUpperInvariant(text(digitsEnd - 1))
            If c = "U"c AndAlso Not unsignedSuffix Then
                unsignedSuffix = True
            ElseIf c = "L"c AndAlso Not longSuffix Then
                longSuffix = True
            Else
                Exit Do
            End If
            digitsEnd -= 1
        Loop
        Dim value As ULong
        Dim ok As Boolean
        If text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then
            ok = ULong.TryParse(text.Substring(2, digitsEnd - 2), NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, value)
        Else
            ok = ULong.TryParse(text.Substring(0, digitsEnd), NumberStyles.None, CultureInfo.InvariantCulture, value)
        End If
        If Not ok Then Return ErrorLiteral(text)

        Dim result As Object
        If Not unsignedSuffix AndAlso Not longSuffix AndAlso value <= CULng(Integer.MaxValue) Then
            result = CInt(value)
        ElseIf Not longSuffix AndAlso value <= CULng(UInteger.MaxValue) Then
            result = CUInt(value)
        ElseIf Not unsignedSuffix AndAlso value <= CULng(Long.MaxValue) Then
            result = CLng(value)
        Else
            result = value
        End If
        Return New Literal(result, text)
    End Function

    ''' <summary>A real literal: F is float, M decimal, D or none double.</summary>
    Public Shared Function CreateRealLiteral(ByVal token As ParseTokenReference) As ILiteral
        Dim text As String = token.GetTextString()
        Dim suffix As Char = Char.ToUpperInvariant(text(text.Length - 1))
        Dim number As String = If("FDM".IndexOf(suffix) >= 0, text.Substring(0, text.Length - 1), text)
        Dim result As Object
        ' Parsed without its sign and negated, so that -0.0 keeps its sign (Parse drops it).
        Dim sign As Integer = If(number.StartsWith("-"), -1, 1)
        Try
            Select Case suffix
                Case "F"c
                    Dim f As Single = sign * Single.Parse(number.TrimStart("-"c), NumberStyles.Float, CultureInfo.InvariantCulture)
                    If Single.IsInfinity(f) Then Return ErrorLiteral(text)
                    result = f
                Case "M"c
                    result = Decimal.Parse(number, NumberStyles.Float, CultureInfo.InvariantCulture)
                Case Else
                    Dim d As Double = sign * Double.Parse(number.TrimStart("-"c), NumberStyles.Float, CultureInfo.InvariantCulture)
                    If Double.IsInfinity(d) Then Return ErrorLiteral(text)
                    result = d
            End Select
        Catch ex As OverflowException
            Return ErrorLiteral(text)
        End Try
        Return New Literal(result, text)
    End Function

    Private Shared Function ErrorLiteral(ByVal text As String) As ILiteral
        Dim result As New Literal(Nothing, text)
        result.IsError = True
        Return result
    End Function
End Class

End Namespace
