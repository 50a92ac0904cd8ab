' Fills GridView1 with images listed in an XML file each time the page is shown. Each entry's name
' becomes an app-package image path stored in an ImageInfo item.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.Linq
Imports Windows.Foundation
Imports Windows.Foundation.Collections
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Controls.Primitives
Imports Windows.UI.Xaml.Data
Imports Windows.UI.Xaml.Input
Imports Windows.UI.Xaml.Media
Imports Windows.UI.Xaml.Navigation

Public Class ImageInfo
    Public Property 画像名 As String
End Class

''' <summary>
''' それ自体で使用できる空白ページまたはフレーム内に移動できる空白ページ。
''' </summary>
Public NotInheritable Class MainPage
    Inherits Page

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnNavigatedTo(e As NavigationEventArgs)

        ' A missing or malformed file makes Load throw, and the grid then gets no items.
        Dim doc = XElement.Load("photo_etc.xml")
        Dim list = New List(Of ImageInfo)()
        ' Descendants matches 情報 elements at any depth, not just direct children.
        For Each imageData As XElement In doc.Descendants("情報")

            list.Add(New ImageInfo With {.画像名 = "ms-appx:///Image/" + imageData.Element("画像名").Value})
        Next
        Me.GridView1.ItemsSource = list

        MyBase.OnNavigatedTo(e)

    End Sub
End Class
