' Base arguments for a request to open a form: the object name, an optional parent object name, a
' parameter dictionary and a set of parameter keys flagged as excluded. Values are fixed at
' construction through protected constructors, so only derived classes create instances. The
' parameter dictionary is created lazily on first read, and the exclusion list is created only
' when a key is first excluded.
Option Explicit On
Option Strict On
Option Infer Off

Namespace WinManager.Events
Public Class OpenFormEventArgs
    Inherits EventArgs

#Region " DECLARATIONS "

    'PUB
    'PROT
    Private sObject As String
    Private sObjectParent As String
    Private dicPara As Dictionary(Of String, Object)
    Private lisExcludedPara As List(Of String)

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Oggetto
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property [Object]() As String
        Get
            Return Me.sObject
        End Get
        Protected Set(value As String)
            Me.sObject = value
        End Set
    End Property

    ''' <summary>
    ''' Oggetto padre
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property [ObjectParent]() As String
        Get
            Return Me.sObjectParent
        End Get
        Protected Set(value As String)
            Me.sObjectParent = value
        End Set
    End Property

    ''' <summary>
    ''' Parametri
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property [Parameters]() As Dictionary(Of String, Object)
        Get
            ' Lazily creates an empty dictionary with initial capacity 10, so callers can add
            ' entries without a null check; the created dictionary is kept and returned on later
            ' reads.
            If Me.dicPara Is Nothing Then Me.dicPara = New Dictionary(Of String, Object)(10)
            Return Me.dicPara
        End Get
        Protected Set(value As Dictionary(Of String, Object))
            Me.dicPara = value
        End Set
    End Property

    ''' <summary>
    ''' True se ha parametri
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property HasParameters() As Boolean
        Get
            ' Checks the field directly rather than Parameters, so asking does not create the
            ' dictionary; Nothing and an empty dictionary both give False.
            Return (Me.dicPara IsNot Nothing AndAlso Me.dicPara.Count > 0)
        End Get
    End Property

    ''' <summary>
    ''' Escludi parametro
    ''' </summary>
    ''' <param name="sKey">Chiave</param>
    ''' <value>True per escludere, False per non escludere</value>
    ''' <returns>True se escluso, False altrimenti</returns>
    ''' <remarks></remarks>
    Default Public Overridable Property [ExcludeParameter](ByVal sKey As String) As Boolean
        Get
            ' A key reads as excluded only after it was set True; with no list yet, any key reads
            ' False.
            If Me.lisExcludedPara IsNot Nothing AndAlso Me.lisExcludedPara.Count <> 0 Then
                Return Me.lisExcludedPara.Contains(sKey)
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Setting False while no list exists does nothing; setting True creates the list
            ' holding just that key.
            If Me.lisExcludedPara Is Nothing Then
                If value Then Me.lisExcludedPara = New List(Of String) From {sKey}
            Else
                ' Removing first keeps each key at most once: setting True twice leaves one entry,
                ' and setting False removes it.
                If Me.lisExcludedPara.Contains(sKey) Then Me.lisExcludedPara.Remove(sKey)
                If value Then Me.lisExcludedPara.Add(sKey)
            End If
        End Set
    End Property

#End Region

#Region " INIT "

    Protected Sub New(ByVal sObjectNEW As String)
        Me.New(sObjectNEW, String.Empty, Nothing)
    End Sub

    Protected Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String)
        Me.New(sObjectNEW, sObjectParentNEW, Nothing)
    End Sub

    Protected Sub New(ByVal sObjectNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.New(sObjectNEW, String.Empty, dicParaNEW)
    End Sub

    Protected Sub New(ByVal sObjectNEW As String, ByVal sObjectParentNEW As String, ByVal dicParaNEW As Dictionary(Of String, Object))
        Me.sObjectParent = sObjectParentNEW
        Me.sObject = sObjectNEW

        Me.dicPara = dicParaNEW
        Me.lisExcludedPara = Nothing
    End Sub

#End Region

End Class
End Namespace
