' Sizes a tool strip combo box across the row as a fraction of the free width, not from its
' content. GetPreferredSize starts from the owner's display width and takes away the visible
' overflow button and every fixed item in the row. Springing and percentage items give up only
' their margins, so they share what is left. The remainder is scaled by Percentuage. On the
' overflow menu, in a vertical strip, or with Percentuage at zero or below, the item keeps its
' default size.
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.Bars
    ''' <summary>
    ''' 
    ''' </summary>
    Public Class ToolStripPercentuageComboBox
        Inherits ToolStripComboBox
        Implements IPercentuageToolStripItem

#Region "Functions and Sub"

        Public Overrides Function GetPreferredSize(constrainingSize As System.Drawing.Size) As System.Drawing.Size

            Dim iPreferredSize As Size

            If Me.IsOnOverflow = True _
                Or Me.Owner.Orientation = Orientation.Vertical Then

                iPreferredSize = MyBase.DefaultSize

            Else

                Dim iWidth As Integer = Me.Owner.DisplayRectangle.Width
                Dim iPercentuage As Single = Me.Percentuage

                If iPercentuage > 0 Then

                    ' The base preferred size supplies the height; only its width is replaced
                    ' below.
                    iPreferredSize = MyBase.GetPreferredSize(constrainingSize)

                    If Me.Owner.OverflowButton.Visible Then
                        iWidth -= Me.Owner.OverflowButton.Width
                        iWidth -= Me.Owner.OverflowButton.Margin.Horizontal
                    End If

                    For Each t As ToolStripItem In Me.Owner.Items

                        ' Items moved to the overflow menu take no room in the row, so they are
                        ' skipped.
                        If t.IsOnOverflow = False Then

                            If TypeOf t Is ISpringableToolStripItem _
                                    Or TypeOf t Is IPercentuageToolStripItem Then

                                ' This combo box lands here too, so only its own margin is removed
                                ' and not its current width.
                                iWidth -= t.Margin.Horizontal
                            Else
                                iWidth -= t.Width
                                iWidth -= t.Margin.Horizontal
                            End If
                        End If
                    Next

                    ' Percentuage is a fraction, not a whole percent: 500 pixels wide, one
                    ' 60-pixel button with margin 2, this item's margin 2, and 0.5 gives (500 - 62
                    ' - 2) * 0.5 = 218.
                    iWidth = CInt(iWidth * iPercentuage)
                    iPreferredSize.Width = iWidth

                    Return iPreferredSize

                Else
                    Return MyBase.DefaultSize
                End If

            End If

            ' Reached only from the overflow or vertical branch, which set the default size.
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

        Public Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Sub New(ByVal c As Control)
            MyBase.New(c)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Zero until set, so a new combo box keeps its default size; the setter only stores the
        ''' value, which is read the next time a preferred size is asked for.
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
