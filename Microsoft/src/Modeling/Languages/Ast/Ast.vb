Imports System.IO
Imports System.Reflection

Namespace Modeling.Languages

''' <summary>
''' A node of the syntax tree: where it stands in the source, whether it came out of error
''' recovery, and the language it was written in.
''' </summary>
Public Interface IAst
    Property FileName() As String
    Property StartLine() As Integer
    Property StartColumn() As Integer
    Property EndLine() As Integer
    Property EndColumn() As Integer
    Property IsError() As Boolean
    Property LanguageName() As String
    Sub Print(ByVal writer As TextWriter, ByVal indent As Integer)
    Function CloneAst(Of T)() As T
End Interface

''' <summary>
''' The base of every node. Print and CloneAst work on the node's public properties and fields by
''' reflection, so a node class only declares what it holds.
''' </summary>
Public MustInherit Class Ast
    Implements IAst

    Private _fileName As String
    Private _startLine As Integer
    Private _startColumn As Integer
    Private _endLine As Integer
    Private _endColumn As Integer
    Private _isError As Boolean
    Private _languageName As String

    Public Property FileName() As String Implements IAst.FileName
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            _fileName = value
        End Set
    End Property

    Public Property StartLine() As Integer Implements IAst.StartLine
        Get
            Return _startLine
        End Get
        Set(ByVal value As Integer)
            _startLine = value
        End Set
    End Property

    Public Property StartColumn() As Integer Implements IAst.StartColumn
        Get
            Return _startColumn
        End Get
        Set(ByVal value As Integer)
            _startColumn = value
        End Set
    End Property

    Public Property EndLine() As Integer Implements IAst.EndLine
        Get
            Return _endLine
        End Get
        Set(ByVal value As Integer)
            _endLine = value
        End Set
    End Property

    Public Property EndColumn() As Integer Implements IAst.EndColumn
        Get
            Return _endColumn
        End Get
        Set(ByVal value As Integer)
            _endColumn = value
        End Set
    End Property

    Public Property IsError() As Boolean Implements IAst.IsError
        Get
            Return _isError
        End Get
        Set(ByVal value As Boolean)
            _isError = value
        End Set
    End Property

    Public Property LanguageName() As String Implements IAst.LanguageName
        Get
            Return _languageName
        End Get
        Set(ByVal value As String)
            _languageName = value
        End Set
    End Property

    ''' <summary>
    ''' Prints the node's class name, then each of its own values one level deeper: a node or a list
    ''' of nodes as a subtree (a Nothing item as "[i]: Nothing"), anything else as "Name: value". Empty values and False are left out.
    ''' </summary>
    Public Overridable Sub Print(ByVal writer As TextWriter, ByVal indent As Integer) Implements IAst.Print
        writer.WriteLine(New String(" "c, indent * 2) & Me.GetType().Name & If(_isError, " (error)", ""))
        For Each p As PropertyInfo In Me.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
            If p.DeclaringType Is GetType(Ast) OrElse p.GetIndexParameters().Length > 0 Then Continue For
            PrintValue(writer, indent + 1, p.Name, p.GetValue(Me, Nothing))
        Next
    End Sub

    Friend Shared Sub PrintValue(ByVal writer As TextWriter, ByVal indent As Integer, ByVal name As String, ByVal value As Object)
        Dim pad As String = New String(" "c, indent * 2)
        If value Is Nothing OrElse False.Equals(value) Then Return
        If TypeOf value Is IAst Then
            writer.WriteLine(pad & name & ":")
            DirectCast(value, IAst).Print(writer, indent + 1)
        ElseIf TypeOf value Is IList Then
            Dim list As IList = DirectCast(value, IList)
            If list.Count = 0 Then Return
            writer.WriteLine(pad & name & ":")
            For i As Integer = 0 To list.Count - 1
                If list(i) Is Nothing Then writer.WriteLine(pad & "  [" & i & "]: Nothing")
                PrintValue(writer, indent + 1, "[" & i & "]", list(i))
            Next
        ElseIf TypeOf value Is String Then
            writer.WriteLine(pad & name & ": """ & CStr(value) & """")
        Else
            writer.WriteLine(pad & name & ": " & Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
        End If
    End Sub

    ''' <summary>A deep copy: every node and list below this one is copied too.</summary>
    Public Function CloneAst(Of T)() As T Implements IAst.CloneAst
        Return DirectCast(CloneValue(Me), T)
    End Function

    Private Shared Function CloneValue(ByVal value As Object) As Object
        If TypeOf value Is Ast Then
            Dim copy As Object = DirectCast(value, Ast).MemberwiseClone()
            Dim t As Type = copy.GetType()
            While t IsNot Nothing
                For Each f As FieldInfo In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    f.SetValue(copy, CloneValue(f.GetValue(copy)))
                Next
                t = t.BaseType
            End While
            Return copy
        ElseIf TypeOf value Is IList AndAlso Not TypeOf value Is Array Then
            Dim list As IList = DirectCast(Activator.CreateInstance(value.GetType()), IList)
            For Each item As Object In DirectCast(value, IList)
                list.Add(CloneValue(item))
            Next
            Return list
        End If
        Return value
    End Function
End Class

End Namespace
