' Members of absReportMan that 005's frmDoc uses: it sets
' the report to show and its data on the manager itself (ReportName, DataSetSource) before
' PrintPreview(Me), which reads them from Parameters.
Namespace Reports

    Partial Public MustInherit Class absReportMan

        ''' <summary>The class name of the report to show (Parameters.ReportClassName).</summary>
        Public Overridable Property ReportName() As String
            Get
                Return Me.Parameters.ReportClassName
            End Get
            Set(value As String)
                Me.Parameters.ReportClassName = value
            End Set
        End Property

        ''' <summary>The data set the report is filled from (Parameters.DataSetSource).</summary>
        Public Overridable Property DataSetSource() As DataSet
            Get
                Return Me.Parameters.DataSetSource
            End Get
            Set(value As DataSet)
                Me.Parameters.DataSetSource = value
            End Set
        End Property

    End Class

End Namespace
