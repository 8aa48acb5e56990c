' Cancelable event arguments that carry a typed table together with a row-state filter and a sort
' order. Handlers can read the table, set the matching rows, adjust State and Order, or set Cancel
' to stop the step.
Imports System.ComponentModel

Namespace Events

    Public Class DataObjectCommandHelperFilterCancelEventArgs(Of TDataRow As {DataRow}, TDataTable As {DataTable})
        Inherits  CancelEventArgs

#Region "public properties"


        Public ReadOnly Property Table() As TDataTable
            Get
                Return tableTable
            End Get
        End Property


        Public Property Rows() As TDataRow()
            Get
                Return rowsRows
            End Get
            Set(value As TDataRow())
                rowsRows = value
            End Set
        End Property


        Public Property State() As DataViewRowState
            Get
                Return iState
            End Get
            Set(value As DataViewRowState)
                iState = value
            End Set
        End Property


        Public Property Order() As String
            Get
                Return sOrder
            End Get
            Set(value As String)
                sOrder = value
            End Set
        End Property

#End Region

#Region "private variables"

        ''' <summary>
        ''' Set only through the constructors, so Table stays fixed for the life of the arguments.
        ''' </summary>
        Dim tableTable As TDataTable
        Dim rowsRows As TDataRow() = Nothing
        Dim iState As DataViewRowState
        Dim sOrder As String

#End Region

#Region "constructors"

        ''' <summary>
        ''' Every public constructor chains here, so Cancel always starts as False.
        ''' </summary>
        Private Sub New()
            MyBase.New()
            Cancel = False
        End Sub

        Public Sub New(ByVal tableTableNew As TDataTable)
            ' With only a table, State defaults to DataViewRowState.None and Order to an empty
            ' string.
            Me.New(tableTableNew, DataViewRowState.None, String.Empty)
        End Sub

        Public Sub New(ByVal tableTableNew As TDataTable, iStateNew As DataViewRowState)
            Me.New(tableTableNew, iStateNew, String.Empty)

        End Sub

        ''' <summary>
        ''' The stored values are taken as given, with no checks. Rows stays Nothing until a handler
        ''' sets it.
        ''' </summary>
        Public Sub New(ByVal tableTableNew As TDataTable, iStateNew As DataViewRowState, sOrderNew As String)
            Me.New

            tableTable = tableTableNew
            iState = iStateNew
            sOrder = sOrderNew
        End Sub

#End Region

    End Class

End Namespace
