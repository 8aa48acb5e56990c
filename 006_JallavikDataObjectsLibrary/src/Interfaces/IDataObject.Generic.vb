' Typed contract on IDataObject: Fill, Update and Execute each take a dataset of the chosen
' DataSet type with a command, and return that type.
Namespace Interfaces

    Public Interface IDataObject(Of TDataSet As DataSet)
        Inherits IDataObject

#Region "public functions"

#Region "fill"

        Function Fill(ds As TDataSet, command As DataObjectCommand) As TDataSet

#End Region

#Region "update"

        Function Update(ds As TDataSet, command As DataObjectCommand) As TDataSet

#End Region

#Region "execute"

        Function Execute(ds As TDataSet, command As DataObjectCommand) As TDataSet

#End Region

#End Region

    End Interface

End Namespace
