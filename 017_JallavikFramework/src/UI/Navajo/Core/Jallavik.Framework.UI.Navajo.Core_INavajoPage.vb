' Page contract: string parameters by key, a clNavajoFakeWebServer parent, its NAVPageAttribute, a
' title, HTML text, and Generate returning a string.
Option Strict On
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports System.Collections.Generic

Namespace Jallavik.Framework.UI.Navajo.Core
  Public Interface INavajoPage

    Property Parameters() As Dictionary(Of String, String)

    '''<summary>
    '''Riferimento al elemento di gestione
    '''</summary>
    Property Parent() As clNavajoFakeWebServer

    Property ParentAttribute() As NAVPageAttribute
    ReadOnly Property Title() As String
    Property HTML() As String

    Function Generate() As String

  End Interface
End Namespace
