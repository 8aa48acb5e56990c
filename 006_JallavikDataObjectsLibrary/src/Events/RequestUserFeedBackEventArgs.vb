Namespace Events
    ''' <summary>
    ''' Handlers read the two dictionaries and answer through UserFeedBack and SkipFeedBack. Only
    ''' those two properties are settable.
    ''' </summary>
    Public Class RequestUserFeedBackEventArgs
        Inherits EventArgs

#Region "public properties"

        ''' <summary>
        ''' Returns the dictionary passed to the constructor, not a copy, so a handler's edits reach
        ''' the caller's dictionary.
        ''' </summary>
        Public ReadOnly Property ExternalData() As Dictionary(Of String, Object)
            Get
                Return dicExternalData
            End Get
        End Property

        ''' <summary>
        ''' Holds only the database values that differ from the file, as passed in by the caller.
        ''' </summary>
        Public ReadOnly Property DatabaseData() As Dictionary(Of String, Object)
            Get
                Return dicDatabaseData
            End Get
        End Property

        ''' <summary>
        ''' Starts as Skip under the two-argument constructor, so args that no handler touches
        ''' report Skip.
        ''' </summary>
        Public Property UserFeedBack() As Enums.enUserFeedback
            Get
                Return iUserFeedBack
            End Get
            Set(value As Enums.enUserFeedback)
                iUserFeedBack = value
            End Set
        End Property

        ''' <summary>
        ''' Starts as False under the two-argument constructor.
        ''' </summary>
        Public Property SkipFeedBack() As Boolean
            Get
                Return boSkipFeedBack
            End Get
            Set(value As Boolean)
                boSkipFeedBack = value
            End Set
        End Property

#End Region

#Region "private variables"

        ''' <summary>dictionary with Key/Value for values in file to be imported</summary>
        Private dicExternalData As Dictionary(Of String, Object)
        ''' <summary>dictionary with Key/Value for values in database that are different from values in file</summary>
        Private dicDatabaseData As Dictionary(Of String, Object)
        ''' <summary>feedback from user</summary>
        Private iUserFeedBack As Enums.enUserFeedback
        ''' <summary>feedback from user should not be used</summary>
        Private boSkipFeedBack As Boolean

#End Region

#Region "constructors"

        ''' <summary>Request a feedback from user when in Import procedure the object in file is different from object in DB</summary>
        ''' <param name="dicExternalDataNew">dictionary with Key/Value for values in file to be imported</param>
        ''' <param name="dicDatabaseDataNew">dictionary with Key/Value for values in database that are different from values in file</param>
        Sub New(dicExternalDataNew As Dictionary(Of String, Object),
                dicDatabaseDataNew As Dictionary(Of String, Object))
            ' Defaults are Skip, with SkipFeedBack set to False.
            Me.New(dicExternalDataNew, dicDatabaseDataNew, Enums.enUserFeedback.Skip, False)
        End Sub

        ''' <summary>Request a feedback from user when in Import procedure the object in file is different from object in DB</summary>
        ''' <param name="dicExternalDataNew">dictionary with Key/Value for values in file to be imported</param>
        ''' <param name="dicDatabaseDataNew">dictionary with Key/Value for values in database that are different from values in file</param>
        ''' <param name="iUserFeedBackNew">user feedback about how to manage the differences in data</param>
        ''' <param name="boSkipFeedBackNew">user feedback about skipping current difference</param>
        Sub New(dicExternalDataNew As Dictionary(Of String, Object),
                dicDatabaseDataNew As Dictionary(Of String, Object),
                iUserFeedBackNew As Enums.enUserFeedback,
                boSkipFeedBackNew As Boolean)
            ' Neither dictionary is checked, so either property may return Nothing.
            dicExternalData = dicExternalDataNew
            dicDatabaseData = dicDatabaseDataNew
            iUserFeedBack = iUserFeedBackNew
            boSkipFeedBack = boSkipFeedBackNew
        End Sub

#End Region

    End Class

End Namespace
