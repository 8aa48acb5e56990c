Namespace Jallavik.Framework
Public Class AssemblyInfo
    Private myType As Type
    Public Sub New(ByVal type As Type)
        myType = type
    End Sub
    Public ReadOnly Property CodeBase() As String
        Get
            Return MyType.Assembly.CodeBase.ToString(Globalization.CultureInfo.CurrentUICulture)
        End Get
    End Property
    Public ReadOnly Property Company() As String
        Get
            Return CType(MyType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyCompanyAttribute), False)(0), System.Reflection.AssemblyCompanyAttribute).Company
        End Get
    End Property
    Public ReadOnly Property Copyright() As String
        Get
            Return CType(MyType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyCopyrightAttribute), False)(0), System.Reflection.AssemblyCopyrightAttribute).Copyright
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return CType(MyType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyDescriptionAttribute), False)(0), System.Reflection.AssemblyDescriptionAttribute).Description
        End Get
    End Property
    Public ReadOnly Property FullName() As String
        Get
            Return MyType.Assembly.GetName.FullName.ToString(Globalization.CultureInfo.CurrentUICulture)
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return MyType.Assembly.GetName.Name.ToString(Globalization.CultureInfo.CurrentUICulture)
        End Get
    End Property
    Public ReadOnly Property Product() As String
        Get
            Return CType(MyType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyProductAttribute), False)(0), System.Reflection.AssemblyProductAttribute).Product
        End Get
    End Property
    Public ReadOnly Property Title() As String
        Get
            Return CType(MyType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyTitleAttribute), False)(0), System.Reflection.AssemblyTitleAttribute).Title
        End Get
    End Property
    Public ReadOnly Property Version() As String
        Get
            Return MyType.Assembly.GetName.Version.ToString
        End Get
    End Property
End Class
End Namespace
