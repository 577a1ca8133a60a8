' Loads Photo.xml when the control loads, turns each 画像名 element into an ImageInfo item, and binds
' those items to ListBox1. On each selection change it switches ImageShowArea's visual state to
' play a transition, then shows the chosen image from Images. The selection handler depends on
' xmldoc from the load handler and on the list keeping element order.
Imports System.Xml.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Public Class TransitionEffectListBox

    '全データを格納するxmlデータ
    Dim xmldoc As XElement

    Private Sub TransitionEffectListBox_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

        xmldoc = XElement.Load("Photo.xml")

        '画像名タグのみを取得
        Dim photoElements = From e_photo In xmldoc.Descendants("画像名")
                            Select e_photo

        Dim photoSource = New List(Of ImageInfo)
        Dim photoNameStr As String

        '取得した値でListBoxに表示するコレクションを作成する
        For Each item As XElement In photoElements
            ' Drops the last four characters for the title, e.g. "cat.jpg" gives length 7 − 4 = 3,
            ' so the title is "cat".
            Dim pLength As Integer = Len(item.Value) - 4
            photoNameStr = Left(item.Value, pLength)
            photoSource.Add(
            New ImageInfo With
            {
                .画像名 = "Images/" + item.Value,
                .タイトル = photoNameStr
            })
        Next
        ListBox1.ItemsSource = photoSource
    End Sub

    Private Sub ListBox1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ListBox1.SelectionChanged

        '一旦画像を非表示するためにトランジションさせる
        If ImageShowArea.VisualStateGroup.CurrentState IsNot Nothing AndAlso ImageShowArea.VisualStateGroup.CurrentState.Name = "SlideIn2" Then
            VisualStateManager.GoToState(ImageShowArea, "SlideIn", True)
        Else
            VisualStateManager.GoToState(ImageShowArea, "SlideIn2", True)
        End If

        ' SelectedIndex indexes the elements directly, which works because photoSource was built
        ' in the same element order.
        Dim imagename As String = xmldoc.Descendants("画像名")(ListBox1.SelectedIndex).Value
        ImageShowArea.Image1.Source = New BitmapImage(New Uri("Images/" + imagename, UriKind.Relative))
    End Sub

End Class
