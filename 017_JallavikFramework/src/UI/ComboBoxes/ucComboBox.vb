' A combo box that shows an image beside each item, used by ucLocalListComboBox,
' ucAutorizzazioni and clVerySimpleBinder.
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.ComboBoxes

    ''' <summary>An item of ucComboBox: text, image index in the combo's ImageList, indent and key.</summary>
    Public Class ImageComboBoxItem
        Public Sub New()
            Me.New(-1, String.Empty, 0)
        End Sub

        Public Sub New(ByVal imageIndex As Integer, ByVal text As String, ByVal indent As Integer)
            Me.ImageIndex = imageIndex
            Me.Text = text
            Me.Indent = indent
        End Sub

        ''' <summary>An item of text and image, not indented (015's filter lists).</summary>
        Public Sub New(ByVal text As String, ByVal imageIndex As Integer)
            Me.New(imageIndex, text, 0)
        End Sub

        Public Property ImageIndex As Integer
        Public Property Text As String
        Public Property Indent As Integer
        Public Property Key As Object
        ''' <summary>Another name of Key, which 005's collection lists use for the value of the item.</summary>
        Public Property Item As Object
            Get
                Return Key
            End Get
            Set(value As Object)
                Key = value
            End Set
        End Property
        Public Property Tag As Object

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>
    ''' Owner-drawn combo box with images: an ImageComboBoxItem shows its ImageIndex; a bound item
    ''' shows the index read from its DisplayIconMember.
    ''' </summary>
    Public Class ucComboBox
        Inherits ComboBox

        Public Sub New()
            Me.DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        <DefaultValue(GetType(ImageList), Nothing)>
        Public Property ImageList As ImageList

        ''' <summary>The flags the locale lists show (Nothing: the icon manager's locale library).</summary>
        <DefaultValue(GetType(ImageList), Nothing)>
        Public Property LocaleImageList As ImageList

        ''' <summary>Pixels each indent level moves an item to the right.</summary>
        <DefaultValue(0)>
        Public Property Indent As Integer

        ''' <summary>Member of a bound item that holds its image index.</summary>
        <DefaultValue("")>
        Public Property DisplayIconMember As String = String.Empty

        ''' <summary>Member of a bound item that holds its locale (e.g. it-IT): the item shows that flag after its image.</summary>
        <DefaultValue("")>
        Public Property LocaleColumnName As String = String.Empty

        ''' <summary>Whose locale names LocaleColumnName holds (015 sets "BaseApp": the program's locales).</summary>
        <DefaultValue("")>
        Public Property LocaleCompatibility As String = String.Empty

        ''' <summary>True: the images are the icon manager's 16-pixel library (bound items name an index of it).</summary>
        Public Sub SetIconLibrary(ByVal boUseLibrary As Boolean)
            Me.ImageList = If(boUseLibrary, Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size16x16), Nothing)
        End Sub

        Private Function priLocaleImage(ByVal item As Object) As Image
            If String.IsNullOrEmpty(LocaleColumnName) OrElse item Is Nothing Then Return Nothing
            Dim il As ImageList = If(LocaleImageList, Jallavik.Framework.UI.Icons.absIconManager.Current.LibraryLocale(Jallavik.Framework.UI.Icons.enIconSize.Size16x16))
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(LocaleColumnName, True)
            If il Is Nothing OrElse pd Is Nothing Then Return Nothing
            Dim v As Object = pd.GetValue(item)
            If v Is Nothing OrElse IsDBNull(v) OrElse Not il.Images.ContainsKey(v.ToString()) Then Return Nothing
            Return il.Images(v.ToString())
        End Function

        ''' <summary>Empties the list and the selection.</summary>
        Public Sub ComboBoxClear()
            Me.SelectedIndex = -1
            Me.Items.Clear()
        End Sub

        ''' <summary>The ImageComboBoxItem at the index, or Nothing.</summary>
        Public Function ComboBoxGetElement(ByVal index As Integer) As ImageComboBoxItem
            If index < 0 OrElse index >= Me.Items.Count Then Return Nothing
            Return TryCast(Me.Items(index), ImageComboBoxItem)
        End Function

        Private Function priImageIndex(ByVal item As Object) As Integer
            Dim ici As ImageComboBoxItem = TryCast(item, ImageComboBoxItem)
            If ici IsNot Nothing Then Return ici.ImageIndex
            If Not String.IsNullOrEmpty(DisplayIconMember) AndAlso item IsNot Nothing Then
                Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(DisplayIconMember, True)
                If pd IsNot Nothing Then
                    Dim v As Object = pd.GetValue(item)
                    If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso IsNumeric(v) Then Return CInt(v)
                End If
            End If
            Return -1
        End Function

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Me.Items.Count Then
                Dim item As Object = Me.Items(e.Index)
                Dim ici As ImageComboBoxItem = TryCast(item, ImageComboBoxItem)
                Dim x As Integer = e.Bounds.Left + If(ici IsNot Nothing AndAlso (e.State And DrawItemState.ComboBoxEdit) = 0, ici.Indent * Indent, 0)
                Dim idx As Integer = priImageIndex(item)
                If ImageList IsNot Nothing AndAlso idx >= 0 AndAlso idx < ImageList.Images.Count Then
                    ImageList.Draw(e.Graphics, x, e.Bounds.Top + (e.Bounds.Height - ImageList.ImageSize.Height) \ 2, idx)
                    x += ImageList.ImageSize.Width + 2
                End If
                Dim imaLocale As Image = priLocaleImage(item)
                If imaLocale IsNot Nothing Then
                    e.Graphics.DrawImage(imaLocale, x, e.Bounds.Top + (e.Bounds.Height - imaLocale.Height) \ 2)
                    x += imaLocale.Width + 2
                End If
                TextRenderer.DrawText(e.Graphics, Me.GetItemText(item), e.Font, New Point(x, e.Bounds.Top), e.ForeColor)
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub
    End Class

End Namespace
