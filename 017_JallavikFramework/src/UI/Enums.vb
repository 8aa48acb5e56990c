Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.UI

#Region " ENUMS "

#Region " ENUM-BorderStyles "

    ''' <summary>   
    '''   - None            : No visual effect
    '''   - SingleLine      : Simple black line
    '''   - Shadow          : Two line for Shadow effect
    '''   - Inset           : Visual effect for button inset
    '''   - Outset          : Visual effect for button outset
    '''   - Groove          :
    '''   - Ridge           :
    ''' </summary>
    Public Enum BorderStyles As Integer

        ''' <summary>Nessun effetto grafico applicato</summary>
        None

        ''' <summary>Visualizza una linea nera </summary>
        SingleLine

        ''' <summary>Visualizza due linee per creare un effetto grafico con l'ombra</summary>
        Shadow

        ''' <summary>Crea un effetto grafico per simulare un pulsante che rientra</summary>
        Inset

        ''' <summary>Crea un effetto "pulsante" in rilievo rispetto al piano</summary>
        Outset

        ''' <summary>Non utilizzato</summary>
        Groove

        ''' <summary>Non utilizzato</summary>
        Ridge

        Bottom

        Flat
    End Enum

#End Region

#Region " ENUM-FileDialogType "

    ''' <summary>   
    ''' Open or Save file
    ''' </summary>
    Public Enum FileDialogType As Integer

        ''' <summary>Tipo di ricerca per aprire il file</summary>
        OpenFileDlg

        ''' <summary>Tipo di ricerca per salvare il file</summary>
        SaveFileDlg

    End Enum

#End Region

#Region " ENUM-CaptionPositions "

    ''' <summary>   
    '''   - Top     : Caption at top
    '''   - Left    : Caption at left
    '''   - Bottom  : Caption at bottom
    '''   - Right   : Caption at right
    ''' </summary>
    Public Enum CaptionPositions As Integer

        ''' <summary>Didascalia posizionata in alto </summary>
        Top

        ''' <summary>Didascalia posizionata in basso</summary>
        Bottom

        ''' <summary>Didascalia posizionata a sinistra </summary>
        Left

        ''' <summary>Didascalia posizionata a destra</summary>
        Right
        ''' <summary>No caption: the pane shows its body only (005's panes).</summary>
        _Off
    End Enum

#End Region

#End Region

End Namespace
