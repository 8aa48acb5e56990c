Imports System.IO

Namespace Jallavik.Framework.UI
Public Class ucDBImageBox
    Private m_ImagePath As String   'backing field for ImagePath property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Protected Overrides Sub OnPaint(pe As PaintEventArgs)

        MyBase.OnPaint(pe)
    End Sub

    '****************************************************************************
    'Public property: ImagePath
    'Return: String
    'Arg:    None
    'This is the string whose value is used as the image's location on disc.
    '****************************************************************************
    Public Property ImagePath As String
        Get
            Return m_ImagePath
        End Get
        Set(Value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so switching
            ' between them does nothing. Setting the same path again does not reload it; call
            ' UpdateImage for that.
            If Value <> m_ImagePath Then
                m_ImagePath = Value
                ' A missing file clears the image without a message. Only a file that exists but
                ' cannot be read shows one.
                If File.Exists(Value) Then
                    '
                    ' Update the image, now the path has changed
                    '
                    UpdateImage()
                Else
                    '
                    ' Make sure there are no old images cluttering up the place
                    '
                    Image = Nothing 'Clear any old images
                End If
            End If
        End Set
    End Property
    '****************************************************************************
    'Public method: UpdateImage
    'Return: None
    'Arg:    None
    'DBImageBox will attempt to read an Image file from disc based on the
    'current value of ImagePath.
    'If the file is not there or cannot be read, it has a tantrum.
    '****************************************************************************
    Public Sub UpdateImage()
        Try
            ' Image.FromFile keeps the file open for as long as the image exists.
            Image = Image.FromFile(ImagePath)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Image = Nothing
        End Try
    End Sub

End Class
End Namespace
