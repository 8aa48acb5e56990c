' Builds a statistics tile: a Bootstrap row column holding a tile-stats div with an optional icon,
' a count, an h3 header and a p subtitle, with those children placed inside a link when URL is
' set. The displayed count does not come straight from Count. OnValueProviding runs the
' ValueProvider delegate, and its default handler asks proExecuteQuery, which subclasses override
' to supply the figure. DoWorkProvider exposes a background-worker handler that runs the same
' query and reports the result as progress. proInit builds the initial tags, and the Icon, Count,
' Header and Small setters later add, rewrite or remove single tags inside TileStats.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace Gentelella.Base
    Partial Public Class tagGnDivTopTile
        Inherits tagBsDivRowCol

#Region " EVENTS "

        Private deleValueProvider As Macchine.Web.Core.Bootstrap.Core.Events.BsTagValueProviderEventHandler(Of String)

        ''' <summary>
        ''' The getter never returns Nothing: with no delegate stored, it hands back a new delegate
        ''' bound to wdg_ValueProvider. The setter clears the field on Nothing, stores the first
        ''' delegate, and combines any later one into a multicast delegate. Assigning twice
        ''' therefore calls both handlers in order with the same arguments, and the last one to
        ''' write Value wins.
        ''' </summary>
        Public Overridable Property ValueProvider As Macchine.Web.Core.Bootstrap.Core.Events.BsTagValueProviderEventHandler(Of String)
            Protected Get
                Dim deleValue As Macchine.Web.Core.Bootstrap.Core.Events.BsTagValueProviderEventHandler(Of String)

                If deleValueProvider Is Nothing Then
                    deleValue = New Macchine.Web.Core.Bootstrap.Core.Events.BsTagValueProviderEventHandler(Of String)(AddressOf wdg_ValueProvider)

                Else
                    deleValue = deleValueProvider

                End If

                Return deleValue

            End Get

            Set(ByVal value As Macchine.Web.Core.Bootstrap.Core.Events.BsTagValueProviderEventHandler(Of String))
                If value Is Nothing Then
                    deleValueProvider = Nothing

                    Return

                End If

                If deleValueProvider Is Nothing Then
                    deleValueProvider = value

                    Return

                End If

                deleValueProvider = CType([Delegate].Combine(deleValueProvider, value), Macchine.Web.Core.Bootstrap.Core.Events.BsTagValueProviderEventHandler(Of String))

            End Set

        End Property

        Private deleDoWorkProvider As System.ComponentModel.DoWorkEventHandler

        ''' <summary>
        ''' Follows the same pattern as ValueProvider, with wdg_DoWork as the default. The getter is
        ''' public, so callers can hand the delegate to a BackgroundWorker's DoWork event.
        ''' </summary>
        Public Overridable Property DoWorkProvider As System.ComponentModel.DoWorkEventHandler
            Get
                Dim deleValue As System.ComponentModel.DoWorkEventHandler

                If deleDoWorkProvider Is Nothing Then
                    deleValue = New System.ComponentModel.DoWorkEventHandler(AddressOf wdg_DoWork)

                Else
                    deleValue = deleDoWorkProvider

                End If

                Return deleValue

            End Get

            Set(ByVal value As System.ComponentModel.DoWorkEventHandler)
                If value Is Nothing Then
                    deleDoWorkProvider = Nothing

                    Return

                End If

                If deleDoWorkProvider Is Nothing Then
                    deleDoWorkProvider = value

                    Return

                End If

                deleDoWorkProvider = CType([Delegate].Combine(deleDoWorkProvider, value), System.ComponentModel.DoWorkEventHandler)

            End Set

        End Property

#End Region

#Region " PROPERTIES "

        Public Overridable ReadOnly Property Query As String
            Get
                Return String.Empty

            End Get

        End Property

        Private iIcon As enSymbolsAwesome

        Public Property Icon As enSymbolsAwesome
            Get
                Return iIcon

            End Get

            Set(ByVal value As enSymbolsAwesome)
                If iIcon = value Then Return

                iIcon = value

                ' The enum converts to Boolean, so zero means no icon and any other value shows
                ' one.
                If iIcon Then
                    If tagFIcon Is Nothing Then
                        tagFIcon = New tagGnFAwesome(iIcon)
                        ' DivIcon creates the icon div on first use and inserts it at index 0 of
                        ' TileStats, which keeps the icon first.
                        DivIcon.Tags.Add(tagFIcon)

                    Else
                        tagFIcon.Symbol = iIcon

                    End If

                Else
                    ' Checking the field avoids creating an icon div only to remove something from
                    ' it.
                    If tagFIcon IsNot Nothing AndAlso tagDivIcon IsNot Nothing Then
                        DivIcon.Tags.Remove(tagFIcon)

                        tagFIcon = Nothing

                    End If

                End If

            End Set

        End Property

        Private sCount As String

        Public Property Count As String
            Get
                Return sCount

            End Get

            Set(ByVal value As String)
                If sCount = value Then Return

                sCount = value
                ' The shown text is whatever OnValueProviding returns, which can differ from the
                ' value just stored. With the default provider it is the proExecuteQuery result,
                ' whatever text was assigned.
                Dim sValue As String = OnValueProviding()

                If Not String.IsNullOrEmpty(sValue) Then
                    If tagDivCount Is Nothing Then
                        tagDivCount = New Navajo.Base.tagDiv("count", CountTagID)
                        tagDivCount.Tags.Append(sValue)

                        ' Appended at the end of TileStats, so a count created here follows any
                        ' header and subtitle, whereas proInit places the count before them.
                        TileStats.Tags.Add(tagDivCount)

                    Else
                        ' The count div holds only its text, so index 0 is that text.
                        tagDivCount.Tags.RemoveAt(0)
                        tagDivCount.Tags.Append(sValue)

                    End If

                Else
                    If tagDivCount IsNot Nothing AndAlso tagDivTileStats IsNot Nothing Then
                        TileStats.Tags.Remove(tagDivCount)

                        tagDivCount = Nothing

                    End If

                End If

            End Set

        End Property

        Private sCountTagID As String

        ''' <summary>
        ''' Generated on first read as "count" followed by a hyphenated GUID, then reused, so the id
        ''' stays stable for the tile's lifetime. Setting an empty value makes the next read
        ''' generate a new id.
        ''' </summary>
        Public Overridable Property CountTagID As String
            Get
                If String.IsNullOrEmpty(sCountTagID) Then
                    sCountTagID = $"count{Guid.NewGuid.ToString}"

                End If

                Return sCountTagID

            End Get

            Protected Set(ByVal value As String)
                sCountTagID = value

            End Set

        End Property

        Private sHeader As String

        Public Property Header As String
            Get
                Return sHeader

            End Get

            Set(ByVal value As String)
                If sHeader = value Then Return

                sHeader = value

                ' Like Small below, a new tag is appended at the end of TileStats, and an empty
                ' value removes the tag only when tile-stats already exists.
                If Not String.IsNullOrEmpty(sHeader) Then
                    If tagHHeader Is Nothing Then
                        tagHHeader = New Navajo.Base.tagH(3)
                        tagHHeader.Tags.Append(sHeader)

                        TileStats.Tags.Add(tagHHeader)

                    Else
                        tagHHeader.Tags.RemoveAt(0)
                        tagHHeader.Tags.Append(sHeader)

                    End If

                Else
                    If tagHHeader IsNot Nothing AndAlso tagDivTileStats IsNot Nothing Then
                        TileStats.Tags.Remove(tagHHeader)

                        tagHHeader = Nothing

                    End If

                End If

            End Set

        End Property

        Private sSmall As String

        Public Property Small As String
            Get
                Return sSmall

            End Get

            Set(ByVal value As String)
                If sSmall = value Then Return

                sSmall = value

                If Not String.IsNullOrEmpty(sSmall) Then
                    If tagPSmall Is Nothing Then
                        tagPSmall = New Navajo.Base.tagP()
                        tagPSmall.Tags.Append(sSmall)

                        TileStats.Tags.Add(tagPSmall)

                    Else
                        tagPSmall.Tags.RemoveAt(0)
                        tagPSmall.Tags.Append(sSmall)

                    End If

                Else
                    If tagPSmall IsNot Nothing AndAlso tagDivTileStats IsNot Nothing Then
                        TileStats.Tags.Remove(tagPSmall)

                        tagPSmall = Nothing

                    End If

                End If

            End Set

        End Property

        Private uURL As System.Uri
        Private disposedValue As Boolean

        ''' <summary>
        ''' proInit reads this to decide whether the tile's children go inside a link.
        ''' </summary>
        Public Overridable Property URL As System.Uri
            Get
                Return uURL
            End Get

            Protected Set(ByVal value As System.Uri)
                uURL = value

            End Set

        End Property

        Private tagDivTileStats As Navajo.Base.tagDiv

        ''' <summary>
        ''' Created and appended lazily. proInit assigns the field directly, so after it runs this
        ''' property returns that div.
        ''' </summary>
        Public Overridable ReadOnly Property TileStats As Navajo.Base.tagDiv
            Get
                If tagDivTileStats Is Nothing Then
                    tagDivTileStats = New Navajo.Base.tagDiv("tile-stats")

                    Me.Tags.Add(tagDivTileStats)

                End If

                Return tagDivTileStats

            End Get

        End Property

        Private tagFIcon As tagGnFAwesome

        Private tagDivIcon As Navajo.Base.tagDiv

        Protected Overridable ReadOnly Property DivIcon As Navajo.Base.tagDiv
            Get
                If tagDivIcon Is Nothing Then
                    tagDivIcon = New Navajo.Base.tagDiv("icon")

                    TileStats.Tags.Insert(0, tagDivIcon)

                End If

                Return tagDivIcon

            End Get

        End Property

        Private tagDivCount As Navajo.Base.tagDiv

        Private tagHHeader As Navajo.Base.tagH

        Private tagPSmall As Navajo.Base.tagP

#End Region

#Region " INITIALIZER "

        ''' <summary>
        ''' A provider always runs, because the ValueProvider getter never returns Nothing. It
        ''' receives CancelEventArgs seeded with Count and Cancel False; if it sets Cancel the
        ''' stored Count is kept, otherwise its Value is used. Example: with Count "12", the default
        ''' handler yields "0" from proExecuteQuery, while a handler that sets Cancel yields "12".
        ''' </summary>
        Protected Function OnValueProviding() As String
            Dim sValue As String = Count
            Dim oArgs As CancelEventArgs(Of String)

            If ValueProvider IsNot Nothing Then
                oArgs = New CancelEventArgs(Of String)(Count)
                oArgs.Cancel = False

                ValueProvider.Invoke(Me, oArgs)

                sValue = If(oArgs.Cancel, Count, oArgs.Value)

            End If

            Return sValue

        End Function

        ''' <summary>
        ''' Builds the tags from scratch, replacing any tile-stats div created earlier through
        ''' TileStats. The value is computed once, up front, and children are added in the order
        ''' icon, count, header, subtitle.
        ''' </summary>
        Protected Overridable Sub proInit()
            'CHECKS IF THE VALUE SHOULD BE EXTERNALLY PROVIDED
            Dim sValue As String = OnValueProviding()

            Dim tagDiv As Navajo.Core.absTag = Nothing

            tagDivTileStats = New Navajo.Base.tagDiv("tile-stats")

            'CHECKS IF THE COMPONENT HAS A TARGET URL
            If URL IsNot Nothing Then
                ' With a URL, the children go into this link tag, which is built with the
                ' tile-stats div, rather than into tile-stats itself. The setters later add to
                ' TileStats directly, not to the link.
                tagDiv = New Navajo.Base.tagA(URL, tagDivTileStats)

            Else
                tagDiv = tagDivTileStats

            End If

            If Icon Then
                tagDivIcon = New Navajo.Base.tagDiv("icon")

                tagFIcon = New tagGnFAwesome(Icon)
                tagDivIcon.Tags.Add(tagFIcon)

                tagDiv.Tags.Add(tagDivIcon)

            End If

            If Not String.IsNullOrEmpty(sValue) Then
                tagDivCount = New Navajo.Base.tagDiv("count", CountTagID)
                tagDivCount.Tags.Append(sValue)

                tagDiv.Tags.Add(tagDivCount)

            End If

            If Not String.IsNullOrEmpty(Header) Then
                tagHHeader = New Navajo.Base.tagH(3)
                tagHHeader.Tags.Append(Header)

                tagDiv.Tags.Add(tagHHeader)

            End If

            If Not String.IsNullOrEmpty(Small) Then
                tagPSmall = New Navajo.Base.tagP()
                tagPSmall.Tags.Append(Small)

                tagDiv.Tags.Add(tagPSmall)

            End If

            ' Only the tile-stats div is added to the tile itself.
            Me.Tags.Add(tagDivTileStats)

        End Sub

