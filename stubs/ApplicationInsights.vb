' Stand-in for the Application Insights SDK for Windows apps, served for no other platform: it
' collects and sends nothing.
Namespace Microsoft.ApplicationInsights

    <Flags>
    Public Enum WindowsCollectors
        Metadata = 1
        PageView = 2
    End Enum

    Public NotInheritable Class WindowsAppInitializer

        Public Shared Function InitializeAsync(ByVal collectors As WindowsCollectors) As Task
            Return Task.CompletedTask
        End Function

    End Class

End Namespace
