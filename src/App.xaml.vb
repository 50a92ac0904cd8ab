' Sets up the app's startup and lifetime. The constructor starts Application Insights collection
' of device metadata and page views, then loads the XAML-defined resources. On launch, a root
' Frame is created only when the window does not already hold one, is wired to throw on failed
' navigation, and is sent to MainPage only while empty. On suspension, a deferral is taken and
' released at once.
Imports System
Imports System.Runtime.InteropServices.WindowsRuntime
Imports Windows.ApplicationModel
Imports Windows.ApplicationModel.Activation
Imports Windows.Foundation
Imports Windows.Foundation.Collections
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Controls.Primitives
Imports Windows.UI.Xaml.Data
Imports Windows.UI.Xaml.Input
Imports Windows.UI.Xaml.Media
Imports Windows.UI.Xaml.Navigation
Imports Microsoft.ApplicationInsights
Imports Microsoft.ApplicationInsights.DataContracts
Imports Microsoft.ApplicationInsights.Extensibility

''' <summary>
''' 既定の Application クラスに対してアプリケーション固有の動作を補完します。
''' </summary>
Partial NotInheritable Class App
    Inherits Application

    ''' <summary>
    ''' アプリケーション オブジェクトを初期化します。これは、実行される作成したコードの
    ''' 最初の行であり、main() または WinMain() と論理的に等価です。
    ''' </summary>
    Public Sub New()
        ' The Metadata and PageView flags are combined with Or into one collector set, and the
        ' call is made before InitializeComponent.
        Microsoft.ApplicationInsights.WindowsAppInitializer.InitializeAsync(
            Microsoft.ApplicationInsights.WindowsCollectors.Metadata Or
            Microsoft.ApplicationInsights.WindowsCollectors.PageView)
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' エンド ユーザーによってこのアプリケーションがシステムに通常起動されたときに呼び出されます。
    ''' </summary>
    ''' <param name="e">起動の要求とプロセスの詳細を表示します。</param>
    Protected Overrides Sub OnLaunched(e As LaunchActivatedEventArgs)
#If DEBUG Then
        ' デバッグ時には、通常どおり、グラフが GPU と CPU の使用状況を画面の右上に表
        ' 示します。ただし、フレームが完全にオンスクリーン上になり、別のフレームが一定期間
        ' 実行している場合、このグラフのためにメモリが解放されません。
        If System.Diagnostics.Debugger.IsAttached Then
            ' ビジュアル グラフを無効にします。
            DebugSettings.EnableFrameRateCounter = False
        End If
#End If
        ' TryCast yields Nothing when the window has no content or holds something other than a
        ' Frame, which leads into the creation branch.
        Dim rootFrame As Frame = TryCast(Window.Current.Content, Frame)

        ' ウィンドウに既にコンテンツが表示されている場合、アプリケーションの初期化を繰り返さず、
        ' ウィンドウがアクティブであることだけを確認してください
        If rootFrame Is Nothing Then
            ' ナビゲーション コンテキストとして機能するフレームを作成します
            rootFrame = New Frame()

            ' Every failed page load on this frame is routed to OnNavigationFailed, which turns it
            ' into an exception.
            AddHandler rootFrame.NavigationFailed, AddressOf OnNavigationFailed

            If e.PreviousExecutionState = ApplicationExecutionState.Terminated Then
            End If

            ' フレームを現在のウィンドウに配置します

            Window.Current.Content = rootFrame
        End If

        ' This also covers a reused frame that has never navigated, and e.Arguments reaches
        ' MainPage as its navigation parameter.
        If rootFrame.Content Is Nothing Then
            ' ナビゲーション スタックが復元されない場合、最初のページに移動し、
            ' 必要な情報を新しいページに渡します
            rootFrame.Navigate(GetType(MainPage), e.Arguments)
        End If

        ' 現在のウィンドウがアクティブであることを確認します
        Window.Current.Activate()

    End Sub

    ''' <summary>
    ''' 特定のページへの移動が失敗したときに呼ばれます
    ''' </summary>
    ''' <param name="sender">移動に失敗したフレーム</param>
    ''' <param name="e">ナビゲーション エラーの詳細</param>
    Private Sub OnNavigationFailed(sender As Object, e As NavigationFailedEventArgs)
        ' The message uses the page's namespace-qualified type name, taken from SourcePageType.
        Throw New Exception("Failed to load Page " + e.SourcePageType.FullName)
    End Sub

    ''' <summary>
    ''' アプリケーションの実行が中断されたときに呼び出されます。
    ''' </summary>
    ''' <param name="sender">中断の要求元</param>
    ''' <param name="e">中断要求の詳細</param>
    Private Sub OnSuspending(sender As Object, e As SuspendingEventArgs) Handles Me.Suspending
        ' Any state saving on suspension has to run between taking the deferral and calling
        ' Complete. Nothing runs here, so the deferral is released immediately.
        Dim deferral = e.SuspendingOperation.GetDeferral()
        deferral.Complete()
    End Sub

End Class
