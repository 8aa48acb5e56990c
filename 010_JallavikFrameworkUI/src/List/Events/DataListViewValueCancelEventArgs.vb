Imports System.Data.Entity
Imports Jallavik.Framework.Data.Entities

Namespace List.Events
    ''' <summary>
    ''' Data List view value Cancel Event Arguments
    ''' </summary>
    Public Class DataListViewValueCancelEventArgs(Of TEntityBase As EntityBase,
                                                    TContext As DbContext)
        Inherits DataListViewCancelEventArgs(Of TEntityBase, TContext)


#Region "Properties"

        ''' <summary>
        ''' Formated Value as an object which is usually a <see cref="String"/> such as "My String".  When manipulating
        ''' the <see cref="Value"/> you must hope that the return obect of the event is either an ambigeous <see cref="Object"/>
        ''' or a <see cref="String"/>
        ''' </summary>
        Public Overridable Property Value As Object

        ''' <summary>
        ''' The Column the formated Value is to be displayed.  Please note that this <see cref="Column"/> is of 
        ''' the finalized column name even though the <see cref="BindableGenerator"/> will return the property
        ''' as Alias such as "Gender.GenderCode".  This parameter will be "GenderCode".
        ''' </summary>
        Public Overridable Property Column As String
            Get
                ' Column can be set only at construction or by a derived class, while Value and
                ' Format have public setters that handlers may change.
                Return sColumn
            End Get
            Protected Set(value As String)
                sColumn = value
            End Set
        End Property

        ''' <summary>
        ''' The format of the <see cref="Column"/> to be used in the parser.  Please note that this MAY be
        ''' <c>Nothing</c>.
        ''' </summary>
        Public Overridable Property Format As String
            Get
                ' This can be Nothing, both when passed in and when a handler clears it. Code that
                ' parses the value must allow for that.
                Return sFormat
            End Get
            Set(value As String)
                sFormat = value
            End Set
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' Creates a new instance of DataListViewValueCancelEvent 
        ''' </summary>
        ''' <param name="cCurrentNEW"></param>
        ''' <param name="cContextNEW"></param>
        ''' <param name="sConnectionKeyNEW"></param>
        ''' <param name="objValueNEW"></param>
        ''' <param name="sFormatNEW"></param>
        ''' <param name="sColumnNEW"></param>
        Public Sub New(ByRef cCurrentNEW As TEntityBase, ByRef cContextNEW As TContext,
                       ByVal sConnectionKeyNEW As String, ByRef objValueNEW As Object, ByRef sFormatNEW As String, ByRef sColumnNEW As String)
            ' The record, context and key go to the base unchanged; only the value, format and
            ' column are kept here.
            MyBase.New(cCurrentNEW, cContextNEW, sConnectionKeyNEW)
            ' The backing fields are written directly, so an overridden setter is not run during
            ' construction.
            _Value = objValueNEW
            sFormat = sFormatNEW
            ' Column is stored as given, and the constructor does not check or shorten it.
            sColumn = sColumnNEW
        End Sub

#End Region

#Region "Private Data"

        Private sColumn As String
        Private sFormat As String

#End Region

    End Class
End Namespace
