' Stand-in for the Windows Runtime XAML host's controls and navigation (Windows.UI.Xaml.Controls,
' Windows.UI.Xaml.Navigation): a frame creates pages through the app's own XAML metadata.
Imports Windows.UI.Xaml.Markup
Imports Windows.UI.Xaml.Navigation

Namespace Windows.UI.Xaml.Controls

    Public Class Frame

        Public Property Content As Object

        Public Event NavigationFailed(ByVal sender As Object, ByVal e As NavigationFailedEventArgs)

        ''' <summary>
        ''' Unlike Windows Runtime Frame.Navigate, which returns a Boolean, this returns nothing;
        ''' exceptions from activation are dropped and show only as NavigationFailed.
        ''' </summary>
        Public Sub Navigate(ByVal sourcePageType As Type, ByVal parameter As Object)
            Dim page As Page = Nothing
            Try
                Dim xamlType = DirectCast(Application.Current, IXamlMetadataProvider).GetXamlType(sourcePageType)
                If xamlType IsNot Nothing Then page = DirectCast(xamlType.ActivateInstance(), Page)
            Catch ex As Exception
            End Try
            If page Is Nothing Then
                RaiseEvent NavigationFailed(Me, New NavigationFailedEventArgs With {.SourcePageType = sourcePageType})
                Return
            End If
            Content = page
            page.OnNavigatedTo(New NavigationEventArgs())
        End Sub

    End Class

    Public Class Page
        Inherits FrameworkElement

        Protected Friend Overridable Sub OnNavigatedTo(ByVal e As NavigationEventArgs)
        End Sub

    End Class

    Public Class GridView

        Public Property ItemsSource As Object

    End Class

End Namespace

Namespace Windows.UI.Xaml.Navigation

    Public Class NavigationEventArgs
    End Class

    Public Class NavigationFailedEventArgs
        Public Property SourcePageType As Type
    End Class

End Namespace
