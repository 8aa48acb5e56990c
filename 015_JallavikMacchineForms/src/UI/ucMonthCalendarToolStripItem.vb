' Hosts a MonthCalendar in a tool strip so that a single date can be picked from a menu or
' toolbar. The calendar's DateSelected is forwarded through OnDateSelected to this item's own
' DateSelected event, whose handlers live in the inherited Events list under the key
' "DateSelected". The host's subscribe and unsubscribe overrides attach and detach the forwarding
' handler.
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Drawing

Namespace UI
Public Class ucMonthCalendarToolStripItem
    Inherits System.Windows.Forms.ToolStripControlHost


    Private calCalendar As MonthCalendar
    Public Sub New()

        ' The hosted control has to be created in the base constructor call, so calCalendar is
        ' read back from Control right after.
        MyBase.New(New MonthCalendar)

        calCalendar = Me.Control
        calCalendar.Name = "calCalendar"
        calCalendar.MaxSelectionCount = 1 'impedisce la selezione multipla

        'per ingrandire il font
        Me.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

    End Sub

    ''' <summary>
    ''' Setting this moves the end of the selected range; with MaxSelectionCount at 1, it is the
    ''' selected date.
    ''' </summary>
    Public Property SelectionEnd As Date
        Get
            Return calCalendar.SelectionEnd
        End Get
        Set(value As Date)
            calCalendar.SelectionEnd = value
        End Set
    End Property

    Protected Overridable Sub OnDateSelected(ByVal drevent As DateRangeEventArgs)
        If Me.Events("DateSelected") IsNot Nothing Then
            RaiseEvent DateSelected(Me, drevent)
        End If
    End Sub

    ''' <summary>
    ''' Handlers are combined into one delegate stored under the string key. The first one is added
    ''' through Events.AddHandler, and later ones are merged or removed with Combine and Remove.
    ''' </summary>
    Public Custom Event DateSelected As EventHandler(Of DateRangeEventArgs)
        AddHandler(ByVal value As EventHandler(Of DateRangeEventArgs))
            Dim e As EventHandler(Of DateRangeEventArgs) = CType(Me.Events("DateSelected"), EventHandler(Of DateRangeEventArgs))
            If e Is Nothing Then
                Me.Events.AddHandler("DateSelected", value)
            Else
                Me.Events("DateSelected") = CType([Delegate].Combine(e, value), EventHandler(Of DateRangeEventArgs))
            End If
        End AddHandler

        RemoveHandler(ByVal value As EventHandler(Of DateRangeEventArgs))
            Dim e As EventHandler(Of DateRangeEventArgs) = CType(Me.Events("DateSelected"), EventHandler(Of DateRangeEventArgs))
            If e Is Nothing Then
                Me.Events.RemoveHandler("DateSelected", value)
            Else
                Me.Events("DateSelected") = CType([Delegate].Remove(e, value), EventHandler(Of DateRangeEventArgs))
            End If
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As DateRangeEventArgs)
            ' Raising the event does nothing when no handler is attached.
            Dim handler As EventHandler(Of DateRangeEventArgs) = CType(Me.Events("DateSelected"), EventHandler(Of DateRangeEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Private Sub calCalendar_DateSelected(sender As Object, e As DateRangeEventArgs)
        Me.OnDateSelected(e)
    End Sub

    ''' <summary>
    ''' Runs when the host attaches its control; only a MonthCalendar gets the forwarding handler.
    ''' </summary>
    Protected Overrides Sub OnSubscribeControlEvents(ByVal control As System.Windows.Forms.Control)
        MyBase.OnSubscribeControlEvents(control)

        If control IsNot Nothing AndAlso TypeOf control Is MonthCalendar Then
            Dim uc As MonthCalendar
            uc = control
            AddHandler uc.DateSelected, AddressOf Me.calCalendar_DateSelected
        End If

    End Sub

    ''' <summary>
    ''' Detaches the same handler, so a replaced calendar stops raising this item's event.
    ''' </summary>
    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal control As System.Windows.Forms.Control)
        MyBase.OnUnsubscribeControlEvents(control)

        If control IsNot Nothing AndAlso TypeOf control Is MonthCalendar Then
            Dim uc As MonthCalendar
            uc = control
            RemoveHandler uc.DateSelected, AddressOf Me.calCalendar_DateSelected
        End If

    End Sub


End Class


End Namespace
