Namespace Menu

    ''' <summary>
    ''' Provides the named address of an Execute UI Command Cancel data for event handlers.
    ''' </summary>
    Public Class ExecuteUICommandCancelEventArgs
        Inherits CancelEventArgs(Of Object)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Private sName As String
        ''' <summary>
        ''' Starts False in every constructor and no constructor takes it, so a handler has to set
        ''' it after the event is raised.
        ''' </summary>
        Private boManaged As Boolean
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Properties
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Name
        Public Overridable Property Name As String
            Get
                Return sName
            End Get
            Protected Set(value As String)
                ' Protected, so once built only a derived class can change the name.
                sName = value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Managed
        Public Overridable Property Managed As Boolean
            Get
                Return boManaged
            End Get
            Set(value As Boolean)
                boManaged = value
            End Set
        End Property
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(sNameNEW As String)
        Public Sub New(sNameNEW As String)
            ' The value overload gets Nothing, so the base carries no payload.
            Me.New(sNameNEW, Nothing)
        End Sub
        '   Public Sub New(sNameNEW As String, objValue As Object)
        Public Sub New(sNameNEW As String, objValue As Object)
            ' The value goes to the base first; the name and Managed are set only after it
            ' returns.
            MyBase.New(objValue)
            '   Assign variables
            sName = sNameNEW
            boManaged = False
        End Sub
    End Class

End Namespace
