Imports System.Xml.Linq
Imports System.Windows
Imports System.Windows.Ink
Imports System.Windows.Input
Imports System.Windows.Media
Imports Leap

Partial Class MainWindow
    Private Declare Function SetCursorPos Lib "user32" (ByVal x As Integer, ByVal y As Integer) As Boolean

    ''' <summary>
    ''' Aliased to the Win32 mouse_event export; a left click sends LEFTDOWN, then LEFTUP.
    ''' </summary>
    Private Declare Function apimouse_event Lib "user32" Alias "mouse_event" (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As Integer) As Boolean

    Private Const MOUSEEVENTF_LEFTDOWN As Integer = &H2

    Private Const MOUSEEVENTF_LEFTUP As Integer = &H4

    Private leap As Controller = New Controller()
    Private touchIndicator As DrawingAttributes = New DrawingAttributes()
    Private touchPoint As StylusPoint
    Private xmldoc As XElement
    ''' <summary>
    ''' Scaled tip position of the last pointable drawn in the current frame; the cursor move below
    ''' uses whatever is left here after the loop.
    ''' </summary>
    Private tx, ty As Double
    Private x, y As Integer
    Private Index As Integer
    ''' <summary>
    ''' Fixed pixel sizes, not read from the window or the screen.
    ''' </summary>
    Private windowWidth As Double = 1920
    Private windowHeight As Double = 1080
    ''' <summary>
    ''' Finger count from the previous frame, so a click fires only when one finger becomes two, not
    ''' on every frame two fingers stay up.
    ''' </summary>
    Private FingersCount As Integer

    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' Update then runs once per rendered frame, so its work must stay short.
        AddHandler CompositionTarget.Rendering, AddressOf Update
        touchIndicator.Width = 20
        touchIndicator.Height = 20
        touchIndicator.StylusTip = StylusTip.Ellipse
    End Sub

    Private Sub Update(sender As Object, e As EventArgs)
        ' Only the tips of the current frame stay drawn.
        paintCanvas.Strokes.Clear()
        Dim frame = leap.Frame()
        For Each pointable In frame.Pointables
            ' Normalized coordinates run 0 to 1, so x 0.5 gives 960 and y 0.25 gives 1080 - 270 =
            ' 810, since screen y grows downward.
            Dim position = frame.InteractionBox.NormalizePoint(pointable.TipPosition)
            tx = position.x * windowWidth
            ty = windowHeight - position.y * windowHeight
            touchPoint = New StylusPoint(tx, ty)
            paintCanvas.Strokes.Add(New Stroke(New StylusPointCollection({touchPoint}), touchIndicator))
        Next
        If frame.Fingers.Count = 1 Then
            x = CInt(tx)
            y = CInt(ty)
            SetCursorPos(x, y)
        ElseIf frame.Fingers.Count = 2 AndAlso FingersCount = 1 Then
            ' With zero offsets and no absolute flag, the click lands wherever the cursor already
            ' is.
            apimouse_event(MOUSEEVENTF_LEFTDOWN, 0, 0, 0, 0)
            apimouse_event(MOUSEEVENTF_LEFTUP, 0, 0, 0, 0)
        End If
        ' Stored after the check above, so the next frame compares against this one.
        FingersCount = frame.Fingers.Count
    End Sub
End Class