#End Region

#Region " DISPOSABLE "

        ''' <summary>
        ''' Only records disposal before calling the base; no tag fields are disposed here.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            disposedValue = True

            MyBase.Dispose(disposing)

        End Sub

#End Region

#Region " EVENTS MANAGEMENT "

        ''' <summary>
        ''' The sender must be a BackgroundWorker. ReportProgress throws unless
        ''' WorkerReportsProgress is set on that worker. Any failure, including these, leaves sCount
        ''' at "0" with the error logged. The field is written directly, so no tag is updated here.
        ''' </summary>
        Protected Overridable Sub wdg_DoWork(ByVal sender As Object, ByVal e As ComponentModel.DoWorkEventArgs)
            sCount = "0"

            Try
                Dim oWorker As System.ComponentModel.BackgroundWorker = sender

                sCount = proExecuteQuery()

                ' The percentage is 0, and the count travels as the progress user state, which is
                ' how a ProgressChanged handler receives it, since e.Result is never set.
                oWorker.ReportProgress(0, sCount)

            Catch ex As Exception
                sCount = "0"

                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

            End Try

        End Sub

        Protected Overridable Sub wdg_ValueProvider(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
            ' Seeded with "0" so that a failing query still yields a number. Cancel stays False,
            ' so OnValueProviding uses this Value.
            e.Value = "0"

            Try
                e.Value = proExecuteQuery()

            Catch ex As Exception
                e.Value = "0"

                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

            End Try

        End Sub

#End Region

#Region " OPERATIONAL METHODS "

        ''' <summary>
        ''' Returns "0" here; an override supplies the figure that both default handlers use.
        ''' </summary>
        Protected Overridable Function proExecuteQuery() As String
            Return "0"

        End Function

