' Draws a node's state icon from one of two image lists. When the node's Tag implements
' INodeLocalisationSupport with a non-empty LocalisationIconKey, the key is looked up in
' LocaleImageList. Otherwise the control's bound value is used against ImageList, either as a
' numeric index or as a key. If no valid index results, drawing falls back to the base
' NodeStateIcon.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Tree
Imports Aga.Controls.Tree
Imports System.Drawing
Imports Aga.Controls.Tree.NodeControls
Imports Jallavik.Framework.UI.Tree.Interfaces
Imports Jallavik.ADR.Core.UI.Tree.Interfaces
Imports System.Windows.Forms

Namespace Core.UI.Tree.NodeControls
  Public Class NodeStateIconAdv
    Inherits NodeStateIcon
    '==============================================================================
    Private ilImageList As ImageList = Nothing
    ''' <summary>
    ''' Loaded lazily from the current icon manager at 16x16. Loading is skipped in design mode, so
    ''' the list stays Nothing there unless it was assigned.
    ''' </summary>
    Private ilLocaleImageList As ImageList = Nothing
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Property ImageList As ImageList
      Get
        Return ilImageList
      End Get
      Set(value As ImageList)
        ilImageList = value
      End Set
    End Property

    Public Property LocaleImageList As ImageList
      Get
        If Not BaseApp.DesignMode AndAlso ilLocaleImageList Is Nothing Then ilLocaleImageList = absIconManager.Current.LibraryLocale(enIconSize.Size16x16)
        Return ilLocaleImageList
      End Get
      Set(value As ImageList)
        ilLocaleImageList = value
      End Set
    End Property

    Public Overrides Function MeasureSize(node As TreeNodeAdv, context As DrawContext) As Size
      If ImageList IsNot Nothing Then
        ' The size comes from ImageList even when a node ends up drawn from LocaleImageList.
        Return ImageList.ImageSize
      Else
        Return MyBase.MeasureSize(node, context)
      End If
    End Function 'MeasureSize
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Overrides Sub Draw(node As TreeNodeAdv, context As DrawContext)
      Dim iIndex As Integer = -1
      Dim ilImageList As ImageList = Nothing
      Dim sIconKey As String = String.Empty

      ' This stays Nothing for a missing node or a Tag without localisation support.
      Dim iLocalisation As INodeLocalisationSupport = Nothing

      '-- defensive
      If node Is Nothing Then
      ElseIf node.Tag IsNot Nothing AndAlso TypeOf node.Tag Is INodeLocalisationSupport Then
        iLocalisation = DirectCast(node.Tag, INodeLocalisationSupport)
      End If

      If iLocalisation IsNot Nothing AndAlso Not String.IsNullOrEmpty(iLocalisation.LocalisationIconKey) Then
        ilImageList = LocaleImageList
        sIconKey = iLocalisation.LocalisationIconKey
      Else
        '-- logica originale
        ilImageList = ImageList
        ' Without a locale key, the bound value converted to text becomes the key or index.
        sIconKey = Convert.ToString(GetValue(node))
      End If

      If ilImageList IsNot Nothing Then
        ' A numeric key is used as an index. An index past the end, for example "3" with 2 images,
        ' becomes -1, and so does a negative number, so both fall back to the base drawing.
        If IsNumeric(sIconKey) Then
          '-- check range
          iIndex = CInt(sIconKey)
          If iIndex >= ilImageList.Images.Count Then iIndex = -1
        Else
          '-- assign
          If ilImageList.Images.ContainsKey(sIconKey) Then iIndex = ilImageList.Images.IndexOfKey(sIconKey)
        End If
      End If
      '--
      If iIndex < 0 Then
        '-- draw normal image
        MyBase.Draw(node, context)
      Else
        Dim rBounds As Rectangle = GetBounds(node, context)
        ' The translation of context.Graphics.Transform is added to the bounds so that
        ' ImageList.Draw places the image where the transformed tree drawing expects it.
        Dim p As Point = New Point(CInt(rBounds.X + context.Graphics.Transform.OffsetX), CInt(rBounds.Y + context.Graphics.Transform.OffsetY))
        ilImageList.Draw(context.Graphics, p.X, p.Y, rBounds.Width, rBounds.Height, iIndex)
      End If
    End Sub 'Draw
    '--------------------------------------------------------------------------------------------------------------------------------------------

  End Class 'NodeStateIconAdv
  '==============================================================================
End Namespace 'Jallavik.ADR.Core.UI.Tree.NodeControls
