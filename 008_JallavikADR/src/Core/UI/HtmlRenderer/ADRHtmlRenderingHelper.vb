' Supplies application-specific defaults for HTML rendering and resolves image sources that the
' base helper leaves unhandled. DefaultClassInLineStyle and DefaultHeightSize build CSS fragments.
' OnImageLoad defers to the base handler first, then maps fixed logo keys and "label:" sources to
' images, answering through the event callback.
Imports Jallavik.Framework.UI.HtmlRenderer.Core.Entities
Imports System.Drawing
Imports System.Windows.Forms

Namespace Core.UI.HtmlRenderer

  Public Class ADRHtmlRenderingHelper
    Inherits Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper
    Public Const INDICATE_DEFAULTSTYLESHEET_RESOURCENAME As String = "indicate"
    Public Const INDICATE_DEFAULTCLASS_NAME As String = "htmlindicatewhite"

    Public Const TOOLTIP_DEFAULTSTYLESHEET_RESOURCENAME As String = "nodetooltip"

    Private Shared sDefaultClassInLineStyle As String



#Region "Properties"

    Public Shared Property DefaultClassInLineStyle As String
      Get
        Dim sRet As String = sDefaultClassInLineStyle
        'format will be in the form "Font: Size font family"
        If String.IsNullOrEmpty(sRet) Then
          ' Runs only when no style was stored, and the result is not cached. Size is capped at 9
          ' points, so a 10pt system font gives "font: 9pt <family>".
          Dim dFontSize As Single = If(SystemFonts.MessageBoxFont.SizeInPoints > 9, 9, SystemFonts.MessageBoxFont.SizeInPoints)
          sRet = String.Format("font: {0}pt {1}", dFontSize, SystemFonts.MessageBoxFont.FontFamily.Name)
        End If
        Return sRet
      End Get
      Set(value As String)
        sDefaultClassInLineStyle = value
      End Set
    End Property

#End Region

    Public Shared Function DefaultHeightSize(ctrl As Control) As String
      Return DefaultHeightSize(ctrl, 0)
    End Function

    Public Shared Function DefaultHeightSize(ctrl As Control, iPadding As Integer) As String
      Dim sTemplate As String = " height: {0}px "
      Dim iHeight As Integer = 0

      ' With a height of 20 and padding 4 this gives " height: 16px ". A zero or negative result
      ' returns an empty string, so no height is emitted.
      iHeight = ctrl.Size.Height - iPadding
      If iHeight < 0 Then iHeight = 0

      Return If(iHeight = 0, String.Empty, String.Format(sTemplate, iHeight))
    End Function

    Public Overrides Sub OnImageLoad(sender As Object, e As HtmlImageLoadEventArgs)
      Dim image As Image = Nothing
      'get base image
      MyBase.OnImageLoad(sender, e)
      ' When the base handler has already supplied an image, stop here so it is not replaced.
      If e.Handled Then
        Return
      End If

      Select Case e.Src
        Case "adrLogo32"
          image = My.Resources.adrLogos32
        Case "adrLogo256"
          image = My.Resources.adrLogos256

        Case Else
          If e.Src.StartsWith("label:") Then
            image = proGetSingleLabelImage(e.Src)
          End If
      End Select

      ' Handled is set only when an image was found, so another handler can still answer the
      ' source.
      If (image IsNot Nothing) Then
        e.Callback(image)
        e.Handled = True
      End If
    End Sub

    Protected Overridable Function proGetSingleLabelImage(sSrc As String) As Image
      Dim imgRet As Image = Nothing
      Try
        ' Expects "label:<size>:<key>", so "label:2:abc" gives size 2 and key "abc". A non-numeric
        ' size or any exception returns Nothing.
        Dim sParts() As String = sSrc.Split({":"c}, StringSplitOptions.RemoveEmptyEntries)
        If (sParts.Length >= 3) AndAlso (IsNumeric(sParts(1))) Then
          Dim enSize As App.enLabelSize
          Dim sKey As String

          enSize = CType(CInt(sParts(1).Trim), App.enLabelSize)
          sKey = sParts(2).Trim
          imgRet = Framework.App.BaseApp(Of App.ADRApp).Current.GetLabel(sKey, enSize)
        End If
      Catch ex As Exception
        imgRet = Nothing
      End Try
      Return imgRet
    End Function

  End Class
End Namespace
