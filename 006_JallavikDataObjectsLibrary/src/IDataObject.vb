Imports System.Collections.Generic

''' <summary>
''' The interfaces define the contract needed for the DataObjects Module to build and work.
''' </summary>
Public Interface IDataObject
    ''' <summary>
    ''' The implementing class should be able to maintain a list of companion objects
    ''' complementary to itself.
    ''' The companions are class that implement the cross cutting behaviour of a
    ''' domain data object.
    ''' </summary>
    ReadOnly Property Companions() As List(Of IDataObjectCompanion)
    ''' <summary>
    ''' Settable, so the owning factory can be assigned after the data object is constructed.
    ''' </summary>
    Property FactoryParent() As DataObjectFactory
End Interface
''' <summary>
''' The generic interface for all the domain data objects.
''' </summary>
Public Interface IDataObject(Of TDataSet As System.Data.DataSet)
    Inherits IDataObject
    ''' <summary>
    ''' Fill the given DataSet with the info resulting from executing a DataObjectCommand class.
    ''' The actual work is done in companions class.
    ''' Construct the DataSet Command by using a DataObjectCommandBuilder.
    ''' </summary>
    ''' <param name="ds">The DataSet to fill</param>
    ''' <param name="command">The Command to be executed.</param>
    ''' <example>
    ''' <code language="vb">
    ''' Dim odo As New Customer
    ''' Dim ds As New dsComplaint
    ''' Dim builder As New DataObjectCommandBuilder
    ''' builder.Set(enum_obj_name,1)
    ''' odo.Fill(ds,builder.ToCommand)
    '''	</code>
    ''' </example>
    Function Fill(ByVal ds As TDataSet, ByVal command As DataObjectCommand) As TDataSet
    ''' <summary>
    ''' Executes the given DataObjectCommand upon the underlying database.
    ''' The Update function is responsible to fire rules codified in relevan companions.
    ''' </summary>
    ''' <param name="ds">The Structural form of the updated data.</param>
    ''' <param name="command">The Command to be executed.</param>
    Function Update(ByVal ds As TDataSet, ByVal command As DataObjectCommand) As TDataSet
    ''' <summary>
    ''' Executes the given DataObjectCommand upon the underlying database.
    ''' The difference with the Update is that Execute can be used also for SELECT, INSERT, DELETE commands.
    ''' The Execute function is responsible to fire rules codified in relevan companions.
    ''' </summary>
    Function Execute(ByVal ds As TDataSet, ByVal command As DataObjectCommand) As TDataSet
End Interface

''' <summary>
''' Companions receive paired Before/After calls around Fill, Update and Execute. Each call
''' takes the data object, the DataSet and the command. The DataSet is typed only as DataSet, so
''' one companion can serve any IDataObject(Of TDataSet).
''' </summary>
Public Interface IDataObjectCompanion

    ''' <summary>
    ''' Invoked before Fill runs. It is the counterpart of AfterFill.
    ''' </summary>
    Sub BeforeFill(ByVal obj As IDataObject, ByVal ds As DataSet, ByVal command As DataObjectCommand)
    ''' <summary>
    ''' Invoked before Update runs. It is the counterpart of AfterUpdate, which comes after the
    ''' data is accepted on the DataSet.
    ''' </summary>
    Sub BeforeUpdate(ByVal obj As IDataObject, ByVal ds As DataSet, ByVal command As DataObjectCommand)
    ''' <summary>
    ''' Method invoked before the Execute has been invoked.
    ''' </summary>
    Sub BeforeExecute(ByVal obj As IDataObject, ByVal ds As DataSet, ByVal command As DataObjectCommand)

    ''' <summary>
    ''' Method invoked after the data has been loaded into the DataSet and before the rows will be statuted.
    ''' </summary>
    ''' <param name="obj">The data object that is performing the data fill task.</param>
    ''' <param name="ds">The state of the DataSet</param>
    ''' <param name="command">The command used to fill the data.</param>
    ''' <remarks>
    ''' The companion has the ability to change the state or fill other tables here!
    ''' </remarks>
    Sub AfterFill(ByVal obj As IDataObject, ByVal ds As DataSet, ByVal command As DataObjectCommand)

    ''' <summary>
    ''' Method invdoked after the data has been updated and the service data has been accepted on the DataSet.
    ''' </summary>
    Sub AfterUpdate(ByVal obj As IDataObject, ByVal ds As DataSet, ByVal command As DataObjectCommand)
    ''' <summary>
    ''' Method invoked after the Execute method has been invoked.
    ''' </summary>
    Sub AfterExecute(ByVal obj As IDataObject, ByVal ds As DataSet, ByVal command As DataObjectCommand)

End Interface
