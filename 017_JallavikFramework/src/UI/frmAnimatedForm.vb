' Displays a list of images as animation frames on a borderless, always-on-top form, drawn through
' an AlphaFormTransformer skin, and can move that form by a fixed step. The constructor stores the
' frames, sizes the form to the first frame and docks the transformer over the whole client area.
' Load then calls TransformForm. Callers animate the form by calling NextFrame and Walk
' repeatedly.
Imports Jallavik.Framework.UI.AlphaForm

Namespace Jallavik.Framework.UI
Partial Public Class frmAnimatedForm
    'Private & Public Members
    Private boNeedClose As Boolean = False
    Private lsFrames As IList(Of Image)
    Private iCurrentFrame As Integer = 0
    Private ptSpeedIncrement As Point
    'Public Properties
    Public ReadOnly Property Frames() As IList(Of Image)
        Get
            Return lsFrames
        End Get
    End Property
    Public Property CurrentFrame() As Integer
        Get
            Return iCurrentFrame
        End Get
        Protected Set(value As Integer)
            iCurrentFrame = value
        End Set
    End Property


    Public Property SpeedIncrement() As Point
        Get
            Return ptSpeedIncrement
        End Get
        Set(value As Point)
            ptSpeedIncrement = value
        End Set
    End Property


    'Public Functions
    Public Sub Walk()
        ' Each call shifts the form once by SpeedIncrement; for example, location (100,50) with
        ' step (3,-2) becomes (103,48), and the default step (0,0) leaves it in place.
        Dim iNewLocation As New Point(Me.Location.X + Me.SpeedIncrement.X, Me.Location.Y + Me.SpeedIncrement.Y)
        Me.Location = iNewLocation
    End Sub

    Public Sub NextFrame()

        ' The index wraps to 0 once it reaches Count, so three frames play as 1,2,0,1… and the
        ' first call shows frame 1, because frame 0 is already the background.
        Me.CurrentFrame += 1
        If Me.iCurrentFrame >= Me.lsFrames.Count Then
            Me.iCurrentFrame = 0
        End If

        Dim bmpNextFrame As Bitmap = Me.Frames.Item(Me.CurrentFrame)


        Me.alphaFT.UpdateSkin(bmpNextFrame, Nothing, 255)
    End Sub

    Private Sub frmAnimatedForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.alphaFT.TransformForm(255)
    End Sub

    Public Sub New(newframes As IList(Of Image))
        lsFrames = newframes
        ptSpeedIncrement = New Point(0, 0)
        Me.components = New System.ComponentModel.Container()
        Me.alphaFT = New AlphaFormTransformer()
        Me.SuspendLayout()
        ' With no frames, all setup is skipped, so the transformer is never added to Controls and
        ' the form keeps its default size.
        If Me.Frames IsNot Nothing AndAlso Me.Frames.Count > 0 Then
            Me.alphaFT.SuspendLayout()
            Me.alphaFT.BackgroundImage = Me.lsFrames(0)
            Me.alphaFT.Dock = System.Windows.Forms.DockStyle.Fill
            Me.alphaFT.DragSleep = 30UI
            Me.alphaFT.Location = New System.Drawing.Point(0, 0)
            Me.alphaFT.Name = "alphaFT"
            Me.alphaFT.TabIndex = 0
            Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
            Me.BackColor = System.Drawing.SystemColors.ButtonFace
            ' The size comes only from the first frame, and NextFrame never resizes the form.
            Me.ClientSize = Me.Frames.Item(0).Size
            Me.Controls.Add(Me.alphaFT)
            Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.Name = "frmAnimatedForm"
            Me.ShowInTaskbar = False
            ' Manual placement keeps the Location the caller sets, which Walk then moves from.
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.Text = String.Empty
            Me.TopMost = True
            Me.alphaFT.ResumeLayout(False)
        End If
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
