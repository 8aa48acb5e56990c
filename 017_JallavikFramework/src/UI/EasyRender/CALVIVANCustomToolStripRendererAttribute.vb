' Attribute placed on classes, possibly several times per class and inherited by subclasses, that
' records a description, a theme kind and a location string. Both shorter constructors delegate to
' the three-argument one, which stores the values once, and the properties only read them back.
' Instances are ordered by description through CompareTo.
Imports System.Drawing
Namespace Jallavik.Framework.UI.EasyRender

#Region "CALVIVANCustomToolStripRendererAttribute"
    <AttributeUsage(AttributeTargets.Class, AllowMultiple:=True, Inherited:=True)>
    Public Class CALVIVANCustomToolStripRendererAttribute
        Inherits Attribute
        Implements IComparable(Of CALVIVANCustomToolStripRendererAttribute)

        Private sDescrizione As String
        Public ReadOnly Property Descrizione() As String
            Get
                Return sDescrizione
            End Get
        End Property

        Private sLocalizzazione As String
        Public ReadOnly Property Localizzazione() As String
            Get
                Return sLocalizzazione
            End Get
        End Property


        ''' <summary>
        ''' Kept as a Byte and cast back to ThemeType on each read of flUtente.
        ''' </summary>
        Private byFlUtente As Byte
        Public ReadOnly Property flUtente() As ThemeType
            Get
                Return CType(byFlUtente, ThemeType)
            End Get
        End Property

        Sub New(ByVal sDescrizioneNEW As String)
            Me.New(sDescrizioneNEW, ThemeType.NonSpecificato, String.Empty)
        End Sub

        ''' <summary>
        ''' Specificare il path senza "/" finale
        ''' </summary>
        Sub New(ByVal sDescrizioneNEW As String, ByVal sLocalizzazioneNEW As String)
            Me.New(sDescrizioneNEW, ThemeType.Utente, sLocalizzazioneNEW)
        End Sub

        Sub New(ByVal sDescrizioneNEW As String, ByVal byFlUtenteNEW As ThemeType, ByVal sLocalizzazioneNEW As String)
            ' CByte throws OverflowException if the ThemeType value lies outside 0 to 255.
            byFlUtente = CByte(byFlUtenteNEW)
            sDescrizione = sDescrizioneNEW
            sLocalizzazione = sLocalizzazioneNEW
        End Sub

        Public Function CompareTo(other As CALVIVANCustomToolStripRendererAttribute) As Integer Implements IComparable(Of CALVIVANCustomToolStripRendererAttribute).CompareTo
            ' Uses the culture-sensitive String.CompareTo, so a Nothing description on this
            ' instance throws.
            Return Descrizione.CompareTo(other.Descrizione)
        End Function


    End Class

#End Region

End Namespace
