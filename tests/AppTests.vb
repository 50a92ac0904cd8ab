Imports System.IO
Imports UniversalApp5.UniversalApp5_XamlTypeInfo
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Markup
Imports Xunit

' One class: the host's window and current application are shared, so these tests run in turn.
Public Class AppTests

    ''' <summary>
    ''' Each call runs the app's entry point again, then reads the frame back from the shared
    ''' Window.Current.
    ''' </summary>
    Private Shared Function Launch() As Frame
        Global.UniversalApp5.My.ApplicationDefinition.Main()
        Return DirectCast(Window.Current.Content, Frame)
    End Function

    <Fact>
    Public Sub StartShowsMainPageAndCompletesTheSuspendingDeferral()
        ' Console output is captured so the line the stub Application.Run writes after raising
        ' Suspending can be checked; restoring it in Finally keeps later tests off the captured
        ' writer.
        Dim output As New StringWriter()
        Dim console = System.Console.Out
        System.Console.SetOut(output)
        Try
            Assert.IsType(Of MainPage)(Launch().Content)
        Finally
            System.Console.SetOut(console)
        End Try
        ' EndsWith, because the suspension line is written once launching is done, after any other
        ' output of the launch.
        Assert.EndsWith("Suspended: deferral completed" & Environment.NewLine, output.ToString())
    End Sub

    <Fact>
    Public Sub SecondLaunchKeepsThePageShown()
        Dim page = Launch().Content
        ' A second launch must leave the same page instance in the frame rather than show a new
        ' one.
        Assert.Same(page, Launch().Content)
    End Sub

    <Fact>
    Public Sub GalleryShowsEachPhotoOfTheDataFile()
        Dim page = DirectCast(Launch().Content, MainPage)
        ' The expected sources are the values of each 画像名 element of photo_etc.xml, in file order,
        ' prefixed with the ms-appx Image folder; Assert.Equal compares the two sequences item by
        ' item.
        Dim expected = XElement.Load("photo_etc.xml").Descendants("画像名").Select(Function(n) "ms-appx:///Image/" & n.Value)
        Assert.Equal(expected, DirectCast(page.GridView1.ItemsSource, IEnumerable(Of ImageInfo)).Select(Function(i) i.画像名))
    End Sub

    <Fact>
    Public Sub FailedNavigationThrowsWithThePageTypeName()
        Dim frame = Launch()
        ' ImageInfo has no XAML metadata (see the last test), so the frame raises
        ' NavigationFailed, and this message is expected from whatever handles it.
        Dim ex = Assert.Throws(Of Exception)(Sub() frame.Navigate(GetType(ImageInfo), Nothing))
        Assert.Equal("Failed to load Page UniversalApp5.ImageInfo", ex.Message)
    End Sub

    <Fact>
    Public Sub MetadataCreatesMainPageAndKnowsNoOtherType()
        Dim provider As IXamlMetadataProvider = New App()
        ' Only MainPage is known: its base is reported as a system type over Page, and
        ' ActivateInstance must build a real MainPage, which Frame.Navigate depends on.
        Dim mainPageType = DirectCast(provider.GetXamlType(GetType(MainPage)), XamlUserType)
        Assert.True(mainPageType.IsLocalType)
        Assert.True(mainPageType.IsConstructible)
        Assert.Equal(GetType(Page), Assert.IsType(Of XamlSystemBaseType)(mainPageType.BaseType).UnderlyingType)
        Assert.IsType(Of MainPage)(mainPageType.ActivateInstance())
        Assert.Null(provider.GetXamlType(GetType(ImageInfo)))
    End Sub

End Class
