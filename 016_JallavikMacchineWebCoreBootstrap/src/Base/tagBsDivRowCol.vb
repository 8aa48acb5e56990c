' The machinery program's pages name it in this part's namespace;
' the same class as 001's tagBsDivRowCol (the ADR pages' Bootstrap library).
Imports Enums = Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports System.Text

Namespace Base
''' <summary>Creates a bootstrap Row Column inside a bootstrap row and bootstrap container in a web page. This is a navajo div with added bootstrap properties</summary>
Public Class tagBsDivRowCol
    Inherits Framework.UI.Navajo.Base.tagDiv


    ''' <summary>
    ''' Same as the two-argument form, with no extra class appended.
    ''' </summary>
    Public Shared Function GetClassName(bySizes() As Enums.enBsColSize) As String
        Return GetClassName(bySizes, String.Empty)
    End Function

    ''' <summary>
    ''' Turns each size into one column class: the high four bits of its value choose the breakpoint
    ''' prefix and the low four bits the span. For example, 52 (48 + 4) gives "col-md-4", and 16
    ''' gives "col-" plus "1", that is "col-1". The classes are separated by spaces and sClass comes
    ''' last.
    ''' </summary>
    Public Shared Function GetClassName(bySizes() As Enums.enBsColSize, sClass As String) As String
        Dim oClass As New System.Text.StringBuilder(100)
        ' The masks run high nibble first, so the prefix is appended before the number.
        Dim aBinariesSize() As Byte = New Byte() {240, 15}
        For Each byTmpSize As Enums.enBsColSize In bySizes
            ' A zero size adds nothing, not even a separator.
            If byTmpSize <> Nothing Then
                For Each byBinary As Byte In aBinariesSize
                    Select Case CType(byTmpSize, Integer) And byBinary
                        Case 16
                            oClass.Append("col-")
                        Case 32
                            oClass.Append("col-sm-")
                        Case 48
                            oClass.Append("col-md-")
                        Case 64
                            oClass.Append("col-lg-")
                        Case 80
                            oClass.Append("col-xl-")
                        ' Compared with an Integer, Nothing means 0: an empty nibble appends "1",
                        ' so a zero low nibble means a span of 1.
                        Case Nothing
                            oClass.Append("1")
                        Case Else
                            ' Low-nibble values 1 to 15 are written as the span number itself.
                            oClass.Append((CType(byTmpSize, Integer) And byBinary).ToString())
                    End Select
                Next
                ' Each class ends in a space, so sizes 38 and 52 read "col-sm-6 col-md-4 ".
                oClass.Append(" ")
            End If
        Next
        ' sClass follows one more space, leaving two blanks after the last size class, since only
        ' the ends are trimmed.
        If Not String.IsNullOrEmpty(sClass) Then
            oClass.Append(" ")
            oClass.Append(sClass)
        End If
        ' Trim drops the trailing separator; an empty or all-zero bySizes with no sClass yields an
        ' empty string.
        Return oClass.ToString().Trim()
    End Function

#Region "CONSTRUCTOR"
    ''' <summary>
    ''' The overloads fill a missing class, id and style with empty strings and missing attributes
    ''' with Nothing, then chain to the last constructor.
    ''' </summary>
    Sub New(bySizes() As Enums.enBsColSize, ByRef cParentTagNEW As tagBsDivRow)
        Me.New(bySizes, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(bySizes() As Enums.enBsColSize, ByRef cParentTagNEW As tagBsDivRow, sClassNEW As String)
        Me.New(bySizes, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(bySizes() As Enums.enBsColSize, ByRef cParentTagNEW As tagBsDivRow, sClassNEW As String, sIDNEW As String)
        Me.New(bySizes, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Sub New(bySizes() As Enums.enBsColSize, ByRef cParentTagNEW As tagBsDivRow, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Me.New(bySizes, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
    End Sub
    Sub New(bySizes() As Enums.enBsColSize, ByRef cParentTagNEW As tagBsDivRow, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bySizes, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(bySizes() As Enums.enBsColSize, ByRef cParentTagNEW As tagBsDivRow, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bySizes, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(bySizes() As Enums.enBsColSize, ByRef cParentTagNEW As tagBsDivRow, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bySizes, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
    End Sub
    Sub New(bySizes() As Enums.enBsColSize, ByRef cParentTagNEW As tagBsDivRow, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        ' The div's class comes wholly from GetClassName, so sClassNEW follows the size classes.
        MyBase.New(cParentTagNEW, GetClassName(bySizes, sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)
    End Sub
#End Region

End Class
End Namespace
