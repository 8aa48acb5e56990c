' Event data for a cancellable filtering step over a typed DataTable: the table is fixed at
' construction, while handlers may set Cancel, replace the Rows array or change the
' DataViewRowState filter.
Imports System.ComponentModel
Imports System.Data

Public Class DataObjectCommandHelperFilterCancelEventArgs(Of TDataRow As DataRow, TDataTable As DataTable)
    Inherits CancelEventArgs

#Region "Fields"

    Private tableTable As TDataTable
    Private rowsRows As TDataRow()
    Private iState As DataViewRowState

#End Region

#Region "Properties"

    Public ReadOnly Property Table() As TDataTable
        Get
            Return tableTable
        End Get
    End Property

    ''' <summary>
    ''' Nothing until a handler or caller assigns it; the setter lets a handler supply its own row
    ''' set.
    ''' </summary>
    Public Property Rows() As TDataRow()
        Get
            Return rowsRows
        End Get
        Set(ByVal value As TDataRow())
            rowsRows = value
        End Set
    End Property

    Public Property State() As DataViewRowState
        Get
            Return iState
        End Get
        Set(ByVal value As DataViewRowState)
            iState = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Costruttore privato utilizzato per incapsulare
    ''' l'inizializzazione LocalDefault delle Property
    ''' </summary>
    Private Sub New()
        MyBase.New()

        rowsRows = Nothing
        Me.Cancel = False
    End Sub

    ''' <summary>
    ''' Costruttore dell'oggetto standard
    ''' </summary>
    Public Sub New(ByVal tableTableNew As TDataTable)
        ' Defaults State to DataViewRowState.None, so no row-state filter is chosen unless State
        ' is set later.
        Me.New(tableTableNew, DataViewRowState.None)
    End Sub

    ''' <summary>
    ''' Costruttore dell'oggetto
    ''' </summary>
    Public Sub New(ByVal tableTableNew As TDataTable, _
                   ByVal iStateNew As DataViewRowState)
        ' Runs the private constructor first so Rows starts as Nothing and Cancel as False before
        ' the table and state are stored.
        Me.New()

        tableTable = tableTableNew
        iState = iStateNew
    End Sub


#End Region

End Class
