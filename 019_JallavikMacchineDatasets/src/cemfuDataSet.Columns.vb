' Members written from their callers in 005 (frmArchivio reads the
' machine's left and right nodes of a technical file's relation; the requirements tool reads the
' requirement of a conforming row). The views are read whole (SELECT * FROM dbo.FTRelazioniView,
' dbo.MacchinaRequisitiConformiView), so these columns come with the view's rows when the view has
' them; the typed tables do not declare them, and the accessors read them by name.
Partial Public Class cemfuDataSet

    Partial Public Class FTRelazioniViewRow

        ''' <summary>The left node of the machine in the relation (column NodoSX of the view).</summary>
        Public Property NodoSX() As Integer
            Get
                Return CType(Me("NodoSX"), Integer)
            End Get
            Set(value As Integer)
                Me("NodoSX") = value
            End Set
        End Property

        ''' <summary>The right node of the machine in the relation (column NodoDX of the view).</summary>
        Public Property NodoDX() As Integer
            Get
                Return CType(Me("NodoDX"), Integer)
            End Get
            Set(value As Integer)
                Me("NodoDX") = value
            End Set
        End Property

    End Class

    Partial Public Class MacchinaRequisitiConformiViewRow

        ''' <summary>The requirement the row is about (column GUID_Requisito of the view).</summary>
        Public Property GUID_Requisito() As Global.System.Guid
            Get
                Return CType(Me("GUID_Requisito"), Global.System.Guid)
            End Get
            Set(value As Global.System.Guid)
                Me("GUID_Requisito") = value
            End Set
        End Property

        ''' <summary>True when the row has no requirement, or the view gave no GUID_Requisito column.</summary>
        Public Function IsGUID_RequisitoNull() As Boolean
            Return Not Me.Table.Columns.Contains("GUID_Requisito") OrElse Me.IsNull("GUID_Requisito")
        End Function

    End Class

End Class
