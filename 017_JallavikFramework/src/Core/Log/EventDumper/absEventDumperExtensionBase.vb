Imports System.Windows.Forms
Imports Jallavik.Framework.Data
Imports System.Data.Common
Imports System.Reflection

Namespace Jallavik.Framework.Core.Log.EventDumper


  ''' <summary>
  ''' A base class.
  ''' That the base skeleton to which add a dynamic collection of External Extension Dumper to a the EventDumper instance.
  ''' </summary>
  ''' <remarks></remarks>
  Public MustInherit Class absEventDumperExtensionBase

    '
    ' Variables
    '
    Private cParent As clEventDumper

    '
    ' Properties
    '

    ''' <summary>
    ''' Parent EventDumper object in charge to manage this instance
    ''' </summary>
    ''' <value>Parent EventDumper object</value>
    ''' <returns>Parent EventDumper object</returns>
    ''' <remarks></remarks>
    Public Overridable Property Parent As clEventDumper
      Get
        Return cParent
      End Get
      Protected Set(value As clEventDumper)
        cParent = value
      End Set
    End Property

    ''' <summary>
    ''' The order by which the various Extention dumper inside EventDumper are called for dump
    ''' </summary>
    ''' <value>Int value</value>
    ''' <returns>Int value</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property Order As Integer
      Get
        ' Extensions that do not override Order all share Integer.MinValue, so this value alone
        ' does not rank them among themselves.
        Return Integer.MinValue
      End Get
    End Property

    ''' <summary>
    ''' The delegate ( ponter to funcion ) called whennever dumping is requested .
    ''' </summary>
    ''' <value>Pointer to function</value>
    ''' <returns>Pointer to function</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property WriteHandler As EventDumperWriteHandler
      Get
        ' Nothing unless overridden; an extension that overrides neither handler supplies nothing
        ' to dump or get.
        Return Nothing
      End Get
    End Property


    ''' <summary>
    ''' The delegate ( ponter to funcion ) called whennever get is requested .
    ''' </summary>
    ''' <value>Pointer to function</value>
    ''' <returns>Pointer to function</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property GetHandler As EventDumperGetHandler
      Get
        Return Nothing
      End Get
    End Property

    '
    ' Methods
    '

    '
    ' Constructors
    '

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="cParentNEW">EventDumper instance that will manage this instance</param>
    ''' <remarks></remarks>
    Protected Sub New(cParentNEW As clEventDumper)
      MyBase.New()

      '
      ' Variables assignment part
      '
      Me.cParent = cParentNEW

    End Sub

  End Class


End Namespace
