Partial Class MainPage

    Friend GridView1 As Global.Windows.UI.Xaml.Controls.GridView

    Private _contentLoaded As Boolean

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Global.Windows.UI.Xaml.Application.LoadComponent(Me, New Global.System.Uri("ms-appx:///MainPage.xaml"))
        GridView1 = CType(Me.FindName("GridView1"), Global.Windows.UI.Xaml.Controls.GridView)
    End Sub
End Class
