Imports Jallavik.Macchine.Core
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core.Resources
Imports R = Jallavik.Macchine.Core.Resources.Resources

Namespace Global.Jallavik.Macchine.App

    ''' <summary>
    ''' Product theme. It overrides the listed images, the icon, the date formats and some colors;
    ''' every other element is taken from ThemeManager.
    ''' </summary>
    Public Class CEMThemeManager
        Inherits ThemeManager

        ''' <summary>
        ''' Restituisce un oggetto <see cref="System.Drawing.Image"></see> relativa 
        ''' all'oggetto specificato dal parametro byStyle.
        ''' </summary>
        ''' <param name="byStyle">Tipo di oggetto richiesto.</param>
        ''' <value>Oggetto <see cref="System.Drawing.Image"></see> da restituire.</value>
        ''' <remarks>
        ''' I possibili valori del parametro byStyle, definiti dall'enumerato <see cref="ApplicationUIElement"></see> sono:
        ''' <example>
        ''' <code>
        ''' enum ApplicationUIElement
        '''     ImageBackGround             ' Immagine principale della finestra iniziale (formSplash)
        '''     ImageBackGroundForm         ' Immagine di sfondo dei vari form
        '''     ImageBackGroundWelcome      ' Immagine di sfondo della finestra Welcome
        '''     ImageLoader01               ' Immagine pendolo/monete attorno al logo prodotto (standard) [x]
        '''     Loader02                ' Loader "cinque pallini rotondi colorati [triade]"
        '''     LoaderForm              ' animazione bianca/rotonda in semitrasparenza (applicata a frmLogin, ad esempio)
        '''     Loader04                ' Immagine animata pendolo/monete attorno al logo prodotto (modificato) [x]
        '''     ImageBackgroundWinTitle     ' Immagine di sfondo della Win affiancata al logo prodotto [x]
        '''     ImageBackgroundArrow        ' Freccia grigia utilizzata prevalentemente dalle toolbar dei form [x]
        '''     ImageBackgroundToolBar      ' [NON USATA]
        '''     ImageBackgroundTape         ' font cinese floreale in semitrasparenza (applicata a frmLogin, ad esempio)
        '''     ImageProductSmall           ' Logo prodotto piccolo (standard)
        '''     ImageProductLarge           ' Logo prodotto grande (standard)
        '''     ImageToolbar                ' Immagine che compare all'inizio di ogni toolbar
        '''     ImageReportBase             ' Immagine di base per la composizione di un banner o un'etichetta immagine di un report
        ''' End Enum
        ''' </code>
        ''' </example>
        ''' </remarks>
        Public Overrides ReadOnly Property ApplicationImage(ByVal byStyle As ApplicationUIElement) As System.Drawing.Image
            Get
                ' Only these four elements have product-specific images. Every other value of
                ' byStyle, including those listed above, comes from the base theme.
                Select Case byStyle
                    Case ApplicationUIElement.ImageLoader01
                        Return R.loader01
                    Case ApplicationUIElement.Loader04
                        Return R.loader04
                    Case ApplicationUIElement.ImageBackgroundWinTitle
                        Return R.bgWinTitle01
                    Case ApplicationUIElement.ImageReportBase
                        ' The report base image is fetched by resource name through BaseApp, not
                        ' from the strongly typed resources used by the other cases.
                        Return BaseApp.GetResource(Of System.Drawing.Image)("rptNoprwCEM")
                    Case Else
                        Return MyBase.ApplicationImage(byStyle)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Restituisce un oggetto <see cref="System.Drawing.Icon"></see> relativa 
        ''' all'oggetto specificato dal parametro byStyle.
        ''' </summary>
        ''' <param name="byStyle">Tipo di icona richiesta.</param>
        ''' <value>Oggetto <see cref="System.Drawing.Icon"></see> da restituire.</value>
        ''' <remarks>
        ''' I possibili valori del parametro byStyle, definiti dall'enumerato <see cref="ApplicationUIElement"></see> sono:
        ''' <example>
        ''' <code>
        ''' enum ApplicationUIElement
        '''     IcoFrames                   ' Icona base di tutti i form
        '''     IcoCalendar                 ' Icona base della form "[Seleziona Periodo]" (JallaVik.Windows.frmCalendarPeriod)
        '''     IcoTimestamp                ' [NON UTILIZZATA]
        '''     IcoFrameAbout               ' Icona base della form "[Su JallaVik ...]" (JallaVik.Windows.frmAbout)
        '''     IcoFrameUpdater             ' Icona base della form "[Aggiornamento software]" (JallaVik.Windows.frmUpdater)
        '''     IcoFrameLogin               ' Icona base della form "[Login ...]" (JallaVik.Windows.frmLogin)
        '''     IcoFrameChangePassword      ' Icona base della form "[Modica password]" (JallaVik.Windows.frmChangePassword)
        '''     IcoCalendarDay              ' Icona di default del giorno del calendario (JallaVik.Windows.frmCalendarPeriod)
        '''     IcoToday                    ' [NON UTILIZZATA]
        '''     IcoFrameInstallation        ' Icona base della form "[Dati della installazione]" (JallaVik.Windows.frmAbout)
        '''     IcoFrameReportWizard        ' Icona base della form "[Print Wizard]" (JallaVik.Windows.frmReportWizard)
        ''' End Enum
        ''' </code>
        ''' </example>
        ''' </remarks>
        Public Overrides ReadOnly Property ApplicationIcon(ByVal byStyle As ApplicationUIElement) As System.Drawing.Icon
            Get
                ' The same icon is returned for every byStyle, so the form-specific icons listed
                ' above are not distinguished here.
                Return R.frmCEMICO
            End Get
        End Property


        ''' <summary>
        ''' Restituisce una stringa contenente la maschera del formato data da applicare all'oggetto DataTimePicker.
        ''' </summary>
        ''' <param name="byStyle">Tipo della maschera del formato data richiesta <see cref="ApplicationUIElement"></see></param>
        ''' <value>Tipo di formato data richiesta.</value>
        ''' <remarks>Se il formato data richiesto è
        ''' <example>
        ''' <code>
        ''' ApplicationUIElement.DateFormatControl
        ''' </code>
        ''' </example>
        ''' viene restituito il formato dd.MM.yyyy HH:mm:ss, negli altri casi viene restituito dd.MM.yyyy</remarks>
        Public Overrides ReadOnly Property ApplicationDateFormat(ByVal byStyle As ApplicationUIElement) As String
            Get
                ' Only DateFormatControl includes the time of day, on a 24-hour clock (HH). Every
                ' other element gets the date alone: day, month and four-digit year separated by
                ' dots.
                If byStyle = ApplicationUIElement.DateFormatControl Then
                    Return "dd.MM.yyyy HH:mm:ss"
                End If
                Return "dd.MM.yyyy"
            End Get
        End Property

        ''' <summary>
        ''' Restituisce un oggetto <see cref="System.Drawing.Color"></see> 
        ''' relativo al colore richiesto.
        ''' </summary>
        ''' <param name="byStyle">Tipo di colore richiesto.</param>
        ''' <value>Oggetto <see cref="System.Drawing.Color"></see> da restituire.</value>
        ''' <remarks>
        ''' I possibili valori del parametro byStyle, definiti dall'enumerato <see cref="ApplicationUIElement"></see> sono:
        ''' <example>
        ''' <code>
        ''' enum ApplicationUIElement
        '''     ColorNormal                 ' Colore di ford principale: "azzurro chiaro"
        '''     ColorHighlight              ' Colore di selezione controlli: "viola chiaro"
        '''     ColorDisabled               ' NON UTILIZZATA
        '''     ColorReverse                ' Colore inverso della form (standard win form)
        '''     ColorWarning                ' Colore della form quando in stato Active (beta)
        '''     ColorDebug                  ' Colore della form in modalità debug
        '''     ColorDarkShadow             ' Colore della ombreggiatura delle form
        '''     ColorLightShadow            ' Colore della ombreggiatura delle form (beta)
        '''     ColorToolBarBackground      ' Colore di sfondo della Toolbar
        '''     ColorButtonBorder           ' Colore dei bordi dei bottoni delle varie form
        ''' End Enum
        ''' </code>
        ''' </example>
        ''' </remarks>
        Default Public Overrides ReadOnly Property ApplicationColor(ByVal byStyle As ApplicationUIElement) As System.Drawing.Color
            Get
                ' FromArgb with three arguments gives an opaque color (alpha 255).
                ' ToolBarBackground and DarkShadow share the same gray. ButtonBorder follows the
                ' Windows system palette, so it changes with the OS theme. Every other element,
                ' including Normal, Warning and Debug, gets the same light blue, so those cannot
                ' be told apart by color.
                Select Case byStyle
                    Case ApplicationUIElement.ColorHighlight
                        Return Drawing.Color.FromArgb(200, 200, 255)
                    Case ApplicationUIElement.ColorToolBarBackground
                        Return Drawing.Color.FromArgb(192, 192, 192)
                    Case ApplicationUIElement.ColorButtonBorder
                        Return Drawing.SystemColors.ControlDark
                    Case ApplicationUIElement.ColorDarkShadow
                        Return Drawing.Color.FromArgb(192, 192, 192)
                    Case Else
                        Return Drawing.Color.FromArgb(230, 230, 255)
                End Select
            End Get
        End Property
    End Class
End Namespace
