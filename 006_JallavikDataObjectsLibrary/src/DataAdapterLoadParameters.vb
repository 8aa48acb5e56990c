''' <summary>
''' How a data object loads one table for a command (DataObjectCommand.LoadParameters): the ClearBeforeFill and
''' FillLoadOption it gives its table adapter, and free settings by name (Configuration) such as "Lite" or "Locale".
''' The defaults are the table adapter's own: clear before fill, overwrite changes.
''' </summary>
Public Class DataAdapterLoadParameters

    Private boClearBeforeFill As Boolean = True
    Private iFillLoadOption As LoadOption = LoadOption.OverwriteChanges
    Private dicConfiguration As New Dictionary(Of String, Object)

    Public Property ClearBeforeFill As Boolean
        Get
            Return boClearBeforeFill
        End Get
        Set(value As Boolean)
            boClearBeforeFill = value
        End Set
    End Property

    Public Property FillLoadOption As LoadOption
        Get
            Return iFillLoadOption
        End Get
        Set(value As LoadOption)
            iFillLoadOption = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing for a setting never given; setting Nothing removes it.
    ''' </summary>
    Public Property Configuration(sKey As String) As Object
        Get
            Dim objReturn As Object = Nothing
            If Not dicConfiguration.TryGetValue(sKey, objReturn) Then objReturn = Nothing
            Return objReturn
        End Get
        Set(value As Object)
            If value Is Nothing Then
                dicConfiguration.Remove(sKey)
            Else
                dicConfiguration(sKey) = value
            End If
        End Set
    End Property

End Class
