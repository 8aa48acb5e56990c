' Builds a dashboard tile as a tree of tags: a tile-stats div that holds an optional icon div, a
' count div, an h3 header and a p caption. Each child is created when its value becomes non-empty
' and removed when it becomes empty. The count shown is not the raw Count value but whatever
' OnValueProviding returns. That method runs the ValueProvider delegate, and when none was
' assigned the default handler calls proExecuteQuery, which subclasses override together with
' Query. proInit rebuilds the whole subtree from the stored fields, while the setters patch single
' children in place, so both must keep the same child references in step.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events

Namespace Gentelella.Base

    Partial Public Class tagGnDivTopTile
        Inherits tagBsDivRowCol


#Region "Fields"

        Private disposedValue As Boolean

#End Region

#Region "Events"

        ''' <summary>
        ''' The getter never returns Nothing: with no stored delegate it hands back a new delegate
        ''' to wdg_ValueProvider, so OnValueProviding always has something to invoke. Assigning
        ''' Nothing clears the stored delegate and restores that default. Assigning another delegate
        ''' chains it after those already stored, so all of them run in order on the same event
        ''' args, and the last one to set Value or Cancel decides.
        ''' </summary>
        Public Overridable Property ValueProvider As BsTagValueProviderEventHandler(Of String)
            Protected Get
                Dim deleReturn As BsTagValueProviderEventHandler(Of String)
                If deleValueProvider Is Nothing Then
                    deleReturn = New BsTagValueProviderEventHandler(Of String)(AddressOf wdg_ValueProvider)
                Else
                    deleReturn = deleValueProvider
                End If
                Return deleReturn
            End Get

            Set(value As BsTagValueProviderEventHandler(Of String))
                If value Is Nothing Then
                    deleValueProvider = Nothing
                ElseIf deleValueProvider Is Nothing Then
                    deleValueProvider = value
                Else
                    deleValueProvider = CType([Delegate].Combine(deleValueProvider, value), BsTagValueProviderEventHandler(Of String))
                End If
            End Set
        End Property
        ''' <summary>
        ''' Returns the text to display as the count. Example: Count is "5" and the provider sets
        ''' e.Value to "12", so "12" is returned; if a handler sets Cancel, "5" is returned instead.
        ''' With this class's ValueProvider getter the Nothing check never skips the call.
        ''' </summary>
        Protected Function OnValueProviding() As String
            Dim sReturn As String = Me.Count

            If ValueProvider IsNot Nothing Then
                Dim e As New CancelEventArgs(Of String)(Count)
                e.Cancel = False
                ValueProvider.Invoke(Me, e)
                If e.Cancel = True Then
                    sReturn = Me.Count
                Else
                    sReturn = e.Value
                End If
            End If

            Return sReturn
        End Function


        ''' <summary>
        ''' Follows the same default and chaining rules as ValueProvider, falling back to
        ''' wdg_DoWork, whose signature matches a BackgroundWorker DoWork handler.
        ''' </summary>
        Public Overridable Property DoWorkProvider As System.ComponentModel.DoWorkEventHandler
            Get
                Dim deleReturn As System.ComponentModel.DoWorkEventHandler
                If deleDoWorkProvider Is Nothing Then
                    deleReturn = New System.ComponentModel.DoWorkEventHandler(AddressOf wdg_DoWork)
                Else
                    deleReturn = deleDoWorkProvider
                End If
                Return deleReturn
            End Get

            Set(value As System.ComponentModel.DoWorkEventHandler)
                If value Is Nothing Then
                    deleDoWorkProvider = Nothing
                ElseIf deleDoWorkProvider Is Nothing Then
                    deleDoWorkProvider = value
                Else
                    deleDoWorkProvider = CType([Delegate].Combine(deleDoWorkProvider, value), System.ComponentModel.DoWorkEventHandler)
                End If
            End Set
        End Property
#End Region


