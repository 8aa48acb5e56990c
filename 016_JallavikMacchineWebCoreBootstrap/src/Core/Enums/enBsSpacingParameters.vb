Namespace Core.Enums

    ''' <summary>
    ''' Enumeratore che indica le proprietà supportate da Bootstrap per gestire "margin" e "padding"
    ''' </summary>
    ''' <remarks>
    ''' Qui le info di dettaglio possono essere approfondite qui: http://getbootstrap.com/css/
    ''' e qui http://getbootstrap.com/css/#helper-classes-margin-padding
    ''' A noi ci interessa gestirle come enumeratore  nella classe "Base" delle specializzazioni.
    ''' </remarks>
    Public Enum enBsSpacingProperties As Byte

        ''' <summary>
        ''' identifca la classe “m” per impostare l'attributo "margin"
        ''' </summary>
        margin

        ''' <summary>
        ''' identifca la classe “p” per impostare l'attributo "padding"
        ''' </summary>
        padding

    End Enum


    ''' <summary>
    ''' Enum che servono per sapere a "quale lato o combinazione" deve essere applicata la proprietà 
    ''' ossia da quale lato fare in modo che sia applicata la classe margin (o padding).
    ''' </summary>
    <Flags> Public Enum enBsSpacingSides As Byte

        ''' <summary>
        ''' Identifica tutti i lati
        ''' </summary>
        all

        ''' <summary>
        ''' Identifica il marging o padding "sinistro"
        ''' </summary>
        ''' <remarks>
        ''' Imposta la classe .m-l-* o .p-l-* were * is between 0 and 5
        ''' </remarks>
        left = &H1

        ''' <summary>
        ''' Identifica il marging o padding "padding superiore" (top)
        ''' </summary>
        ''' <remarks>
        ''' Imposta la classe .m-t-* o .p-t-*
        ''' </remarks>
        top = &H2

        ''' <summary>
        ''' Identifica il marging o padding "padding inferiore" (bottom)
        ''' </summary>
        ''' <remarks>
        ''' Imposta la classe .m-b-* o .p-b-*
        ''' </remarks>
        bottom = &H4

        ''' <summary>
        ''' Identifica il marging o padding "padding destro" 
        ''' </summary>
        ''' <remarks>
        ''' Imposta la classe .m-r-* o .p-r-* 
        ''' </remarks>
        right = &H8

    End Enum


    ''' <summary>
    ''' Enumeratore della spaziatura della proprietà (marging o padding).
    ''' </summary>
    Public Enum enBsSpacingSizes As Byte
        ''' <summary>
        ''' none is 0, and the spacers count on implicitly: spacer025 is 1, spacer050 is 2,
        ''' spacer100 is 3, spacer150 is 4 and spacer300 is 5. Because spacerauto is pinned at 255,
        ''' the largest Byte, any size added after spacer300 takes 6, 7 and so on without colliding
        ''' with auto. Inserting a member in the middle shifts every later number.
        ''' </summary>
        none

        ''' <summary>
        ''' Identifica un'area con spazio paro a .25 rem
        ''' </summary>
        spacer025
        ''' <summary>
        ''' Identifica un'area con spazio paro a .50 rem
        ''' </summary>
        spacer050
        ''' <summary>
        ''' Identifica un'area con spazio paro a 1 rem
        ''' </summary>
        spacer100
        ''' <summary>
        ''' Identifica un'area con spazio paro a 1.5 rem
        ''' </summary>
        spacer150
        ''' <summary>
        ''' Identifica un'area con spazio paro a 3 rem
        ''' </summary>
        spacer300
        ''' <summary>
        ''' Identifica un'area con spazio paro identificato con "*-auto"
        ''' </summary>
        spacerauto = 255 'In questo modo non possiamo avere duplicate  values per spacer000, l'auto avrà comunque sempre il valore più alto previstro per l'enum (255)

    End Enum

End Namespace
