' Sizes a hosted control across the row as a share of the width the other items leave free.
' GetPreferredSize starts from the owner's display rectangle and deducts the overflow button when
' it shows. It then deducts the full width and margin of each in-row item, except springing and
' percentage items, which count only by margin. Multiplying by Percentuage gives the width, while
' the base size keeps the height. Overflowed hosts, hosts in vertical strips and hosts with
' Percentuage not above zero use the default size.
Imports System.Windows.Forms

Namespace Jallavik.Framework.UI.Bars
    ''' <summary>
    ''' 
    ''' </summary>
    Public Class ToolStripPercentuageControlHost
        Inherits ToolStripControlHost
        Implements IPercentuageToolStripItem

#Region "Functions and Sub"

        Public Overrides Function GetPreferredSize(constrainingSize As System.Drawing.Size) As System.Drawing.Size

            Dim iPreferredSize As Size

            If Me.IsOnOverflow = True Or Me.Owner.Orientation = Orientation.Vertical Then

                iPreferredSize = MyBase.DefaultSize

            Else

                Dim iWidth As Integer = Me.Owner.DisplayRectangle.Width
                Dim iPercentuage As Single = Me.Percentuage

                ' A Percentuage of zero or less turns proportional sizing off and returns the
                ' default size.
                If iPercentuage > 0 Then

                    iPreferredSize = MyBase.GetPreferredSize(constrainingSize)

                    ' The overflow button takes row space only while visible.
                    If Me.Owner.OverflowButton.Visible Then
                        iWidth -= Me.Owner.OverflowButton.Width
                        iWidth -= Me.Owner.OverflowButton.Margin.Horizontal
                    End If

                    For Each t As ToolStripItem In Me.Owner.Items

                        If t.IsOnOverflow = False Then

                            ' Counting percentage items by margin alone keeps several of them from
                            ' shrinking one another; 0.3 and 0.7 split the same remainder.
                            If TypeOf t Is ISpringableToolStripItem Or TypeOf t Is IPercentuageToolStripItem Then
                                iWidth -= t.Margin.Horizontal
                            Else
                                iWidth -= t.Width
                                iWidth -= t.Margin.Horizontal
                            End If

                        End If
                    Next

                    ' With 400 pixels left and Percentuage 0.25, CInt(400 * 0.25) gives a width of
                    ' 100.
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

        Public Sub New(ByVal c As Control)
            MyBase.New(c)
        End Sub

        Public Sub New(ByVal c As System.Windows.Forms.Control, ByVal name As String)
            MyBase.New(c, name)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Holds the fraction of free width; 0 by default, so the default size is used until it is
        ''' set.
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
