' Event argument types that carry the row object behind a data list view event. Each derives from
' CancelEventArgs, so a handler can set Cancel to veto the action. The check-state and value
' variants add settable properties that a handler can change, so the code raising the event can
' read the handler's choice back afterwards.
Imports System.ComponentModel
Imports System.Windows.Forms.ListView

Namespace Jallavik.Framework.UI

    ''' <summary>
    ''' RowObject is fixed at construction; the derived classes add only the mutable data.
    ''' </summary>
    Public Class DataListViewEventsArgs
        Inherits CancelEventArgs

        Private _rowObject As Object

        Public Overridable ReadOnly Property RowObject() As Object
            Get
                Return _rowObject
            End Get
        End Property

        Public Sub New(ByRef obj As Object)

            _rowObject = obj

        End Sub

    End Class


    Public Class DataListViewCheckStateEventArgs
        Inherits DataListViewEventsArgs

        Private _checkvalue As CheckState

        Public Overridable Property CheckValue() As CheckState
            Get
                Return _checkvalue
            End Get

            Set(ByVal value As CheckState)
                _checkvalue = value
            End Set
        End Property

        Public Sub New(ByRef obj As Object)
            MyBase.New(obj)
            ' With no state passed, the check value starts as Unchecked.
            _checkvalue = CheckState.Unchecked
        End Sub
        Public Sub New(ByRef obj As Object, ByRef value As CheckState)
            MyBase.New(obj)
            _checkvalue = value
        End Sub

    End Class


    Public Class DataListViewValueEventArgs
        Inherits DataListViewEventsArgs

        Private _value As Object
        Private _column As String
        Private _format As String

        Public Overridable Property Value() As Object
            Get
                Return _value
            End Get

            Set(ByVal value As Object)
                _value = value
            End Set
        End Property

        ''' <summary>
        ''' Column has no setter and is filled only by the four-argument constructor, so it is
        ''' Nothing otherwise.
        ''' </summary>
        Public ReadOnly Property Column() As String
            Get
                Return _column
            End Get
        End Property

        Public Overridable Property Format() As String
            Get
                Return _format
            End Get

            Set(ByVal value As String)
                _format = value
            End Set
        End Property

        ''' <summary>
        ''' This overload leaves Value, Format and Column as Nothing, whereas the other overloads
        ''' give Format a non-Nothing value.
        ''' </summary>
        Public Sub New(ByRef obj As Object)
            MyBase.New(obj)
        End Sub

        Public Sub New(ByRef obj As Object, ByRef objValue As Object)
            MyBase.New(obj)
            _value = objValue
            ' Format starts as an empty string, so callers can test it without a null check.
            _format = String.Empty
        End Sub

        Public Sub New(ByRef obj As Object, ByRef objValue As Object, ByRef sFormat As String)
            MyBase.New(obj)
            _value = objValue
            _format = sFormat
        End Sub

        Public Sub New(ByRef obj As Object, ByRef objValue As Object, ByRef sFormat As String, ByVal sColumn As String)
            MyBase.New(obj)
            _value = objValue
            _format = sFormat
            _column = sColumn
        End Sub

    End Class

End Namespace
