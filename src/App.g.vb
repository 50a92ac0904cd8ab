Imports Windows.UI.Xaml.Markup

Partial Class App
    Implements IXamlMetadataProvider

    Private _contentLoaded As Boolean
    Private _provider As Global.UniversalApp5.UniversalApp5_XamlTypeInfo.XamlTypeInfoProvider

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Global.Windows.UI.Xaml.Application.LoadComponent(Me, New Global.System.Uri("ms-appx:///App.xaml"))
    End Sub

    Public Function GetXamlType(ByVal type As Global.System.Type) As IXamlType Implements IXamlMetadataProvider.GetXamlType
        If _provider Is Nothing Then
            _provider = New Global.UniversalApp5.UniversalApp5_XamlTypeInfo.XamlTypeInfoProvider()
        End If
        Return _provider.GetXamlTypeByType(type)
    End Function
End Class
