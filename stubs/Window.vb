' Stand-in for the Windows Runtime XAML host's Windows.UI.Xaml.Window and FrameworkElement: no
' layout, no drawing; activating the window writes what it shows as plain text.
Imports Windows.UI.Xaml.Controls

Namespace Windows.UI.Xaml

    Public Class Window

        Public Shared ReadOnly Property Current As New Window

        Public Property Content As Object

        ' Writes the page's type in the frame, then one line per item of each named item list.
        Public Sub Activate()
            Dim page = DirectCast(DirectCast(Content, Frame).Content, FrameworkElement)
            Console.WriteLine(page.GetType().FullName)
            For Each list In page.Names.Values.OfType(Of GridView)()
                For Each item In CType(list.ItemsSource, IEnumerable)
                    Console.WriteLine(String.Join(", ", item.GetType().GetProperties().Select(Function(p) p.Name & " = " & p.GetValue(item))))
                Next
            Next
        End Sub

    End Class

    Public Class FrameworkElement

        Friend ReadOnly Names As New Dictionary(Of String, Object)

        Public Function FindName(ByVal name As String) As Object
            Dim element As Object = Nothing
            Names.TryGetValue(name, element)
            Return element
        End Function

    End Class

End Namespace
