' Attaches a command name, a description and a localisation to a method as read-only metadata, set
' once through either constructor and read back through the three properties.
Namespace Jallavik.Framework.Core.ConsoleSupport.Attributes
  ''' <summary>
  ''' AllowMultiple lets one method carry several descriptions, for instance one per command and
  ''' localisation.
  ''' </summary>
  <System.AttributeUsage(System.AttributeTargets.Method, Inherited:=True, AllowMultiple:=True)> _
Public Class ConsoleCommandDescriptionAttribute : Inherits Attribute
#Region " Member variables "
    ''' <summary>
    ''' These fields are assigned only in the three-argument constructor and never change
    ''' afterwards, so each attribute instance keeps the values it was built with.
    ''' </summary>
    Private sCommand As String
    Private sDescription As String
    Private sLocalisation As String
#End Region

#Region " Properties "
    Public ReadOnly Property Command As String
      Get
        Return sCommand
      End Get
    End Property
    Public ReadOnly Property Description As String
      Get
        Return sDescription
      End Get
    End Property
    Public ReadOnly Property Localisation As String
      Get
        Return sLocalisation
      End Get
    End Property
#End Region

#Region " Construction "
    Public Sub New(ByVal sCommandNEW As String, ByVal sDescriptionNEW As String)
      ' Localisation defaults to an empty string rather than Nothing.
      Me.New(sCommandNEW, sDescriptionNEW, String.Empty)
    End Sub
    ''' <summary>
    ''' Stores the arguments exactly as given, with no checks, so Nothing or empty values pass
    ''' straight through to the properties.
    ''' </summary>
    Public Sub New(ByVal sCommandNEW As String, ByVal sDescriptionNEW As String, ByVal sLocalisationNEW As String)
      sCommand = sCommandNEW
      sDescription = sDescriptionNEW
      sLocalisation = sLocalisationNEW
    End Sub
#End Region

  End Class
End Namespace
