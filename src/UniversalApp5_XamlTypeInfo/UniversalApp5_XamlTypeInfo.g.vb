Imports System.CodeDom.Compiler
Imports Windows.UI.Xaml.Markup

Namespace UniversalApp5_XamlTypeInfo
'''<summary>
'''XamlTypeInfoProvider
'''</summary>
<GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "14.0.0.0"), _
 System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class XamlTypeInfoProvider

    Private _xamlTypes As New Dictionary(Of String, IXamlType)

    Public Function GetXamlTypeByType(ByVal type As Type) As IXamlType
        Return GetXamlTypeByName(type.FullName)
    End Function

    Public Function GetXamlTypeByName(ByVal typeName As String) As IXamlType
        If String.IsNullOrEmpty(typeName) Then
            Return Nothing
        End If

        Dim xamlType As IXamlType = Nothing
        If Not _xamlTypes.TryGetValue(typeName, xamlType) Then
            xamlType = CreateXamlType(typeName)
            If xamlType IsNot Nothing Then
                _xamlTypes.Add(typeName, xamlType)
            End If
        End If
        Return xamlType
    End Function

    Private Function CreateXamlType(ByVal typeName As String) As IXamlType
        Select Case typeName
            Case "Windows.UI.Xaml.Controls.Page"
                Return New XamlSystemBaseType(typeName, GetType(Global.Windows.UI.Xaml.Controls.Page))

            Case "UniversalApp5.MainPage"
                Dim userType As New XamlUserType(Me, typeName, GetType(Global.UniversalApp5.MainPage), GetXamlTypeByName("Windows.UI.Xaml.Controls.Page"))
                userType.Activator = Function() New Global.UniversalApp5.MainPage()
                userType.SetIsLocalType()
                Return userType
        End Select
        Return Nothing
    End Function

    Public Function GetMemberByLongName(ByVal longMemberName As String) As IXamlMember
        ' The app's own types have no members in its markup.
        Return Nothing
    End Function

End Class

'''<summary>
'''XamlSystemBaseType
'''</summary>
<GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "14.0.0.0"), _
 System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class XamlSystemBaseType
    Implements IXamlType

    Public Sub New(ByVal fullName As String, ByVal underlyingType As Type)
        Me.FullName = fullName
        Me.UnderlyingType = underlyingType
    End Sub

    Public ReadOnly Property FullName As String
    Public ReadOnly Property UnderlyingType As Type

    Public Overridable ReadOnly Property BaseType As IXamlType
    Public Overridable ReadOnly Property IsArray As Boolean
    Public Overridable ReadOnly Property IsCollection As Boolean
    Public Overridable ReadOnly Property IsConstructible As Boolean
    Public Overridable ReadOnly Property IsDictionary As Boolean
    Public Overridable ReadOnly Property IsMarkupExtension As Boolean
    Public Overridable ReadOnly Property IsBindable As Boolean
    Public Overridable ReadOnly Property IsReturnTypeStub As Boolean
    Public Overridable ReadOnly Property IsLocalType As Boolean
    Public Overridable ReadOnly Property ContentProperty As IXamlMember
    Public Overridable ReadOnly Property ItemType As IXamlType
    Public Overridable ReadOnly Property KeyType As IXamlType

    ' The host knows a system type itself: the app's metadata neither creates nor fills it.
    Public Overridable Function GetMember(ByVal name As String) As IXamlMember
        Throw New NotImplementedException()
    End Function

    Public Overridable Function ActivateInstance() As Object Implements IXamlType.ActivateInstance
        Throw New NotImplementedException()
    End Function

    Public Overridable Sub AddToMap(ByVal instance As Object, ByVal key As Object, ByVal item As Object)
        Throw New NotImplementedException()
    End Sub

    Public Overridable Sub AddToVector(ByVal instance As Object, ByVal item As Object)
        Throw New NotImplementedException()
    End Sub

    Public Overridable Sub RunInitializer()
        Throw New NotImplementedException()
    End Sub

    Public Overridable Function CreateFromString(ByVal input As String) As Object
        Throw New NotImplementedException()
    End Function

End Class