#End Region

#Region " NEW "

        Public Sub New(ByRef cParentTagNEW As Macchine.Web.Core.Bootstrap.Base.tagBsDivRow, ByVal iIconNEW As enSymbolsAwesome)

            ' Each of these overloads fills the arguments it lacks with empty strings or Nothing,
            ' and passes Nothing as the final argument.
            MyClass.New(cParentTagNEW, iIconNEW, String.Empty, String.Empty, String.Empty, Nothing, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As Macchine.Web.Core.Bootstrap.Base.tagBsDivRow, ByVal iIconNEW As enSymbolsAwesome, ByVal sCountNEW As String)

            MyClass.New(cParentTagNEW, iIconNEW, sCountNEW, String.Empty, String.Empty, Nothing, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As Macchine.Web.Core.Bootstrap.Base.tagBsDivRow, ByVal iIconNEW As enSymbolsAwesome, ByVal sCountNEW As String, deleValueProviderNEW As Macchine.Web.Core.Bootstrap.Core.Events.BsTagValueProviderEventHandler(Of String))

            MyClass.New(cParentTagNEW, iIconNEW, sCountNEW, String.Empty, String.Empty, deleValueProviderNEW, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As Macchine.Web.Core.Bootstrap.Base.tagBsDivRow, ByVal iIconNEW As enSymbolsAwesome, ByVal sCountNEW As String, ByVal sHeaderNEW As String)

            MyClass.New(cParentTagNEW, iIconNEW, sCountNEW, sHeaderNEW, String.Empty, Nothing, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As Macchine.Web.Core.Bootstrap.Base.tagBsDivRow, ByVal iIconNEW As enSymbolsAwesome, ByVal sCountNEW As String, ByVal sHeaderNEW As String, deleValueProviderNEW As Macchine.Web.Core.Bootstrap.Core.Events.BsTagValueProviderEventHandler(Of String))

            MyClass.New(cParentTagNEW, iIconNEW, sCountNEW, sHeaderNEW, String.Empty, deleValueProviderNEW, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As Macchine.Web.Core.Bootstrap.Base.tagBsDivRow,
                       ByVal iIconNEW As enSymbolsAwesome,
                       ByVal sCountNEW As String,
                       ByVal sHeaderNEW As String,
                       ByVal sSmallNEW As String)

            MyClass.New(cParentTagNEW, iIconNEW, sCountNEW, sHeaderNEW, sSmallNEW, Nothing, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As Macchine.Web.Core.Bootstrap.Base.tagBsDivRow,
                       ByVal iIconNEW As enSymbolsAwesome,
                       ByVal sCountNEW As String,
                       ByVal sHeaderNEW As String,
                       ByVal sSmallNEW As String,
                       deleValueProviderNEW As Macchine.Web.Core.Bootstrap.Core.Events.BsTagValueProviderEventHandler(Of String))

            MyClass.New(cParentTagNEW, iIconNEW, sCountNEW, sHeaderNEW, sSmallNEW, deleValueProviderNEW, Nothing)

        End Sub

#End Region

    End Class

End Namespace
