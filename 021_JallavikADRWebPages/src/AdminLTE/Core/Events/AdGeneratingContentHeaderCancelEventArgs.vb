' Event arguments that pass a value of type T to the CancelEventArgs(Of T) base and add a header,
' a sub-header and a map from breadcrumb text to Uri that handlers can fill in. Outside the
' assembly the breadcrumbs are reachable only through the indexed BreadCrumb property, which
' reads, adds, replaces or removes one entry per text; the dictionary itself is Friend.
Imports Jallavik.Framework

Namespace AdminLTE.Core.Events

    Public Class AdGeneratingContentHeaderCancelEventArgs(Of T)
        Inherits CancelEventArgs(Of T)

        Private sHeader As String
        Private sSubHeader As String
        Private ReadOnly dicBreadCrumbs As Dictionary(Of String, Uri)

        Public Overridable Property Header As String
            Get
                Return Me.sHeader
            End Get
            Set(value As String)
                Me.sHeader = value
            End Set
        End Property

        Public Overridable Property SubHeader As String
            Get
                Return Me.sSubHeader
            End Get
            Set(value As String)
                Me.sSubHeader = value
            End Set
        End Property

        Friend Overridable ReadOnly Property BreadCrumbs As Dictionary(Of String, Uri)
            Get
                Return Me.dicBreadCrumbs
            End Get
        End Property

        ''' <summary>
        ''' Reading returns Nothing for a null or empty text and for a text never added, so no
        ''' missing-key exception reaches the caller.
        ''' </summary>
        Public Property BreadCrumb(ByVal sText As String) As Uri
            Get
                Dim uRes As Uri = Nothing
                If Not (String.IsNullOrEmpty(sText)) Then
                    If Not (Me.BreadCrumbs.TryGetValue(sText, uRes)) Then uRes = Nothing
                End If
                Return uRes
            End Get
            Set(value As Uri)
                ' A null or empty text clears every breadcrumb, whatever value is assigned.
                If String.IsNullOrEmpty(sText) Then
                    Me.BreadCrumbs.Clear()
                    Exit Property
                End If
                ' Assigning Nothing removes that crumb, and any other value adds it or overwrites
                ' the stored Uri, so each text appears at most once; keys use the dictionary's
                ' default case-sensitive comparer.
                If IsNothing(value) Then
                    If Me.BreadCrumbs.ContainsKey(sText) Then Me.BreadCrumbs.Remove(sText)
                Else
                    If Not (Me.BreadCrumbs.ContainsKey(sText)) Then
                        Me.BreadCrumbs.Add(sText, value)
                    Else
                        Me.BreadCrumbs.Item(sText) = value
                    End If
                End If
            End Set
        End Property

        Public Sub New(ByVal val As T)
            MyBase.New(val)
            sHeader = String.Empty
            sSubHeader = String.Empty
            ' The capacity of 4 only presizes the map, which grows as more crumbs are added.
            dicBreadCrumbs = New Dictionary(Of String, Uri)(4)
        End Sub

    End Class

End Namespace
