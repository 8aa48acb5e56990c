Namespace AdminLTE.Core.Enums
  ''' <summary>
  ''' The colours 1 to 7 are plain numbers in the low three bits, not single bits. HasFlag(primary)
  ''' is therefore also true for success (3). Compare value And 7 instead. background_gradient (48)
  ''' is outline Or background. For example, success Or outline is 19.
  ''' </summary>
  <Flags()>
  Public Enum enAdCardVariants
    ''' <summary>
    ''' Nessuna variante
    ''' </summary>
    none = 0

    ''' <summary>
    ''' primary. Inserisce la variante primary
    ''' </summary>
    primary = 1

    ''' <summary>
    ''' secondary. Inserisce la variante secondary
    ''' </summary>
    secondary = 2

    ''' <summary>
    ''' success Inserisce la variante success
    ''' </summary>
    success = 3

    ''' <summary>
    ''' info Inserisce la variante info
    ''' </summary>
    info = 4

    ''' <summary>
    ''' warning Inserisce la variante warning
    ''' </summary>
    warning = 5

    ''' <summary>
    ''' danger Inserisce la variante danger
    ''' </summary>
    danger = 6

    ''' <summary>
    ''' dark Inserisce la variante dark
    ''' </summary>
    dark = 7

    ''' <summary>
    ''' "outline"
    ''' </summary>
    outline = 16

    ''' <summary>
    ''' background Inserisce un colore di primo piano. 
    ''' </summary>
    background = 32

    ''' <summary>
    ''' background_gradient dà un colore  di primo piano in una gradazione.  
    ''' </summary>
    background_gradient = 48

    ''' <summary>
    ''' collapse
    ''' </summary>
    collapse = 256

    ''' <summary>
    ''' remove
    ''' </summary>
    remove = 4096

    ''' <summary>
    ''' maximize
    ''' </summary>
    maximize = 16384
  End Enum 'enAdCardVariants
End Namespace
