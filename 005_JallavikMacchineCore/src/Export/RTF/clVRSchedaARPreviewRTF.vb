' Renders a scheda row and its campo child rows as RTF text, handing the children to one cached
' field generator. Header and Footer are added only when Parent is Nothing. In that case errors
' are written into the output; otherwise they propagate to the caller.
Imports Jallavik.Macchine.Datasets
Namespace Export.RTF
    Public Class clVRSchedaARPreviewRTF(Of TDataRow As cemfuDataSet.docFTVRSchedaARRow)
        Inherits absPreviewRTF(Of TDataRow)

        ''' <summary>
        ''' Created lazily on first access and reused by every later call on this instance.
        ''' </summary>
        Private cFieldGenerator As clVRSchedaARCampoPreviewRTF(Of cemfuDataSet.docFTVRSchedaARCampoRow) = Nothing


        Public Overrides Function ToFormattedString(rowSource As TDataRow) As String

            Dim cSource As New System.Text.StringBuilder(1024)

            If Parent Is Nothing Then

                ' Inizio del documento.
                cSource.Append(Header)

            End If

            Try

                ' Sits inside the Try, so at top level a null row still yields exception text
                ' followed by the footer.
                If rowSource Is Nothing Then Throw New ArgumentNullException("rowSource")

                ' Ciclo sui figli.
                Dim aFields = rowSource.GetdocFTVRSchedaARCampoRows()

                If aFields IsNot Nothing AndAlso aFields.Length <> 0 Then

                    ' Passing Me sets the cached generator's Parent to this instance before it
                    ' renders the children.
                    Dim cOutput = FieldGenerator(Me).ToFormattedString(aFields)

                    If Not String.IsNullOrEmpty(cOutput) Then cSource.Append(cOutput)

                End If

            Catch ex As Exception When Parent Is Nothing

                proAppendException(cSource, ex)

            Finally

                If Parent Is Nothing Then

                    ' Fine del documento.
                    cSource.Append(Footer)

                End If

            End Try

            Return cSource.ToString()

        End Function


        Public Overrides ReadOnly Property LocaleTableName As String
            Get
                Return String.Empty
            End Get
        End Property


        Public ReadOnly Property FieldGenerator As clVRSchedaARCampoPreviewRTF(Of cemfuDataSet.docFTVRSchedaARCampoRow)
            Get
                ' Resets the shared generator's Parent to Nothing, which also affects later
                ' callers.
                Return Me.FieldGenerator(Nothing)
            End Get
        End Property

        Public ReadOnly Property FieldGenerator(cParent As IRTFExporter) As clVRSchedaARCampoPreviewRTF(Of cemfuDataSet.docFTVRSchedaARCampoRow)
            Get
                If cFieldGenerator Is Nothing Then cFieldGenerator = New clVRSchedaARCampoPreviewRTF(Of cemfuDataSet.docFTVRSchedaARCampoRow)()
                cFieldGenerator.Parent = cParent
                Return cFieldGenerator
            End Get
        End Property


        Protected Function proGetFields(rowSource As TDataRow) As cemfuDataSet.docFTVRSchedaARCampoRow()

            ' Has no null check, unlike ToFormattedString.
            Return rowSource.GetdocFTVRSchedaARCampoRows()

        End Function

    End Class
End Namespace
