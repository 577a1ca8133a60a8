''' <summary>
''' One list entry: an image path and its displayed title.
''' </summary>
Public Class ImageInfo

    ''' <summary>
    ''' 画像名
    ''' </summary>
    Public Property 画像名 As String

    ''' <summary>
    ''' タイトル
    ''' </summary>
    Public Property タイトル As String
End Class
