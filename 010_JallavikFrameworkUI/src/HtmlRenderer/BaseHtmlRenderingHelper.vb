' Supplies the HTML renderer's callbacks for one process-wide helper instance, which SetCurrent
' registers once. That instance handles link clicks, image loads and the tooltip CSS class. Image
' sources are matched to logger severity pictures by name, or are parsed from a "resource:" or
' "icon:" prefix into an icon manager lookup. Each handler acts only on events not yet handled,
' and it sets Handled only when it produced something, so subclasses can override a handler and
' fall back to the base. The generic class at the end returns the same registered instance, cast
' to a subclass type.
Imports System.Drawing
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.HtmlRenderer.Core.Entities
Imports Jallavik.Framework.UI.Icons

Namespace HtmlRenderer
Public Class BaseHtmlRenderingHelper
    Implements IBaseHtmlRenderEventSupport

    Private Shared cCurrent As BaseHtmlRenderingHelper
    ''' <summary>
    ''' Throws until SetCurrent has succeeded, so registration must come before any rendering that
    ''' reaches this property.
    ''' </summary>
    Public Shared ReadOnly Property Current As BaseHtmlRenderingHelper
        Get
            If cCurrent Is Nothing Then
                Throw New Exception("BaseHtmlRenderingHelper.Current cannot be nothing")
            End If
            Return cCurrent
        End Get
    End Property

    ''' <summary>
    ''' Creates an instance only when none exists yet and T derives directly from this class, and
    ''' returns True only then. A type derived one level further, or any later call, leaves the
    ''' current instance unchanged and returns False.
    ''' </summary>
    Public Shared Function SetCurrent(T As Type)
        Dim bOperationDone As Boolean = False
        If cCurrent Is Nothing AndAlso T.BaseType Is GetType(BaseHtmlRenderingHelper) Then
            ' Activator.CreateInstance(Type) uses a public parameterless constructor, so T needs
            ' one.
            cCurrent = Activator.CreateInstance(T)
            bOperationDone = True
        End If
        Return bOperationDone
    End Function

    Protected Sub New()
    End Sub

    ''' <summary>
    ''' Gives the CSS class supplied by the active EasyRender tool strip renderer, but only when the
    ''' app is not in design mode and the theme manager exists and is enabled.
    ''' </summary>
    Public Overridable ReadOnly Property TooltipCssClass As String
        Get
            Dim bRes As String = String.Empty
            Try
                If Not Framework.App.BaseApp.DesignMode Then
                    If Framework.App.BaseApp.Current.ThemeMan IsNot Nothing Then
                        If Framework.App.BaseApp.Current.ThemeMan.Enabled Then
                            If ToolStripManager.Renderer IsNot Nothing Then
                                If TypeOf ToolStripManager.Renderer Is UI.EasyRender.EasyRender Then
                                    Dim r As UI.EasyRender.EasyRender = CType(ToolStripManager.Renderer, UI.EasyRender.EasyRender)
                                    bRes = r.TooltipCssClass
                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                bRes = String.Empty
            Finally
                ' This runs after both the normal path and the catch. Design mode, a missing or
                ' disabled theme manager, another renderer type, an empty class or an exception
                ' therefore all yield "htmltooltip".
                If String.IsNullOrEmpty(bRes) Then bRes = "htmltooltip"
            End Try
            Return bRes
        End Get
    End Property

    Public Overridable Sub OnLinkClicked(sender As Object, e As HtmlLinkClickedEventArgs) Implements IBaseHtmlRenderEventSupport.OnLinkClicked
        If Not e.Handled Then
            Dim sLink As String = e.Link
            Select Case sLink
                Case "ShowPrivacy"
                    ' proShowPrivacy returns True even when the dialog fails, so this link always
                    ' counts as handled.
                    e.Handled = proShowPrivacy()
            End Select
        End If
    End Sub


    Public Overridable Sub OnImageLoad(sender As Object, e As HtmlImageLoadEventArgs) Implements IBaseHtmlRenderEventSupport.OnImageLoad
        If Not e.Handled Then
            Dim R As Image = Nothing
            ' Plain severity names give the 16-pixel picture, and names ending in "32" give the
            ' 32-pixel one. Matching is exact and case-sensitive.
            Select Case e.Src
                Case "Info"
                    R = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)
                Case "Question"
                    R = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Question)
                Case "Warning"
                    R = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Warning)
                Case "Critical"
                    R = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Critical)
                Case "Fatal"
                    R = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Fatal)

                Case "Info32"
                    R = clGlobalLogger.SeverityPictureSize32(enGlobalLoggerSeverity.Info)
                Case "Question32"
                    R = clGlobalLogger.SeverityPictureSize32(enGlobalLoggerSeverity.Question)
                Case "Warning32"
                    R = clGlobalLogger.SeverityPictureSize32(enGlobalLoggerSeverity.Warning)
                Case "Critical32"
                    R = clGlobalLogger.SeverityPictureSize32(enGlobalLoggerSeverity.Critical)
                Case "Fatal32"
                    R = clGlobalLogger.SeverityPictureSize32(enGlobalLoggerSeverity.Fatal)

                Case Else
                    If e.Src.StartsWith("resource:") Then
                        R = proGetSingleResourceImage(e.Src)
                    ElseIf e.Src.StartsWith("icon:") Then
                        R = proGetIconFromLibrary(e.Src)
                    End If
            End Select
            ' An unknown or failed source leaves the event unhandled, so the renderer can still
            ' resolve it another way.
            If R IsNot Nothing Then
                e.Callback(R)
                e.Handled = True
            End If
        End If
    End Sub

    Public Sub OnStylesheetLoad(sender As Object, e As HtmlStylesheetLoadEventArgs) Implements IBaseHtmlRenderEventSupport.OnStylesheetLoad
    End Sub

    Protected Overridable Function proShowPrivacy() As Boolean
        Try
            Dim frmPrivacy As New frmMsgBoxExtraInfo With {
                .Info = Framework.App.BaseApp.GetString(Nothing, "privacy", String.Empty),
                .ReadOnlyInfo = True
            }
            ' Opens as a modal dialog with the "privacy" string, read-only. Any failure is logged
            ' rather than raised into the renderer.
            CType(frmPrivacy, Form).ShowDialog()
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return True
    End Function

    Protected Overridable Function proGetSingleResourceImage(sSrc As String) As Image
        Dim R As Image = Nothing

        Try
            ' Empty parts are dropped. For example, "resource:2:Logo" gives
            ' GetSingleResourceImage("Logo", 2), while "resource::Logo" splits into only two parts
            ' and yields Nothing.
            Dim a() As String = sSrc.Split({":"c}, StringSplitOptions.RemoveEmptyEntries)
            If a.Length >= 3 Then
                If IsNumeric(a(1)) Then
                    ' A number outside 0 to 65535 throws on this conversion, and the catch turns
                    ' that into Nothing.
                    Dim iSingleRes As UShort = CInt(a(1).Trim())
                    Dim sResName As String = a(2).Trim()
                    R = absIconManager.Current.GetSingleResourceImage(sResName, iSingleRes)
                End If
            End If
        Catch ex As Exception
            R = Nothing
        End Try
        Return R
    End Function

    Protected Overridable Function proGetIconFromLibrary(sSrc As String) As Image
        Dim R As Image = Nothing

        Try
            ' For example, "icon:3:5" takes image index 5 from library 3, and "icon:3:Save" takes
            ' the image with key "Save". Parts after the third are ignored.
            Dim a() As String = sSrc.Split({":"c}, StringSplitOptions.RemoveEmptyEntries)
            If a.Length >= 3 Then
                If IsNumeric(a(1)) Then
                    Dim iSingleRes As UShort = CInt(a(1).Trim())
                    Dim imgList As ImageList = absIconManager.Current.Library(iSingleRes)
                    If IsNumeric(a(2)) Then
                        Dim index As Integer = CInt(a(2))
                        ' An out-of-range index yields Nothing instead of throwing. A missing
                        ' library throws on imgList and is caught below.
                        If (index >= 0) AndAlso (index < imgList.Images.Count) Then
                            R = imgList.Images(index)
                        End If
                    Else
                        Dim sImgName As String = a(2).Trim()
                        If imgList.Images.ContainsKey(sImgName) Then
                            R = imgList.Images(sImgName)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            R = Nothing
        End Try
        Return R
    End Function

End Class
End Namespace

Namespace HtmlRenderer
''' <summary>
''' Gives typed access to the single registered helper, so no second instance is created.
''' </summary>
Public Class BaseHtmlRenderingHelper(Of T1 As BaseHtmlRenderingHelper)

    Public Shared ReadOnly Property Current As T1
        Get
            ' Throws when nothing is registered yet, or when the registered instance is not a T1.
            Return CType(BaseHtmlRenderingHelper.Current, T1)
        End Get
    End Property

End Class

End Namespace
