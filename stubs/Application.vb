' Stand-in for the Windows Runtime XAML host's Windows.UI.Xaml.Application, which runs only on
' Windows: it starts the app, launches it once, reads its markup and suspends it as its window closes.
Imports System.IO
Imports Windows.ApplicationModel
Imports Windows.ApplicationModel.Activation

Namespace Windows.UI.Xaml

    Public Class Application

        Public Shared Property Current As Application

        Public ReadOnly Property DebugSettings As New DebugSettings

        Public Event Suspending(ByVal sender As Object, ByVal e As SuspendingEventArgs)

        Public Sub New()
            Current = Me
        End Sub

        Protected Overridable Sub OnLaunched(ByVal args As LaunchActivatedEventArgs)
        End Sub

        Public Shared Sub Start(ByVal callback As Action(Of Object))
            callback(Nothing)
            Current.Run()
        End Sub

        Private Sub Run()
            OnLaunched(New LaunchActivatedEventArgs With {
                .Arguments = String.Join(" ", Environment.GetCommandLineArgs().Skip(1)),
                .PreviousExecutionState = ApplicationExecutionState.NotRunning})
            ' The window closes: the app is suspended.
            Dim e As New SuspendingEventArgs()
            RaiseEvent Suspending(Me, e)
            Console.WriteLine("Suspended: deferral " & If(e.SuspendingOperation.Deferral.Completed, "completed", "not completed"))
        End Sub

        ' Reads the markup from the app's folder; each element with an x:Name whose type the host
        ' holds is created and becomes findable on the component. No layout, no drawing.
        Public Shared Sub LoadComponent(ByVal component As Object, ByVal resourceLocator As Uri)
            Dim markup = XElement.Load(Path.Combine(AppContext.BaseDirectory, resourceLocator.AbsolutePath.TrimStart("/"c)))
            Dim x As XNamespace = "http://schemas.microsoft.com/winfx/2006/xaml"
            For Each element In markup.Descendants().Where(Function(d) d.Attribute(x + "Name") IsNot Nothing)
                Dim type = GetType(Application).Assembly.GetTypes().FirstOrDefault(Function(t) t.Name = element.Name.LocalName)
                If type IsNot Nothing Then
                    DirectCast(component, FrameworkElement).Names(element.Attribute(x + "Name").Value) = System.Activator.CreateInstance(type)
                End If
            Next
        End Sub

    End Class

    Public Class DebugSettings
        Public Property EnableFrameRateCounter As Boolean
    End Class

End Namespace
