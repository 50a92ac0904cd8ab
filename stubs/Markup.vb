' Stand-in for the Windows Runtime XAML host's metadata interfaces (Windows.UI.Xaml.Markup), through
' which the host creates the app's own types.
Namespace Windows.UI.Xaml.Markup

    Public Interface IXamlMetadataProvider
        Function GetXamlType(ByVal type As Type) As IXamlType
    End Interface

    Public Interface IXamlType
        Function ActivateInstance() As Object
    End Interface

    Public Interface IXamlMember
        ReadOnly Property Name As String
        ReadOnly Property Type As IXamlType
        ReadOnly Property TargetType As IXamlType
        ReadOnly Property IsAttachable As Boolean
        ReadOnly Property IsDependencyProperty As Boolean
        ReadOnly Property IsReadOnly As Boolean
        Function GetValue(ByVal instance As Object) As Object
        Sub SetValue(ByVal instance As Object, ByVal value As Object)
    End Interface

End Namespace
