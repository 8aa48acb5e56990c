' Keeps a browser-style history of visited URLs with back and forward stacks around the current
' URL, and asks the owning server to load whichever URL a back or forward step lands on.
' SetCurrent records new visits; NavigateBack and NavigateNext move one step and return the
' server's Navigate result.
Namespace Navajo

    Public Class clNavajoNavigationChronology

        ''' <summary>
        ''' Most recent entry on top; both stacks are created on first push and set to Nothing by
        ''' Clear, so checks go through CanGoBack and CanGoNext.
        ''' </summary>
        Private stackBackURLs As Stack(Of System.Uri)
        Private stackNextURLs As Stack(Of System.Uri)
        Private uCurrentURL As System.Uri = Nothing

        Private cParent As clNavajoFakeWebServer = Nothing

#Region "Properties"
        Public Overridable Property CurrentURL() As System.Uri
            Get
                Return uCurrentURL
            End Get
            Protected Set(ByVal uURL As System.Uri)
                uCurrentURL = uURL
            End Set
        End Property

        Public ReadOnly Property CanGoBack() As Boolean
            Get
                If stackBackURLs IsNot Nothing AndAlso stackBackURLs.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public ReadOnly Property CanGoNext() As Boolean
            Get
                If stackNextURLs IsNot Nothing AndAlso stackNextURLs.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public Overridable Property Parent() As clNavajoFakeWebServer
            Get
                Return cParent
            End Get
            Protected Set(ByVal cParentNEW As clNavajoFakeWebServer)
                cParent = cParentNEW
            End Set
        End Property
#End Region

#Region "Methods"

        ''' <summary>
        ''' A visit to a different URL, compared as strings, pushes the old current onto the back
        ''' stack and discards forward history; the first URL or a repeat changes no stack. Once a
        ''' current URL exists, uURL must not be Nothing. E.g. visiting A, B, C leaves back = A, B
        ''' and current C.
        ''' </summary>
        Public Overridable Sub SetCurrent(ByVal uURL As System.Uri)
            If CurrentURL IsNot Nothing AndAlso uURL.ToString <> CurrentURL.ToString Then
                If stackBackURLs Is Nothing Then
                    stackBackURLs = New Stack(Of System.Uri)(New System.Uri() {CurrentURL})
                Else
                    stackBackURLs.Push(CurrentURL)
                End If
                If CanGoNext Then
                    stackNextURLs.Clear()
                    stackNextURLs = Nothing
                End If
            End If
            CurrentURL = uURL
        End Sub

        ''' <summary>
        ''' Parent must be set. Continuing the example: going back gives current B, back = A,
        ''' forward = C, and a later SetCurrent(D) empties forward.
        ''' </summary>
        Public Overridable Function NavigateBack() As Boolean
            Dim boResult As Boolean = False
            If CanGoBack Then
                Dim uPrevious As System.Uri = stackBackURLs.Pop
                If CurrentURL IsNot Nothing Then
                    If stackNextURLs Is Nothing Then
                        stackNextURLs = New Stack(Of System.Uri)(New System.Uri() {CurrentURL})
                    Else
                        stackNextURLs.Push(CurrentURL)
                    End If
                End If
                CurrentURL = uPrevious
                boResult = Parent.Navigate(CurrentURL)
            End If
            Return boResult
        End Function

        ''' <summary>
        ''' Mirror of NavigateBack: the current URL goes onto the back stack.
        ''' </summary>
        Public Overridable Function NavigateNext() As Boolean
            Dim boResult As Boolean = False
            If CanGoNext Then
                Dim uNext As System.Uri = stackNextURLs.Pop
                If CurrentURL IsNot Nothing Then
                    If stackBackURLs Is Nothing Then
                        stackBackURLs = New Stack(Of System.Uri)(New System.Uri() {CurrentURL})
                    Else
                        stackBackURLs.Push(CurrentURL)
                    End If
                End If
                CurrentURL = uNext
                boResult = Parent.Navigate(CurrentURL)
            End If
            Return boResult
        End Function

        ''' <summary>
        ''' Empties both histories but leaves CurrentURL unchanged.
        ''' </summary>
        Public Sub Clear()
            If CanGoBack Then
                stackBackURLs.Clear()
                stackBackURLs = Nothing
            End If
            If CanGoNext Then
                stackNextURLs.Clear()
                stackNextURLs = Nothing
            End If
        End Sub

#End Region

#Region "Constructors"

        Protected Sub New()
            MyBase.New()
        End Sub

        Friend Sub New(ByVal cParentNEW As clNavajoFakeWebServer)
            Me.New()
            cParent = cParentNEW
        End Sub

#End Region

    End Class

End Namespace
