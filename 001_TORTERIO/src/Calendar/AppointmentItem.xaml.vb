' Marks the clicked appointment as selected on mouse-up and, when a calendar is attached, passes
' it to that calendar's UpdateSelection.
Imports System.Windows.Controls

Namespace Calendar
Partial Public Class AppointmentItem
    Inherits UserControl

    Friend Property Calendar As Calendar

    Private Sub AppointmentItem_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles Me.MouseUp
        If TypeOf DataContext Is Appointment Then
            CType(DataContext, Appointment).IsSelected = True
            ' With no calendar attached, the appointment still becomes selected but nothing else
            ' is told.
            If Calendar IsNot Nothing Then
                Calendar.UpdateSelection(Nothing, CType(DataContext, Appointment))
            End If
        End If
    End Sub
End Class
End Namespace
