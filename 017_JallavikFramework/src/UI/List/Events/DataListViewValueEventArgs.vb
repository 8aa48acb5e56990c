#Region " Imports "

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel

#End Region

Namespace Jallavik.Framework.UI.List.Events

    ''' <summary>
    ''' Evento que permite cambiar el valor de una columna determinada. Utilizado por los eventos
    ''' de <see cref="Jallavik.Framework.UI.List.DataListView"/>
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DataListViewValueEventArgs
        Inherits DataListViewEventsArgs

        Private _value As Object
        ''' <summary>
        ''' Set only by the four-argument constructor; every other overload leaves it Nothing.
        ''' </summary>
        Private _column As String
        Private _format As String

        ''' <summary>
        ''' Retorna o establece el valor del objeto a devolver.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property Value() As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                _value = value
            End Set
        End Property

        ''' <summary>
        ''' Retorna la columna con la que se está trabajando.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Column() As String
            Get
                Return _column
            End Get
        End Property

        ''' <summary>
        ''' Retorna o establece el formato del objeto a devolver.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property Format() As String
            Get
                Return _format
            End Get
            Set(ByVal value As String)
                _format = value
            End Set
        End Property

        ''' <summary>
        ''' Constructor del evento sin parámetros.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByRef obj As Object)
            ' This overload leaves Value, Format and Column as Nothing, unlike the value overload,
            ' which sets Format to an empty string.
            MyBase.New(obj)
        End Sub

        ''' <summary>
        ''' Constructor del evento con el valor a devolver.
        ''' </summary>
        ''' <param name="objValue">Valor a devolver.</param>
        ''' <remarks></remarks>
        Public Sub New(ByRef obj As Object, ByRef objValue As Object)
            MyBase.New(obj)

            _value = objValue
            ' Format starts as an empty string rather than Nothing, so handlers can read it from
            ' this overload without a null check.
            _format = String.Empty
        End Sub

        ''' <summary>
        ''' Constructor del evento con el valor y el formato a devolver.
        ''' </summary>
        ''' <param name="objValue">Valor a devolver.</param>
        ''' <param name="sFormat">Formato del valor a devolver.</param>
        ''' <remarks></remarks>
        Public Sub New(ByRef obj As Object, ByRef objValue As Object, ByRef sFormat As String)
            MyBase.New(obj)

            _value = objValue
            ' sFormat is stored as given, so Format may be Nothing when the caller passes Nothing.
            _format = sFormat
        End Sub

        ''' <summary>
        ''' Constructor del evento con el valor y el formato a devolver, determinando la columna
        ''' a sobrescribir.
        ''' </summary>
        ''' <param name="objValue">Valor a devolver.</param>
        ''' <param name="sFormat">Formato del valor a devolver.</param>
        ''' <param name="sColumn">Columna que se sobrescribe.</param>
        ''' <remarks></remarks>
        Public Sub New(ByRef obj As Object, ByRef objValue As Object, ByRef sFormat As String, ByVal sColumn As String)
            MyBase.New(obj)

            _value = objValue
            _format = sFormat
            ' This is the only place Column is assigned.
            _column = sColumn
        End Sub

    End Class

    ''' <summary>
    ''' Evento que permite representar un valor de verdadero o falso utilizando el estado de un 
    ''' chek de una determinada columna del <see cref="Jallavik.Framework.UI.List.DataListView"/>.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DataListViewCheckStateEventArgs
        Inherits DataListViewEventsArgs

        Private _checkvalue As CheckState

        ''' <summary>
        ''' Retorna o establece el valor del estado del check.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property CheckValue() As CheckState
            Get
                Return _checkvalue
            End Get
            Set(ByVal value As CheckState)
                _checkvalue = value
            End Set
        End Property

        ''' <summary>
        ''' Constructor del evento sin parámetros.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByRef obj As Object)
            MyBase.New(obj)

            ' Handlers that never set CheckValue leave the event reporting Unchecked.
            _checkvalue = CheckState.Unchecked
        End Sub

        ''' <summary>
        ''' Constructor del evento con el valor a devolver.
        ''' </summary>
        ''' <param name="value">Valor de la gráfica del check.</param>
        ''' <remarks></remarks>
        Public Sub New(ByRef obj As Object, ByRef value As CheckState)
            MyBase.New(obj)

            ' value is only read, so the caller's variable is not written back despite ByRef.
            _checkvalue = value
        End Sub

    End Class

End Namespace
