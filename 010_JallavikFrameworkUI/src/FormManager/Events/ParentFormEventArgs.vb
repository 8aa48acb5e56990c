Imports System.Windows.Forms
Imports Jallavik.Framework.UI.FormManager.Forms


Namespace FormManager.Events
    ''' <summary>
    ''' <see cref="OpenFormEventArgs"/> with a parent form
    ''' </summary>
    ''' <remarks>
    ''' The parent form to be used when creating this form
    ''' </remarks>
    Public Class ParentFormEventArgs
        Inherits OpenFormEventArgs


        ''' <summary>
        ''' Initializes a new instance of the <see cref="ParentFormEventArgs" /> class.
        ''' </summary>
        ''' <param name="ParentForm">The parent form to be used when creating this form</param>
        ''' <param name="sSuffix">The suffix.</param>
        ''' <param name="sNameSpace">The namespace.</param>
        ''' <param name="iFormType">Type of the form.</param>
        Public Sub New(ByVal ParentForm As Form, Optional ByVal sSuffix As String = "Pro", Optional ByVal sNameSpace As String = Nothing, Optional ByVal iFormType As FormType = FormType.Modeless)
            ' Omitted arguments fall back to the "Pro" suffix, no namespace and a modeless form;
            ' these go to the base unchanged.
            MyBase.New(sSuffix, sNameSpace, iFormType)
            p_ParentForm = ParentForm
        End Sub



        ''' <summary>
        ''' The parent form to be use when creating this Form
        ''' </summary>
        Public Property ParentForm As Form
            Get
                Return p_ParentForm
            End Get
            Protected Friend Set(ByVal Value As Form)
                ' Only this assembly or a derived class can repoint the parent after construction;
                ' callers outside can only read it.
                p_ParentForm = Value
            End Set
        End Property


#Region "Private Data"

        ''' <summary>
        ''' This can be Nothing, because the constructor accepts any form reference without checking
        ''' it.
        ''' </summary>
        Private p_ParentForm As Form

#End Region

    End Class
End Namespace
