' Holds a small fixed set of image dimension standards, each with a width, a height, a short type
' code and an optional description. The constructors are private, so the only instances are the
' five built lazily by the shared properties and cached in the shared fields. The overloaded = and
' <> operators compare a standard directly with an Image by size, in either operand order.
Namespace Jallavik.Framework.Core

  Public NotInheritable Class clImageStandard

#Region " Member variables "
#Region " -- Special, standard references "
    Private Shared cA4 As clImageStandard
    Private Shared cA5 As clImageStandard
    Private Shared cFormato16_9 As clImageStandard
    Private Shared cAPS_C As clImageStandard

    Private Shared cLogo As clImageStandard
#End Region
    Private iWidth As Integer
    Private iHeight As Integer
    Private sType As String
    Private sDescription As String
#End Region

#Region " Construction "
#Region " ---- Public common standards (as properties) "
    Public Shared ReadOnly Property A4 As clImageStandard
      Get
        ' The instance is created on first access and cached, so every later read returns the same
        ' instance.
        If cA4 Is Nothing Then cA4 = New clImageStandard(210, 297, "PIC", "A4")
        Return cA4
      End Get
    End Property
    Public Shared ReadOnly Property A5 As clImageStandard
      Get
        ' Width is 210 and height is 148, so unlike A4 this standard is wider than it is tall.
        If cA5 Is Nothing Then cA5 = New clImageStandard(210, 148, "A5L", "A5")
        Return cA5
      End Get
    End Property
    Public Shared ReadOnly Property Formato16_9 As clImageStandard
      Get
        ' Width and Height hold the ratio terms themselves, so = with an image is True only for an
        ' image exactly 16 by 9.
        If cFormato16_9 Is Nothing Then cFormato16_9 = New clImageStandard(16, 9, "169", "16:9")
        Return cFormato16_9
      End Get
    End Property
    Public Shared ReadOnly Property APS_C As clImageStandard
      Get
        If cAPS_C Is Nothing Then cAPS_C = New clImageStandard(3, 2, "APS", "APS-C")
        Return cAPS_C
      End Get
    End Property
    Public Shared ReadOnly Property Logo As clImageStandard
      Get
        ' This uses the three-argument constructor, so the description is empty and ToString
        ' returns just "472x236".
        If cLogo Is Nothing Then cLogo = New clImageStandard(472, 236, "LOG")
        Return cLogo
      End Get
    End Property
#End Region

    Private Sub New(ByVal iWidthNEW As Integer, ByVal iHeightNEW As Integer, ByVal sTypeNEW As String)
      Me.New(iWidthNEW, iHeightNEW, sTypeNEW, String.Empty)
    End Sub
    Private Sub New(ByVal iWidthNEW As Integer, ByVal iHeightNEW As Integer, ByVal sTypeNEW As String, ByVal sDescriptionNEW As String)
      iWidth = iWidthNEW
      iHeight = iHeightNEW
      sType = sTypeNEW
      sDescription = sDescriptionNEW
    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property Width As Integer
      Get
        Return iWidth
      End Get
    End Property
    Public ReadOnly Property Height As Integer
      Get
        Return iHeight
      End Get
    End Property
    Public ReadOnly Property Type As String
      Get
        Return sType
      End Get
    End Property
#End Region

#Region " Methods "
    Public Overrides Function ToString() As String
      ' With a description, A4 prints as "A4 (210x297)"; without one, only the dimensions appear.
      If String.IsNullOrEmpty(sDescription) Then Return String.Format("{0}x{1}", Width, Height)
      Return String.Format("{0} ({1}x{2})", sDescription, Width, Height)
    End Function
#End Region

#Region " Operators "
    Public Overloads Shared Operator =(ByVal cStandard As clImageStandard, ByVal cImage As Image) As Boolean
      ' Only width and height are compared; the type code and description are ignored. A Nothing
      ' operand raises NullReferenceException when its members are read.
      If cStandard.Width = cImage.Width AndAlso cStandard.Height = cImage.Height Then Return True
      Return False
    End Operator
    Public Overloads Shared Operator =(ByVal cImage As Image, ByVal cStandard As clImageStandard) As Boolean
      If cStandard.Width = cImage.Width AndAlso cStandard.Height = cImage.Height Then Return True
      Return False
    End Operator
    Public Overloads Shared Operator <>(ByVal cStandard As clImageStandard, ByVal cImage As Image) As Boolean
      ' This returns the exact opposite of =, since Visual Basic requires = and <> to be
      ' overloaded in pairs.
      If cStandard.Width = cImage.Width AndAlso cStandard.Height = cImage.Height Then Return False
      Return True
    End Operator
    Public Overloads Shared Operator <>(ByVal cImage As Image, ByVal cStandard As clImageStandard) As Boolean
      If cStandard.Width = cImage.Width AndAlso cStandard.Height = cImage.Height Then Return False
      Return True
    End Operator
#End Region

  End Class

End Namespace
