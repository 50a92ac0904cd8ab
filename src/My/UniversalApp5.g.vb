Namespace My

    Module ApplicationDefinition
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.Windows.UI.Xaml.Build.Tasks", "15.0.0.0"),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Main()
            Global.Windows.UI.Xaml.Application.Start( _
                Function(p) New Global.UniversalApp5.App())
        End Sub
    End Module
End Namespace
