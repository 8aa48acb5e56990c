' Keeps one shared scheduler per closed generic type T. The parameterized Current creates it on
' first use from a given type through Activator, and the parameterless Current returns it. The
' parameterless form throws until that creation has happened.
Imports System.ComponentModel

Namespace Jallavik.Framework.Core.Time.Scheduler

    ''' <summary>
    ''' Gestore di trigger raggruppati in task
    ''' </summary>
    Public Class clTaskScheduler(Of T As clTaskScheduler)

#Region "SINGLETON"

        Private Shared cCurrent As T

        Public Shared ReadOnly Property Current As T
            Get
                If cCurrent Is Nothing Then
                    Throw New Exception("clTaskScheduler.Current cannot be nothing")
                End If
                Return cCurrent
            End Get
        End Property

        ''' <summary>
        ''' Creation only happens while nothing is stored and t is clTaskScheduler itself or derives
        ''' directly from it. Otherwise the stored value, which may still be Nothing, comes back
        ''' unchanged.
        ''' </summary>
        Public Shared ReadOnly Property [Current](ByVal t As Type) As T
            Get
                'SINGLETON
                If cCurrent Is Nothing And (t Is GetType(clTaskScheduler) Or t.BaseType Is GetType(clTaskScheduler)) Then
                    'CREATO E RESO DISPONIBILE
                    cCurrent = CType(Activator.CreateInstance(t), T)
                End If

                'RESTITUISCE
                Return cCurrent
            End Get
        End Property

#End Region

    End Class

End Namespace
