Option Strict On

Namespace Jallavik.Framework.UI.Navajo.Core

#Region " Enumeratori... "

  Public Enum enStringContent
    Clean
    Dirty
  End Enum

  ''' <summary>
  ''' Inline text styles. Each member comment gives how it is rendered.
  ''' </summary>
  Public Enum enFStyle
    Emphasize  '=> sottolineata
    Strong     '=> grassetto
    Code       '=> codice
    Deleted    '=> barrata
    Inserted   '=>sottolineata,blue
    Marked     '=> Giallo
    Quoted     '=> incorniciata
    Small      '=> font più piccolo
  End Enum


#End Region

End Namespace
