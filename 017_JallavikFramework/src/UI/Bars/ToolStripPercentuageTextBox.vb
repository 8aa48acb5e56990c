' Lets a tool strip text box take a set fraction of the horizontal space left over in its row.
' GetPreferredSize begins with the owner's display width. It subtracts the visible overflow button
' and each non-overflow item's width and margin, but only the margin of items implementing the
' springable or percentage interfaces, this box included. The result is multiplied by Percentuage,
' and the height comes from the base preferred size. Any overflow placement, a vertical owner, or
' a Percentuage of zero or less returns the default size instead.
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.Bars
    ''' <summary>
    ''' 
    ''' </summary>
    Public Class ToolStripPercentuageTextBox
        Inherits ToolStripTextBox
        Implements IPercentuageToolStripItem

#Region "Functions and Sub"

        Public Overrides Function GetPreferredSize(constrainingSize As System.Drawing.Size) As System.Drawing.Size

            Dim iPreferredSize As Size

            If Me.IsOnOverflow = True Or Me.Owner.Orientation = Orientation.Vertical Then

                iPreferredSize = MyBase.DefaultSize

            Else

                Dim iWidth As Integer = Me.Owner.DisplayRectangle.Width
                Dim iPercentuage As Single = Me.Percentuage

                If iPercentuage > 0 Then

                    ' Keep the base preferred height; the width is overwritten once the free space
                    ' is known.
                    iPreferredSize = MyBase.GetPreferredSize(constrainingSize)

                    If Me.Owner.OverflowButton.Visible Then
                        iWidth -= Me.Owner.OverflowButton.Width
                        iWidth -= Me.Owner.OverflowButton.Margin.Horizontal
                    End If

                    For Each t As ToolStripItem In Me.Owner.Items

                        ' Only items still laid out in the row reduce the available width.
                        If t.IsOnOverflow = False Then
                            If TypeOf t Is ISpringableToolStripItem Or TypeOf t Is IPercentuageToolStripItem Then
                                ' Proportional and springing items adapt to the remaining space,
                                ' so their current widths are ignored here.
                                iWidth -= t.Margin.Horizontal
                            Else
                                iWidth -= t.Width
                                iWidth -= t.Margin.Horizontal
                            End If
                        End If
                    Next

                    ' For example, 300 free pixels at Percentuage 0.4 give CInt(120.0) = 120
                    ' pixels.
                    iWidth = CInt(iWidth * iPercentuage)

                    iPreferredSize.Width = iWidth
                    Return iPreferredSize
                Else
                    Return MyBase.DefaultSize
                End If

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

        Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal name As [String])
            MyBase.New(name)
        End Sub

        ''' <summary>
        ''' Hidden from IntelliSense, though still callable.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never)> _
        Public Sub New(ByVal c As Control)
            MyBase.New(c)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Fraction of the free row width, where 1 means all of it; stays 0 until set, which leaves
        ''' the box at its default size.
        ''' </summary>
        Private snPercentuage As Single

        Property Percentuage As Single Implements IPercentuageToolStripItem.Percentuage
            Get
                Return snPercentuage
            End Get
            Set(value As Single)
                snPercentuage = value
            End Set
        End Property

#End Region

    End Class
End Namespace
