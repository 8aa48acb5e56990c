' A component that looks after the MDI client area of a form (008's main window keeps one, sets its
' BorderStyle, Image and ParentForm).
Imports System.ComponentModel

Namespace Jallavik.Framework.UI

    ''' <summary>
    ''' Gives the MDI client area (the background of an MDI parent form) a border style and a
    ''' picture, drawn centred on the client's back colour.
    ''' </summary>
    Public Class MdiClientController
        Inherits Component

        Private frmParent As Form
        Private cClient As MdiClient
        Private enBorderStyle As BorderStyle = BorderStyle.Fixed3D
        Private imgImage As Image

        ''' <summary>The MDI parent form whose client area this looks after.</summary>
        Public Property ParentForm As Form
            Get
                Return frmParent
            End Get
            Set(value As Form)
                If cClient IsNot Nothing Then
                    RemoveHandler cClient.Paint, AddressOf client_Paint
                    RemoveHandler cClient.Resize, AddressOf client_Resize
                End If
                frmParent = value
                cClient = If(value Is Nothing, Nothing, value.Controls.OfType(Of MdiClient)().FirstOrDefault())
                If cClient IsNot Nothing Then
                    AddHandler cClient.Paint, AddressOf client_Paint
                    AddHandler cClient.Resize, AddressOf client_Resize
                    proApply()
                End If
            End Set
        End Property

        ''' <summary>The MDI client control of ParentForm (Nothing until a form with IsMdiContainer is set).</summary>
        Public ReadOnly Property MdiClient As MdiClient
            Get
                Return cClient
            End Get
        End Property

        Public Property BorderStyle As BorderStyle
            Get
                Return enBorderStyle
            End Get
            Set(value As BorderStyle)
                enBorderStyle = value
                proApply()
            End Set
        End Property

        ''' <summary>The picture shown in the middle of the client area (Nothing: none).</summary>
        Public Property Image As Image
            Get
                Return imgImage
            End Get
            Set(value As Image)
                imgImage = value
                If cClient IsNot Nothing Then cClient.Invalidate()
            End Set
        End Property

        ''' <summary>The border: Fixed3D is the client's own sunken edge; None and FixedSingle drop it.</summary>
        Private Sub proApply()
            If cClient Is Nothing OrElse Not cClient.IsHandleCreated Then Return
            Try
                Dim iExStyle As Integer = GetWindowLong(cClient.Handle, GWL_EXSTYLE)
                If enBorderStyle = BorderStyle.Fixed3D Then
                    iExStyle = iExStyle Or WS_EX_CLIENTEDGE
                Else
                    iExStyle = iExStyle And Not WS_EX_CLIENTEDGE
                End If
                SetWindowLong(cClient.Handle, GWL_EXSTYLE, iExStyle)
            Catch ex As EntryPointNotFoundException
                ' No Windows window styles here (Mono): the client keeps its own edge.
            Catch ex As DllNotFoundException
            End Try
            cClient.Invalidate()
        End Sub

        Private Sub client_Resize(sender As Object, e As EventArgs)
            cClient.Invalidate()
        End Sub

        Private Sub client_Paint(sender As Object, e As PaintEventArgs)
            If imgImage Is Nothing Then Return
            Dim rc As Rectangle = cClient.ClientRectangle
            e.Graphics.DrawImage(imgImage, rc.Left + (rc.Width - imgImage.Width) \ 2, rc.Top + (rc.Height - imgImage.Height) \ 2, imgImage.Width, imgImage.Height)
        End Sub

        Private Const GWL_EXSTYLE As Integer = -20
        Private Const WS_EX_CLIENTEDGE As Integer = &H200

        <Runtime.InteropServices.DllImport("user32.dll")>
        Private Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
        End Function

        <Runtime.InteropServices.DllImport("user32.dll")>
        Private Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then ParentForm = Nothing
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
