' Stand-in for Microsoft Office's shared library (Microsoft.Office.Core): add-ins and document
' properties as the project uses them.
Namespace Microsoft.Office.Core

    Public Enum MsoDocProperties
        msoPropertyTypeNumber = 1
        msoPropertyTypeString = 4
        msoPropertyTypeFloat = 5
    End Enum

    Public Class COMAddIn
        Public Property Description As String
    End Class

    Public Class DocumentProperty
        Friend Owner As DocumentProperties
        Public Property Name As String
        Public Property Value As Object
        Public Sub Delete()
            Owner.List.Remove(Me)
        End Sub
    End Class

    ' Built-in and custom properties of a workbook, found by name or by position from 1; a built-in
    ' one is made on first set.
    Public Class DocumentProperties
        Implements IEnumerable
        Friend List As New List(Of DocumentProperty)

        Default Public Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is Integer Then Return List(CInt(Index) - 1)
                Dim p = List.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then Throw New ArgumentException("Invalid property name: " & CStr(Index))
                Return p
            End Get
            Set(value As Object)
                Dim p = List.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then p = Add(CStr(Index), False)
                p.Value = value
            End Set
        End Property

        ''' <summary>
        ''' Type, LinkToContent and LinkSource are ignored in this stub: the property keeps Value
        ''' exactly as passed, with no type given to it or conversion made.
        ''' </summary>
        Public Function Add(Name As String, LinkToContent As Boolean, Optional Type As Object = Nothing, Optional Value As Object = Nothing, Optional LinkSource As Object = Nothing) As DocumentProperty
            Dim p As New DocumentProperty With {.Owner = Me, .Name = Name, .Value = Value}
            List.Add(p)
            Return p
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToList().GetEnumerator()
        End Function
    End Class

End Namespace
