' Stand-in for the outside Calendari control library (served by no package registry): a month
' calendar with only the members that the client uses.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media

Namespace Calendari

    Public Class Appointment
        Public Property AppointmentID As Integer
        Public Property StartTime As Nullable(Of DateTime)
        Public Property EndTime As Nullable(Of DateTime)
        Public Property Subject As String
    End Class

    Public Class NewAppointmentEventArgs
        Inherits EventArgs
        ''' <summary>The day of the box that was clicked.</summary>
        Public Property StartDate As Nullable(Of DateTime)
    End Class

    Public Class MonthChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Shows the month of DisplayStartDate as a grid of days, Monday first, each day listing the
    ''' Subject of each of MonthAppointments that starts on it; the buttons beside the title go to the
    ''' month before and after.
    ''' </summary>
    Public Class MonthView
        Inherits UserControl

        Public Event AppointmentDblClicked(ByVal Appointment_Id As Integer)
        Public Event DayBoxDoubleClicked(ByVal e As NewAppointmentEventArgs)
        Public Event DayBoxRightButtonUp(ByVal e As NewAppointmentEventArgs)
        Public Event DisplayMonthChanged(ByVal e As MonthChangedEventArgs)

        Private inici As New DateTime(Today.Year, Today.Month, 1)
        Private cites As New List(Of Appointment)
        Private ReadOnly titol As New TextBlock With {.HorizontalAlignment = HorizontalAlignment.Center, .FontWeight = FontWeights.Bold}
        Private ReadOnly dies As New UniformGrid With {.Columns = 7}

        Public Sub New()
            Dim anterior As New Button With {.Content = "<", .Width = 30}
            Dim seguent As New Button With {.Content = ">", .Width = 30}
            AddHandler anterior.Click, Sub() CanviaMes(-1)
            AddHandler seguent.Click, Sub() CanviaMes(1)
            Dim capcalera As New DockPanel
            DockPanel.SetDock(anterior, Dock.Left)
            DockPanel.SetDock(seguent, Dock.Right)
            capcalera.Children.Add(anterior)
            capcalera.Children.Add(seguent)
            capcalera.Children.Add(titol)
            Dim tot As New DockPanel
            DockPanel.SetDock(capcalera, Dock.Top)
            tot.Children.Add(capcalera)
            tot.Children.Add(dies)
            Content = tot
            Mostra()
        End Sub

        ''' <summary>
        ''' Any day of the month to show; the view keeps the first of that month.
        ''' </summary>
        Public Property DisplayStartDate As DateTime
            Get
                Return inici
            End Get
            Set(ByVal value As DateTime)
                inici = New DateTime(value.Year, value.Month, 1)
                Mostra()
            End Set
        End Property

        Public Property MonthAppointments As List(Of Appointment)
            Get
                Return cites
            End Get
            Set(ByVal value As List(Of Appointment))
                cites = If(value, New List(Of Appointment))
                Mostra()
            End Set
        End Property

        Private Sub CanviaMes(ByVal mesos As Integer)
            DisplayStartDate = inici.AddMonths(mesos)
            RaiseEvent DisplayMonthChanged(New MonthChangedEventArgs)
        End Sub

        Private Sub Mostra()
            titol.Text = inici.ToString("MMMM yyyy")
            dies.Children.Clear()
            ' Blank boxes before the first, so that each column is one day of the week.
            For i As Integer = 1 To (CInt(inici.DayOfWeek) + 6) Mod 7
                dies.Children.Add(New Border)
            Next
            For d As Integer = 0 To DateTime.DaysInMonth(inici.Year, inici.Month) - 1
                dies.Children.Add(CaixaDia(inici.AddDays(d)))
            Next
        End Sub

        Private Function CaixaDia(ByVal dia As DateTime) As Border
            Dim llista As New StackPanel
            llista.Children.Add(New TextBlock With {.Text = dia.Day.ToString(), .FontWeight = FontWeights.Bold})
            For Each cita As Appointment In cites
                If cita.StartTime.HasValue AndAlso cita.StartTime.Value.Date = dia.Date Then
                    Dim id As Integer = cita.AppointmentID
                    Dim linia As New TextBlock With {.Text = cita.Subject, .TextTrimming = TextTrimming.CharacterEllipsis, .Background = Brushes.LightSteelBlue}
                    AddHandler linia.MouseLeftButtonDown, Sub(s As Object, e As MouseButtonEventArgs)
                                                              If e.ClickCount = 2 Then
                                                                  e.Handled = True
                                                                  RaiseEvent AppointmentDblClicked(id)
                                                              End If
                                                          End Sub
                    llista.Children.Add(linia)
                End If
            Next
            Dim caixa As New Border With {.BorderBrush = Brushes.Gray, .BorderThickness = New Thickness(0.5), .Background = Brushes.White, .Child = llista}
            AddHandler caixa.MouseLeftButtonDown, Sub(s As Object, e As MouseButtonEventArgs)
                                                      If e.ClickCount = 2 Then
                                                          RaiseEvent DayBoxDoubleClicked(New NewAppointmentEventArgs With {.StartDate = dia})
                                                      End If
                                                  End Sub
            AddHandler caixa.MouseRightButtonUp, Sub() RaiseEvent DayBoxRightButtonUp(New NewAppointmentEventArgs With {.StartDate = dia})
            Return caixa
        End Function

    End Class

End Namespace
