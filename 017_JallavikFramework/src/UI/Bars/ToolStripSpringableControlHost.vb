' Lets a hosted control stretch to fill the horizontal space its row leaves over. GetPreferredSize
' removes the visible overflow button and every in-row item from the owner's display width. Only
' hosts whose CanSpring is True count by margin alone. Percentage items are charged their full
' current width here, while percentage items charge springing hosts only their margins. The
' remainder is divided by the number of springing items so they share it. Overflowed, vertical or
' non-springing hosts get the default size.
Imports System.Windows.Forms

Namespace Jallavik.Framework.UI.Bars
    ''' <summary>
    ''' 
    ''' </summary>
    Public Class ToolStripSpringableControlHost
        Inherits ToolStripControlHost
        Implements ISpringableToolStripItem

#Region "Functions and Sub"
        ''' <summary>
        ''' Fills the row width left by all other items, split evenly among the items whose
        ''' CanSpring is True. With CanSpring False the host keeps its default size.
        ''' </summary>
        Public Overrides Function GetPreferredSize(constrainingSize As System.Drawing.Size) As System.Drawing.Size

            Dim iPreferredSize As Size

            ' An item that does not size itself keeps the size it was given (Mono's tool strip asks
            ' every item, .NET's only those that AutoSize).
            If Not Me.AutoSize Then Return Me.Size

            ' Each condition alone selects the default size, so one that cannot spring never
            ' stretches.
            If Me.IsOnOverflow = True _
                Or Me.Owner.Orientation = Orientation.Vertical _
                Or Me.CanSpring = False Then

                iPreferredSize = MyBase.DefaultSize

            Else

                Dim iWidth As Integer = Me.Owner.DisplayRectangle.Width
                ' Counts springing items in the row, this host among them when it is not on the
                ' overflow menu.
                Dim iCountSpringItems As Integer = 0

                iPreferredSize = MyBase.GetPreferredSize(constrainingSize)

                If Me.Owner.OverflowButton.Visible Then
                    iWidth -= Me.Owner.OverflowButton.Width
                    iWidth -= Me.Owner.OverflowButton.Margin.Horizontal
                End If

                For Each t As ToolStripItem In Me.Owner.Items

                    If t.IsOnOverflow = False Then
                        If TypeOf t Is ISpringableToolStripItem Then
                            ' Only hosts that currently spring share the leftover space; those
                            ' with CanSpring False are charged their full width and margin like
                            ' fixed items.
                            If DirectCast(t, ISpringableToolStripItem).CanSpring = True Then
                                iCountSpringItems += 1
                                iWidth -= t.Margin.Horizontal
                            Else
                                iWidth -= t.Width
                                iWidth -= t.Margin.Horizontal
                            End If
                        Else
                            iWidth -= t.Width
                            iWidth -= t.Margin.Horizontal
                        End If
                    End If
                Next

                ' Division happens only with two or more springing items; with one, it takes the
                ' whole remainder. For example, 600 wide, a 16-pixel overflow button, one 80-pixel
                ' label with margin 2 and two springing hosts with margin 2 each give (600 - 16 -
                ' 82 - 4) / 2 = 249.
                If iCountSpringItems > 1 Then
                    ' The / operator divides as Double, and CInt rounds the quotient to the
                    ' nearest integer.
                    iWidth = CInt(iWidth / iCountSpringItems)
                End If

                iPreferredSize.Width = iWidth

                Return iPreferredSize

            End If

            Return iPreferredSize

        End Function

        Protected Overrides Sub OnSubscribeControlEvents(control As System.Windows.Forms.Control)
            MyBase.OnSubscribeControlEvents(control)
        End Sub

        Protected Overrides Sub OnUnsubscribeControlEvents(control As System.Windows.Forms.Control)
            MyBase.OnUnsubscribeControlEvents(control)
        End Sub

#End Region

#Region "Constructors"

        Public Sub New(ByVal c As Control)
            MyBase.New(c)
        End Sub

        Public Sub New(ByVal c As System.Windows.Forms.Control, ByVal name As String)
            MyBase.New(c, name)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' False by default, so a new host keeps its default size until CanSpring is set to True.
        ''' </summary>
        Private boCanSpring As Boolean

        Public Property CanSpring As Boolean Implements ISpringableToolStripItem.CanSpring
            Get
                Return boCanSpring
            End Get
            Set(value As Boolean)
                boCanSpring = value
            End Set
        End Property

#End Region

    End Class
End Namespace
