' Stand-in for the outside AvalonControlsLibrary (served by no package registry): only the
' TimePicker that the client uses, a list of the day's hours in which the user picks one.
Imports System.Windows.Controls

Namespace AC.AvalonControlsLibrary.Controls

    Public Class TimePicker
        Inherits ComboBox

        Public Sub New()
            For hora As Integer = 0 To 23
                Items.Add(hora.ToString("00") & ":00")
            Next
            SelectedIndex = 0
        End Sub

        ''' <summary>
        ''' The picked hour of the day, 0 to 23.
        ''' </summary>
        Public Property SelectedHour As Integer
            Get
                Return Math.Max(SelectedIndex, 0)
            End Get
            Set(ByVal value As Integer)
                SelectedIndex = value
            End Set
        End Property

    End Class

End Namespace
