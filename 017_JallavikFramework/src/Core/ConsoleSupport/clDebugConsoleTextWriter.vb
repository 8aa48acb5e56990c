Imports System.IO
Imports System.Text

Namespace Jallavik.Framework.Core.ConsoleSupport

  ''' <summary>
  ''' Class clDebugConsoleTextWriter.
  ''' Text writer bound to a parent console that silently discards everything written to it.
  ''' </summary>
  ''' <remarks></remarks>
  Public Class clDebugConsoleTextWriter
    Inherits TextWriter

    '
    ' Variables
    '
    Private cParent As BaseConsole

    '
    ' Properties
    '

    ''' <summary>
    ''' Get / Set Parent console object
    ''' </summary>
    ''' <value>Parent console object</value>
    ''' <returns>Parent console object</returns>
    ''' <remarks></remarks>
    Public Overridable Property Parent As BaseConsole
      Get
        Return cParent
      End Get
      Protected Set(value As BaseConsole)
        cParent = value
      End Set
    End Property

    ''' <summary>
    ''' The encoding used by this writer (always UTF8).
    ''' </summary>
    ''' <returns>UTF8 encoding</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Encoding As System.Text.Encoding
      Get
        ' Reported to callers only; nothing is ever encoded.
        Return System.Text.Encoding.UTF8
      End Get
    End Property

    '
    ' Methods
    '
    Public Overrides Sub Write(ByVal value As Char)

    End Sub

    ''' <summary>
    ''' Left empty together with Write(Char), so the overloads not overridden here, which the base
    ''' TextWriter routes into these, are discarded too.
    ''' </summary>
    Public Overrides Sub Write(ByVal value As String)

    End Sub

    ''' <summary>
    ''' No line terminator is written either; the whole call is dropped.
    ''' </summary>
    Public Overrides Sub WriteLine(ByVal value As String)

    End Sub

    '
    ' Constructors
    '

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="cParentNEW">Parent console object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal cParentNEW As BaseConsole)
      MyBase.New()

      ' Stored only; nothing written here ever reaches the parent.
      cParent = cParentNEW

    End Sub

  End Class

End Namespace
