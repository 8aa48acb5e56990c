' A member written from its caller: rptCartello.EvokeCustomMethod runs
' it when the sign window (015's frmDocCartello) asks for "JallavikCenterImage" with the picture's
' Width and Height. No .rpt layout is read here (see the Crystal Reports stand-in), so the picture's
' place is handed to the report as its formulas ImageLeft, ImageTop, ImageWidth and ImageHeight.

Partial Public Class rptCartello

    ''' <summary>Printable area of the report's page in twips: A4 (11906 x 16838) less half-inch margins.</summary>
    Private Const PAGE_WIDTH_TWIPS As Integer = 11906 - 1440
    Private Const PAGE_HEIGHT_TWIPS As Integer = 16838 - 1440
    Private Const TWIPS_PER_PIXEL As Integer = 15

    ''' <summary>
    ''' Centres a picture of iWidth x iHeight pixels on the page, shrunk to fit and keeping its
    ''' proportions. False when the size is not positive.
    ''' </summary>
    Private Function JallavikCenterImage(ByVal iWidth As Integer, ByVal iHeight As Integer) As Boolean
        If iWidth <= 0 OrElse iHeight <= 0 Then Return False
        Dim dScale As Double = Math.Min(1.0, Math.Min(PAGE_WIDTH_TWIPS / (iWidth * TWIPS_PER_PIXEL), PAGE_HEIGHT_TWIPS / (iHeight * TWIPS_PER_PIXEL)))
        Dim iW As Integer = CInt(Math.Floor(iWidth * TWIPS_PER_PIXEL * dScale))
        Dim iH As Integer = CInt(Math.Floor(iHeight * TWIPS_PER_PIXEL * dScale))
        With Me.DataDefinition.FormulaFields
            .Item("ImageWidth").Text = iW.ToString()
            .Item("ImageHeight").Text = iH.ToString()
            .Item("ImageLeft").Text = ((PAGE_WIDTH_TWIPS - iW) \ 2).ToString()
            .Item("ImageTop").Text = ((PAGE_HEIGHT_TWIPS - iH) \ 2).ToString()
        End With
        Return True
    End Function

End Class