#Region "Properties"

        ''' <summary>
        ''' Empty here; the derived widgets in this document return a SQL count, and an empty value
        ''' makes their proExecuteQuery skip the database and return "0".
        ''' </summary>
        Public Overridable ReadOnly Property Query As String
            Get
                Return String.Empty
            End Get
        End Property

        Public Property Icon() As Core.Enums.enSymbolsAwesome
            Get
                Return iIcon
            End Get

            Set(value As Core.Enums.enSymbolsAwesome)
                ' Reacts only to a real change. Setting NONE detaches the icon element but leaves
                ' the icon div in place; any other symbol either updates the existing element or
                ' creates one inside DivIcon, which is itself created on demand.
                If iIcon <> value Then
                    iIcon = value

                    If iIcon <> Core.Enums.enSymbolsAwesome.NONE Then

                        If tagFIcon Is Nothing Then
                            tagFIcon = New tagGnFAwesome(iIcon)
                            DivIcon.Tags.Add(tagFIcon)

                        Else
                            tagFIcon.Symbol = iIcon

                        End If

                    Else
                        ' tagDivIcon is tested directly because reading DivIcon would create the
                        ' div only to remove something from it.
                        If tagFIcon IsNot Nothing AndAlso tagDivIcon IsNot Nothing Then
                            Me.DivIcon.Tags.Remove(tagFIcon)
                            tagFIcon = Nothing
                        End If
                    End If
                End If
            End Set
        End Property


        Public Property Count() As String
            Get
                Return sCount
            End Get

            Set(value As String)
                ' The stored value only drives this comparison and the cancel fallback; the
                ' rendered text comes from OnValueProviding, and the default provider ignores
                ' sCount and runs the query instead.
                If sCount <> value Then
                    sCount = value

                    Dim sNew As String = OnValueProviding()
                    If Not String.IsNullOrEmpty(sNew) Then

                        If tagDivCount Is Nothing Then
                            ' The count div takes CountTagID as its id, the same id proInit uses,
                            ' so the id survives rebuilds.
                            tagDivCount = New tagDiv("count", CountTagID)
                            tagDivCount.Tags.Append(sNew)
                            Me.TileStats.Tags.Add(tagDivCount)

                        Else
                            With tagDivCount
                                ' The div is expected to hold only its text, so removing child 0
                                ' and appending swaps the old text for the new one.
                                .Tags.RemoveAt(0)
                                .Tags.Append(sNew)
                            End With

                        End If

                    Else
                        ' tagDivTileStats is checked instead of TileStats so that clearing the
                        ' count on a tile with no stats div does not create one.
                        If tagDivCount IsNot Nothing AndAlso tagDivTileStats IsNot Nothing Then
                            Me.TileStats.Tags.Remove(tagDivCount)
                            tagDivCount = Nothing
                        End If
                    End If

                End If
            End Set
        End Property
        Public Overridable Property CountTagID As String
            Get
                ' Generated on first read as "count" plus a new GUID and then kept, so repeated
                ' reads and proInit rebuilds reuse one id; setting it to empty makes the next read
                ' generate a fresh one.
                If String.IsNullOrEmpty(sCountTagID) Then sCountTagID = String.Format("count{0}", System.Guid.NewGuid.ToString)
                Return sCountTagID
            End Get
            Protected Set(value As String)
                sCountTagID = value
            End Set
        End Property


        Public Property Header() As String
            Get
                Return sHeader
            End Get

            Set(value As String)
                ' Mirrors Count: an h3 is created on the first non-empty text, its text is
                ' replaced on later changes, and it is removed when the text becomes empty. Unlike
                ' Count, the text shown is the stored value itself.
                If sHeader <> value Then
                    sHeader = value

                    If Not String.IsNullOrEmpty(sHeader) Then
                        If tagHHeader Is Nothing Then
                            tagHHeader = New tagH(3)
                            tagHHeader.Tags.Append(sHeader)
                            Me.TileStats.Tags.Add(tagHHeader)
                        Else
                            With tagHHeader
                                .Tags.RemoveAt(0)
                                .Tags.Append(sHeader)
                            End With
                        End If
                    Else
                        If tagHHeader IsNot Nothing AndAlso tagDivTileStats IsNot Nothing Then
                            Me.TileStats.Tags.Remove(tagHHeader)
                            tagHHeader = Nothing
                        End If
                    End If


                End If
            End Set
        End Property


        Public Property Small() As String
            Get
                Return sSmall
            End Get

            Set(value As String)
                ' Same pattern as Header, using a p element for the caption line.
                If sSmall <> value Then
                    sSmall = value

                    If Not String.IsNullOrEmpty(sSmall) Then
                        If tagPSmall Is Nothing Then
                            tagPSmall = New tagP
                            tagPSmall.Tags.Append(sSmall)
                            Me.TileStats.Tags.Add(tagPSmall)
                        Else
                            With tagPSmall
                                .Tags.RemoveAt(0)
                                .Tags.Append(sSmall)
                            End With
                        End If
                    Else
                        If tagPSmall IsNot Nothing AndAlso tagDivTileStats IsNot Nothing Then
                            Me.TileStats.Tags.Remove(tagPSmall)
                            tagPSmall = Nothing
                        End If
                    End If


                End If
            End Set
        End Property


        Public Overridable ReadOnly Property TileStats() As tagDiv
            Get
                ' Created and attached to this tag on first access, so a setter's first child
                ' creation also attaches the container.
                If tagDivTileStats Is Nothing Then
                    tagDivTileStats = New tagDiv("tile-stats")
                    Me.Tags.Add(tagDivTileStats)
                End If
                Return tagDivTileStats
            End Get
        End Property

        Protected Overridable ReadOnly Property DivIcon() As tagDiv
            Get
                ' Inserted at index 0 so the icon comes before count, header and caption even when
                ' the icon is set after them.
                If tagDivIcon Is Nothing Then
                    tagDivIcon = New tagDiv("icon")
                    Me.TileStats.Tags.Insert(0, tagDivIcon)
                End If
                Return tagDivIcon
            End Get
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' These overloads fill the omitted count, header and caption with String.Empty and the
        ''' provider with Nothing, then delegate to the full constructor.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow, iIconNEW As Core.Enums.enSymbolsAwesome)

            Me.New(cParentTagNEW, iIconNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow, iIconNEW As Core.Enums.enSymbolsAwesome, sCountNEW As String)

            Me.New(cParentTagNEW, iIconNEW, sCountNEW, String.Empty, String.Empty, Nothing)

        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow, iIconNEW As Core.Enums.enSymbolsAwesome, sCountNEW As String, deleValueProviderNEW As BsTagValueProviderEventHandler(Of String))

            Me.New(cParentTagNEW, iIconNEW, sCountNEW, String.Empty, String.Empty, deleValueProviderNEW)

        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow, iIconNEW As Core.Enums.enSymbolsAwesome, sCountNEW As String, sHeaderNEW As String)

            Me.New(cParentTagNEW, iIconNEW, sCountNEW, sHeaderNEW, String.Empty, Nothing)

        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow, iIconNEW As Core.Enums.enSymbolsAwesome, sCountNEW As String, sHeaderNEW As String, deleValueProviderNEW As BsTagValueProviderEventHandler(Of String))

            Me.New(cParentTagNEW, iIconNEW, sCountNEW, sHeaderNEW, String.Empty, deleValueProviderNEW)

        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow, iIconNEW As Core.Enums.enSymbolsAwesome, sCountNEW As String, sHeaderNEW As String, sSmallNEW As String)

            Me.New(cParentTagNEW, iIconNEW, sCountNEW, sHeaderNEW, sSmallNEW, Nothing)

        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Discards any existing tile-stats subtree and builds a new one in the order icon, count,
        ''' header, caption. The local sCount hides the field, so the rendered count is
        ''' OnValueProviding's result, not the stored Count. All child references are reset first,
        ''' so the setters never patch elements that are no longer attached.
        ''' </summary>
        Protected Overridable Sub proInit()

            Dim sCount As String = OnValueProviding()

            If tagDivTileStats IsNot Nothing Then Me.Tags.Remove(tagDivTileStats)
            tagDivIcon = Nothing : tagFIcon = Nothing : tagDivCount = Nothing : tagHHeader = Nothing : tagPSmall = Nothing

            tagDivTileStats = New tagDiv("tile-stats")

            'Icona
            If iIcon <> Core.Enums.enSymbolsAwesome.NONE Then
                tagDivIcon = New tagDiv("icon")

                tagFIcon = New tagGnFAwesome(iIcon)
                tagDivIcon.Tags.Add(tagFIcon)

                tagDivTileStats.Tags.Add(tagDivIcon)

            End If


            'Count
            If Not String.IsNullOrEmpty(sCount) Then
                tagDivCount = New tagDiv("count", CountTagID)
                tagDivCount.Tags.Append(sCount)
                tagDivTileStats.Tags.Add(tagDivCount)

            End If


            'Header
            If Not String.IsNullOrEmpty(sHeader) Then
                tagHHeader = New tagH(3)
                tagHHeader.Tags.Append(sHeader)
                tagDivTileStats.Tags.Add(tagHHeader)

            End If

            'Small
            If Not String.IsNullOrEmpty(sSmall) Then
                tagPSmall = New tagP
                tagPSmall.Tags.Append(sSmall)
                tagDivTileStats.Tags.Add(tagPSmall)

            End If

            Me.Tags.Add(tagDivTileStats)


        End Sub
        ''' <summary>
        ''' Base result when no query is defined; the overrides call this first, so "0" becomes
        ''' their fallback.
        ''' </summary>
        Protected Overridable Function proExecuteQuery() As String
            Return "0"
        End Function

#End Region

#Region "Dispose and IDisposable"


        ' IDisposable
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If Not Me.disposedValue Then

                End If

            Catch ex As Exception

            End Try

            ' The flag is set and the base Dispose is called on every call, whether or not the
            ' tile was already disposed.
            Me.disposedValue = True
            MyBase.Dispose(disposing)

        End Sub

#End Region

#Region "Handlers"

        ''' <summary>
        ''' Stores the query result straight into the sCount field, bypassing the Count setter so no
        ''' tags change here. It then reports the result as the progress UserState with percentage
        ''' 0. Any failure, such as sender not being a BackgroundWorker or ReportProgress throwing
        ''' because WorkerReportsProgress is false, leaves "0" and is logged.
        ''' </summary>
        Protected Overridable Sub wdg_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)

            sCount = "0"

            Try
                Dim wdgBack As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

                sCount = proExecuteQuery()

                wdgBack.ReportProgress(0, sCount)

            Catch ex As Exception
                sCount = "0"

                'Scrivo il Log
                App.Current.GlobalLogger.Append(ex)

            End Try

        End Sub

        ''' <summary>
        ''' Default value provider: presets "0" so that a failing query still yields "0", then
        ''' replaces it with proExecuteQuery's result. Cancel stays false, so OnValueProviding uses
        ''' this value.
        ''' </summary>
        Protected Overridable Sub wdg_ValueProvider(sender As Object, e As CancelEventArgs(Of String))

            e.Value = "0"

            Try
                e.Value = proExecuteQuery()

            Catch ex As Exception
                e.Value = "0"

                'Scrivo il Log
                App.Current.GlobalLogger.Append(ex)

            End Try

        End Sub

#End Region

    End Class

End Namespace
