' Defines a method attribute that carries a command string, an order number and an override flag,
' all set once by a constructor and exposed read-only. Because AllowMultiple is True, a single
' method may carry several of these attributes.
Namespace Jallavik.Framework.Core.ConsoleSupport.Attributes
  <System.AttributeUsage(System.AttributeTargets.Method, Inherited:=True, AllowMultiple:=True)> _
  Public Class ConsoleCommandAttribute : Inherits Attribute
#Region " Member variables "
    Private sCommand As String
    Private boOverride As Boolean
    Private iOrder As Integer
#End Region

#Region " Properties "
    Public ReadOnly Property Command As String
      Get
        Return sCommand
      End Get
    End Property
    Public ReadOnly Property [Override] As Boolean
      Get
        Return boOverride
      End Get
    End Property
    Public ReadOnly Property Order As Integer
      Get
        Return iOrder
      End Get
    End Property
#End Region

#Region " Construction "
    Public Sub New(ByVal sCommandNEW As String, ByVal iOrderNEW As Integer, ByVal boOverrideNEW As Boolean)
      sCommand = sCommandNEW
      iOrder = iOrderNEW
      boOverride = boOverrideNEW
    End Sub
    Public Sub New(ByVal sCommandNEW As String, ByVal iOrderNEW As Integer)
      Me.New(sCommandNEW, iOrderNEW, False)
    End Sub
    Public Sub New(ByVal sCommandNEW As String)
      ' Without an explicit order, Int32.MaxValue - 1 is used, which is larger than any explicit
      ' order below that value. Both shorter constructors set Override to False.
      Me.New(sCommandNEW, Int32.MaxValue - 1, False)
    End Sub
#End Region
  End Class
End Namespace