'''<summary>
'''XamlUserType
'''</summary>
<GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "14.0.0.0"), _
 System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class XamlUserType
    Inherits XamlSystemBaseType

    Private _provider As XamlTypeInfoProvider
    Private _baseType As IXamlType
    Private _isArray As Boolean
    Private _isMarkupExtension As Boolean
    Private _isBindable As Boolean
    Private _isReturnTypeStub As Boolean
    Private _isLocalType As Boolean
    Private _contentPropertyName As String
    Private _itemTypeName As String
    Private _keyTypeName As String
    Private _memberNames As Dictionary(Of String, String)

    Private _enumValues As Dictionary(Of String, Object)

    Public Sub New(ByVal provider As XamlTypeInfoProvider, _
                    ByVal fullName As String, _
                    ByVal fullType As Type, _
                    ByVal baseType As IXamlType)

        MyBase.New(fullName, fullType)
        _provider = provider
        _baseType = baseType

    End Sub

    Public Overrides ReadOnly Property BaseType As IXamlType
        Get
            Return _baseType
        End Get
    End Property

    Public Overrides ReadOnly Property IsArray As Boolean
        Get
            Return _isArray
        End Get
    End Property

    Public Overrides ReadOnly Property IsCollection As Boolean
        Get
            Return CollectionAdd IsNot Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property IsConstructible As Boolean
        Get
            Return Activator IsNot Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property IsDictionary As Boolean
        Get
            Return DictionaryAdd IsNot Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property IsMarkupExtension As Boolean
        Get
            Return _isMarkupExtension
        End Get
    End Property

    Public Overrides ReadOnly Property IsBindable As Boolean
        Get
            Return _isBindable
        End Get
    End Property

    Public Overrides ReadOnly Property ContentProperty As IXamlMember
        Get
            Return _provider.GetMemberByLongName(_contentPropertyName)
        End Get
    End Property

    Public Overrides ReadOnly Property ItemType As IXamlType
        Get
            Return _provider.GetXamlTypeByName(_itemTypeName)
        End Get
    End Property

    Public Overrides ReadOnly Property KeyType As IXamlType
        Get
            Return _provider.GetXamlTypeByName(_keyTypeName)
        End Get
    End Property

    Public Overrides Function GetMember(ByVal name As String) As IXamlMember
        If _memberNames Is Nothing Then
            Return Nothing
        End If

        Dim value As String = Nothing
        If _memberNames.TryGetValue(name, value) Then
            Return _provider.GetMemberByLongName(value)
        End If
        Return Nothing
    End Function

    Public Overrides Function ActivateInstance() As Object
        Return Activator.Invoke()
    End Function

    Public Overrides Sub AddToMap(ByVal instance As Object, ByVal key As Object, ByVal item As Object)
        DictionaryAdd.Invoke(instance, key, item)
    End Sub

    Public Overrides Sub AddToVector(ByVal instance As Object, ByVal item As Object)
        CollectionAdd.Invoke(instance, item)
    End Sub

    Public Overrides Sub RunInitializer()
        System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(UnderlyingType.TypeHandle)
    End Sub

    Public Overrides Function CreateFromString(ByVal input As String) As Object
        If _enumValues IsNot Nothing Then
            Dim value As Integer = 0

            Dim valueParts() As String = input.Split(","c)
            For Each part As String In valueParts

                Dim enumValue As Object = Nothing
                Dim enumIntValue As Integer = 0

                Try
                    If _enumValues.TryGetValue(part.Trim(), enumValue) Then
                        enumIntValue = Convert.ToInt32(enumValue)
                    Else
                        Try
                            enumIntValue = Convert.ToInt32(part.Trim())
                        Catch ex As FormatException
                            For Each key As String In _enumValues.Keys
                                If String.Compare(part.Trim(), key, StringComparison.OrdinalIgnoreCase) = 0 Then
                                    If _enumValues.TryGetValue(key.Trim(), enumValue) Then
                                        enumIntValue = Convert.ToInt32(enumValue)
                                    End If
                                    Exit For
                                End If
                            Next
                        End Try
                    End If
                    value = value Or enumIntValue
                Catch ex As Exception
                    Throw New ArgumentException(input, FullName)
                End Try
            Next

            Return value

        End If
        Throw New ArgumentException(input, FullName)
    End Function

    Public Overrides ReadOnly Property IsReturnTypeStub As Boolean
        Get
            Return _isReturnTypeStub
        End Get
    End Property

    Public Overrides ReadOnly Property IsLocalType As Boolean
        Get
            Return _isLocalType
        End Get
    End Property

    Public Property Activator As Activator

    Public Property CollectionAdd As AddToCollection

    Public Property DictionaryAdd As AddToDictionary

    Public Sub SetContentPropertyName(ByVal contentPropertyName As String)
        _contentPropertyName = contentPropertyName
    End Sub

    Public Sub SetIsArray()
        _isArray = True
    End Sub

    Public Sub SetIsMarkupExtension()
        _isMarkupExtension = True
    End Sub

    Public Sub SetIsBindable()
        _isBindable = True
    End Sub

    Public Sub SetIsReturnTypeStub()
        _isReturnTypeStub = True
    End Sub

    Public Sub SetIsLocalType()
        _isLocalType = True
    End Sub

    Public Sub SetItemTypeName(ByVal itemTypeName As String)
        _itemTypeName = itemTypeName
    End Sub

    Public Sub SetKeyTypeName(ByVal keyTypeName As String)
        _keyTypeName = keyTypeName
    End Sub

    Public Sub AddMemberName(ByVal shortName As String)
        If _memberNames Is Nothing Then
            _memberNames = New Dictionary(Of String, String)
        End If
        _memberNames.Add(shortName, FullName & "." & shortName)
    End Sub

    Public Sub AddEnumValue(ByVal name As String, ByVal value As Object)
        If _enumValues Is Nothing Then
            _enumValues = New Dictionary(Of String, Object)
        End If
        _enumValues.Add(name, value)
    End Sub

End Class

'''<summary>
'''XamlMember
'''</summary>
<GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "14.0.0.0"), _
 System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class XamlMember
    Implements IXamlMember

    Private _provider As XamlTypeInfoProvider
    Private _name As String
    Private _isAttachable As Boolean
    Private _isDependencyProperty As Boolean
    Private _isReadOnly As Boolean
    Private _typeName As String
    Private _targetTypeName As String

    Public Sub New(ByVal provider As XamlTypeInfoProvider, _
                    ByVal name As String, _
                    ByVal typeName As String)

        _name = name
        _typeName = typeName
        _provider = provider

    End Sub

    Public ReadOnly Property Name As String Implements IXamlMember.Name
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Type As IXamlType Implements IXamlMember.Type
        Get
            Return _provider.GetXamlTypeByName(_typeName)
        End Get
    End Property

    Public Sub SetTargetTypeName(ByVal targetTypeName As String)
        _targetTypeName = targetTypeName
    End Sub

    Public ReadOnly Property TargetType As IXamlType Implements IXamlMember.TargetType
        Get
            Return _provider.GetXamlTypeByName(_targetTypeName)
        End Get
    End Property

    Public Sub SetIsAttachable()
        _isAttachable = True
    End Sub

    Public ReadOnly Property IsAttachable As Boolean Implements IXamlMember.IsAttachable
        Get
            Return _isAttachable
        End Get
    End Property

    Public Sub SetIsDependencyProperty()
        _isDependencyProperty = True
    End Sub

    Public ReadOnly Property IsDependencyProperty As Boolean Implements IXamlMember.IsDependencyProperty
        Get
            Return _isDependencyProperty
        End Get
    End Property

    Public Sub SetIsReadOnly()
        _isReadOnly = True
    End Sub

    Public ReadOnly Property IsReadOnly As Boolean Implements IXamlMember.IsReadOnly
        Get
            Return _isReadOnly
        End Get
    End Property

    Public Property Getter As Getter

    Public Function GetValue(ByVal instance As Object) As Object Implements IXamlMember.GetValue
        If Getter IsNot Nothing Then
            Return Getter(instance)
        End If
        Throw New InvalidOperationException("GetValue")
    End Function

    Public Property Setter As Setter

    Public Sub SetValue(ByVal instance As Object, ByVal value As Object) Implements IXamlMember.SetValue
        If Setter IsNot Nothing Then
            Setter.Invoke(instance, value)
        Else
            Throw New InvalidOperationException("SetValue")
        End If
    End Sub

End Class

Friend Delegate Function Activator() As Object

Friend Delegate Sub AddToCollection(ByVal instance As Object, ByVal item As Object)

Friend Delegate Sub AddToDictionary(ByVal instance As Object, ByVal key As Object, ByVal item As Object)

Friend Delegate Function Getter(ByVal instance As Object) As Object

Friend Delegate Sub Setter(ByVal instance As Object, ByVal value As Object)

End Namespace
