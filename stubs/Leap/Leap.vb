' Stand-in for the Leap Motion SDK (namespace Leap) and its device, neither of which can be had
' here. It holds only the members MainWindow calls. With no device connected, Controller.Frame()
' gives a frame with no pointables and no fingers. A machine with the device references the real
' SDK's assembly in place of this project.
Namespace Leap

    Public Class Controller
        Public Function Frame() As Frame
            Return New Frame()
        End Function
    End Class

    Public Class Frame
        Public ReadOnly Property Pointables As New List(Of Pointable)
        Public ReadOnly Property Fingers As New List(Of Finger)
        Public ReadOnly Property InteractionBox As New InteractionBox()
    End Class

    Public Class Pointable
        Public Property TipPosition As New Vector()
    End Class

    Public Class Finger
        Inherits Pointable
    End Class

    Public Class InteractionBox
        Public Center As New Vector()
        Public Width, Height, Depth As Single

        ''' <summary>
        ''' Where a point stands in the box, each axis from 0 to 1, clamped to the box.
        ''' </summary>
        Public Function NormalizePoint(position As Vector) As Vector
            Return New Vector With {
                .x = Clamp((position.x - Center.x) / Width),
                .y = Clamp((position.y - Center.y) / Height),
                .z = Clamp((position.z - Center.z) / Depth)
            }
        End Function

        Private Shared Function Clamp(offset As Single) As Single
            Return Math.Min(Math.Max(offset + 0.5F, 0), 1)
        End Function
    End Class

    Public Class Vector
        Public x, y, z As Single
    End Class

End Namespace
