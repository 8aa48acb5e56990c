' Hosts a MonthCalendar in a tool strip, limited to one selected day, and re-exposes its
' DateSelected event. The base host calls the subscribe and unsubscribe overrides, which hook the
' calendar's event to a private handler. That handler goes through OnDateSelected to a custom
' event whose delegates are kept in the inherited Events list under the key "DateSelected".
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace UI.Bars
Public Class ucMonthCalendarToolStripItem
    Inherits ToolStripControlHost

    Private calCalendar As MonthCalendar

    <Browsable(False), Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectionEnd As DateTime
        Get
            Return calCalendar.SelectionEnd
        End Get
        Set(value As DateTime)
            ' DateTime.MinValue is ignored, so an unset date leaves the current selection as it
            ' is.
            If (value <> DateTime.MinValue) Then calCalendar.SelectionEnd = value
        End Set
    End Property

    Protected Overridable Sub OnDateSelected(ByVal drevent As DateRangeEventArgs)
        If Me.Events.Item("DateSelected") IsNot Nothing Then
            RaiseEvent DateSelected(Me, drevent)
        End If
    End Sub

    Public Custom Event DateSelected As EventHandler(Of DateRangeEventArgs)
        AddHandler(value As EventHandler(Of DateRangeEventArgs))
            ' The first handler is registered through Events.AddHandler; later ones are combined
            ' with the stored delegate under the same key.
            Dim handlers As EventHandler(Of DateRangeEventArgs) = CType(Me.Events.Item("DateSelected"), EventHandler(Of DateRangeEventArgs))
            If handlers Is Nothing Then
                Me.Events.AddHandler("DateSelected", value)
            Else
                Me.Events.Item("DateSelected") = CType([Delegate].Combine(handlers, value), EventHandler(Of DateRangeEventArgs))
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of DateRangeEventArgs))
            Dim handlers As EventHandler(Of DateRangeEventArgs) = CType(Me.Events.Item("DateSelected"), EventHandler(Of DateRangeEventArgs))
            If handlers Is Nothing Then
                Me.Events.RemoveHandler("DateSelected", value)
            Else
                ' Delegate.Remove yields Nothing once the last handler is gone, so the raise path
                ' then finds no handlers.
                Me.Events.Item("DateSelected") = CType([Delegate].Remove(handlers, value), EventHandler(Of DateRangeEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As DateRangeEventArgs)
            Dim handlers As EventHandler(Of DateRangeEventArgs) = CType(Me.Events.Item("DateSelected"), EventHandler(Of DateRangeEventArgs))
            If handlers IsNot Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub calCalendar_DateSelected(sender As Object, e As DateRangeEventArgs)
        ' Passes the calendar's arguments on unchanged, but the sender seen by subscribers becomes
        ' this item.
        OnDateSelected(e)
    End Sub

    Protected Overrides Sub OnSubscribeControlEvents(control As Control)
        MyBase.OnSubscribeControlEvents(control)
        ' The type check skips any hosted control that is not a MonthCalendar.
        If control IsNot Nothing AndAlso TypeOf control Is MonthCalendar Then
            AddHandler DirectCast(control, MonthCalendar).DateSelected, AddressOf Me.calCalendar_DateSelected
        End If
    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(control As Control)
        MyBase.OnUnsubscribeControlEvents(control)
        If control IsNot Nothing AndAlso TypeOf control Is MonthCalendar Then
            RemoveHandler DirectCast(control, MonthCalendar).DateSelected, AddressOf Me.calCalendar_DateSelected
        End If
    End Sub

    Public Sub New()
        MyBase.New(New MonthCalendar)
        calCalendar = DirectCast(Control, MonthCalendar)
        calCalendar.Name = "calCalendar"
        ' With a limit of 1, SelectionStart and SelectionEnd always fall on the same day.
        calCalendar.MaxSelectionCount = 1
        Font = System.Drawing.SystemFonts.MessageBoxFont
    End Sub

End Class
End Namespace
