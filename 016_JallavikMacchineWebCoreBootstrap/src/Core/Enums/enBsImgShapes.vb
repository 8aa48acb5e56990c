Namespace Core.Enums

    ''' <summary>
    ''' Members count up from 0, so none is 0 and adds no class. img_rounded is 1, img_circle is 2
    ''' and img_thumbnail is 3.
    ''' </summary>
    Public Enum enBsImgShapes As Byte

        none
        ''' <summary>
        ''' Permette di definire che deve essere inclusa la classe .img-rounded
        ''' che definisce un'immagine "smussata"
        ''' </summary>
        img_rounded
        ''' <summary>
        ''' Permette di definire che deve essere inclusa la classe .img-circle
        ''' che definisce un'immagine circolare
        ''' </summary>
        img_circle
        ''' <summary>
        ''' Permette di definire che deve essere inclusa la classe .img-thumbnail
        ''' che definisce un'immagine negli effetti "thumbnail"
        ''' </summary>
        img_thumbnail

    End Enum
End Namespace
