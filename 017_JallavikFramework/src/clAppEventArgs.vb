Imports System.ComponentModel


Namespace Jallavik.Framework
    ''' <summary>
    ''' Classe che gestisce gli argomenti passati per gli eventi del FrameXXXX
    ''' che necessitano di ricevere generici dati ORGANIZZATI dentro una stessa classe.
    ''' </summary>
    ''' <typeparam name="T">Tipo dei dati da passare</typeparam>
    Public Class EventArgs(Of T)

        Inherits System.EventArgs


        'STRUTTURALI------------------------------------------------------------
        Private TValue As T
        ''' <summary>
        ''' Value has a public setter, so a handler can replace the payload and the code that raised
        ''' the event reads the new value afterwards.
        ''' </summary>
        Public Property Value As T
            Get
                Return Me.TValue
            End Get
            Set(value As T)
                Me.TValue = value
            End Set
        End Property


        'COSTRUTTORE------------------------------------------------------------
        Public Sub New()
            MyBase.New()
            ' Nothing gives the default of T: zero or False for value types, a null reference
            ' otherwise.
            Value = Nothing
        End Sub
        Public Sub New(val As T)
            MyBase.New()
            Value = val
        End Sub

    End Class
End Namespace


Namespace Jallavik.Framework
    ''' <summary>
    ''' Classe che gestisce gli argomenti passati per gli eventi del FrameXXXX
    ''' che necessitano di ricevere generici dati ORGANIZZATI dentro una stessa classe.
    ''' </summary>
    ''' <typeparam name="T">Tipo dei dati da passare</typeparam>
    Public Class CancelEventArgs(Of T)

        Inherits System.ComponentModel.CancelEventArgs


        'STRUTTURALI------------------------------------------------------------
        Private TValue As T
        ''' <summary>
        ''' Same payload as EventArgs(Of T), plus the inherited Cancel flag, which a handler sets to
        ''' stop the action being raised.
        ''' </summary>
        Public Property Value As T
            Get
                Return Me.TValue
            End Get
            Set(value As T)
                Me.TValue = value
            End Set
        End Property


        'COSTRUTTORE------------------------------------------------------------
        Public Sub New()
            MyBase.New()
            Value = Nothing
        End Sub
        Public Sub New(val As T)
            MyBase.New()
            Value = val
        End Sub

    End Class

End Namespace
