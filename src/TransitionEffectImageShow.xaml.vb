' Code-behind whose constructor only loads the class's XAML-defined content.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Partial Public Class TransitionEffectImageShow

    ''' <summary>
    ''' InitializeComponent builds the markup's elements before the object is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
