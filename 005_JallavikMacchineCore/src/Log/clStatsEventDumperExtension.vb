' Adds statistics counters to event dumps, using the dictionary stored as global object
' "Stats.DS". The dictionary is fetched once, at construction. When it exists, the extension
' reports order 30 and exposes its own write and get handlers; otherwise the order comes from the
' base class.
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Log



Namespace Log


Public Class clStatsEventDumperExtension
    Inherits EventDumper.absEventDumperExtensionBase

    'variables
    Private dicStats As Dictionary(Of String, Integer)


    'constructors
    Public Sub New(cParentNEW As EventDumper.clEventDumper)
        MyBase.New(cParentNEW)

        ' Read only here, so a dictionary published later is never seen; Order and both handlers
        ' depend on this field.
        dicStats = Framework.App.BaseApp.Current.GlobalObject("Stats.DS")
    End Sub


    'properties
    Public Overrides ReadOnly Property Order() As Integer
        Get
            If dicStats IsNot Nothing Then
                Return 30
            End If

            Return MyBase.Order
        End Get
    End Property

    Public Overrides ReadOnly Property WriteHandler() As EventDumper.EventDumperWriteHandler
        Get
            ' Own handlers are used only for a positive order, so without the dictionary this
            ' rests on the base order.
            If Order > 0 Then
                Return AddressOf EventDumper_Write
            End If

            Return MyBase.WriteHandler
        End Get
    End Property

    Public Overrides ReadOnly Property GetHandler() As EventDumper.EventDumperGetHandler
        Get
            If Order > 0 Then
                Return AddressOf EventDumper_Get
            End If

            Return MyBase.GetHandler
        End Get
    End Property


    'methods
    Private Function EventDumper_Write(ByRef sbTarget As StringBuilder) As Boolean

        Try
            'append stats counters
            If dicStats IsNot Nothing AndAlso dicStats.Count > 0 Then
                Parent.AppendDumpTitle(sbTarget, "Statistics Counters", "clStatsEventDumperExtension")

                For Each oEntry In dicStats
                    Parent.AppendDumpDataRightAlign(sbTarget, oEntry.Key, oEntry.Value.ToString)
                Next
            End If

            ' A missing or empty dictionary still counts as success; False comes only from an
            ' exception.
            Return True

        Catch ex As Exception
            Parent.AppendDumpException(sbTarget, ex, "Stats Dumper Extension Exception")
            Return False
        End Try
    End Function

    Private Function EventDumper_Get(ByRef dicTarget As Dictionary(Of String, Object)) As Boolean

        Try
            If dicStats IsNot Nothing AndAlso dicStats.Count > 0 Then
                ' Adds the live dictionary itself, so later counter changes show through; an
                ' existing key makes Add throw into the catch.
                dicTarget.Add("Stats.Counters", dicStats)
            End If

            Return True

        Catch ex As Exception
            dicTarget.Add("Stats.Exception", ex.ToString)
            Return False
        End Try
    End Function
End Class

End Namespace
