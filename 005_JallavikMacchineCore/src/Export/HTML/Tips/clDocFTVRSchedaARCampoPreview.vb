' Supplies tooltip content for docFTVRSchedaARCampoRow rows: Titolo as header and DS as
' sub-caption, with no details. At Normal verbosity both ToFormattedString overloads skip the base
' table layout. A single row yields only its converted DS text, and an array yields numbered
' paragraphs. Every other verbosity defers to absPreviewHTML.
Imports Jallavik.Framework
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Datasets.cemfuDataSet

Namespace Export.HTML.Tips
    Public Class clDocFTVRSchedaARCampoPreview(Of TDataRow As docFTVRSchedaARCampoRow)
        Inherits absPreviewHTML(Of TDataRow)

#Region " Create & Destroy "

#End Region

#Region "Preview String"

        Protected Overrides Function proGetTipHeaderText(ByVal rowSource As TDataRow) As String
            If Not rowSource.IsTitoloNull() Then
                Return rowSource.Titolo
            Else
                Return String.Empty
            End If
        End Function

        Protected Overrides Function proGetTipHeaderSubText(ByVal rowSource As TDataRow) As String
            Dim sResult As String = String.Empty
            If Not rowSource.IsDSNull Then
                ' Paragraphs are flattened into line breaks. For example, "<p>A</p><p>B</p>"
                ' becomes "<br>A<br>B".
                sResult = rowSource.DS.Replace("<p>", "<br>")
                sResult = sResult.Replace("</p>", String.Empty)
            End If
            Return sResult
        End Function

        Protected Overrides Function proGetTipDetails(ByVal rowSource As TDataRow) As Dictionary(Of String, String)
            ' Returning Nothing makes the base skip the details row in HTML and the detail lines
            ' in plain text.
            Return Nothing
        End Function

        Public Overrides Function ToFormattedString(ByVal rowsSource() As TDataRow) As String
            Dim sResult As String = String.Empty
            If TipVerbosity = enTipVerbosity.Normal Then
                Dim sb As Text.StringBuilder = Nothing
                If Not rowsSource Is Nothing AndAlso Not rowsSource.Length = 0 Then

                    Try
                        Dim sTmp As String
                        Dim sTemplate As String = "<p><b>{0}. </b>{1}</p>"
                        Dim iIndex As Integer = 1
                        For Each r As TDataRow In rowsSource
                            sTmp = Me.ToFormattedString(r)
                            ' Rows with an empty text are skipped and do not use up a number. For
                            ' example, texts "A", "", "B" give "1. A" and "2. B".
                            If Not String.IsNullOrEmpty(sTmp) Then
                                If sb Is Nothing Then
                                    sb = New Text.StringBuilder(String.Format(sTemplate, iIndex, sTmp))
                                Else
                                    ' The first item starts the builder with no line break. Each
                                    ' later item is followed by a newline.
                                    sb.AppendFormat(sTemplate, iIndex, sTmp)
                                    sb.AppendLine()
                                End If
                                iIndex += 1
                            End If
                        Next
                    Catch ex As Exception
                        ' On failure, the exception text goes through proAppendException with the
                        ' builder in its current state.
                        Me.proAppendException(sb, ex)
                    End Try
                End If

                sResult = If(sb Is Nothing, _
                     String.Empty, _
                     sb.ToString())
            Else
                ' Other verbosities concatenate each row's full base tip. At verbosity zero every
                ' tip is empty.
                sResult = MyBase.ToFormattedString(rowsSource)
            End If
            Return sResult
        End Function

        Public Overrides Function ToFormattedString(ByVal rowSource As TDataRow) As String
            If TipVerbosity = enTipVerbosity.Normal Then
                Return proGetTipHeaderSubText(rowSource)
            Else
                Return MyBase.ToFormattedString(rowSource)
            End If
        End Function
#End Region

    End Class
End Namespace
