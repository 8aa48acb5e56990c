#Region " Option Explicit "

Option Explicit On
Option Infer Off
Option Strict On

#End Region

#Region " Imports "

Imports Jallavik.Macchine.Web.Pages.Core.Enums
Imports System.Collections.Generic

#End Region

#Region " Interfacce "

Namespace Core.Interfaces

    ''' <summary>
    ''' Rappresenta l'interfaccia minimale per la gestione della REPORT in memory template engine
    ''' </summary>
    Public Interface ISupportPrintReportQueue

        ''' <summary>
        ''' Uses the state codes of enPrintReportState.
        ''' </summary>
        Property CurrentState As enPrintReportState
        ''' <summary>
        ''' May hold several enPrintReportOperations flags at once.
        ''' </summary>
        Property CurrentOperation As enPrintReportOperations

        ReadOnly Property IsProcessable As Boolean
        ReadOnly Property IsReadOnly As Boolean

        ''' <summary>
        ''' A Queue, so reports come out in the order they were added.
        ''' </summary>
        Property PrintReportQueue As Queue(Of clPrintReport)

    End Interface

End Namespace

#End Region
