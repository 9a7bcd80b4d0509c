Option Strict On
Option Explicit On 

#Region " Assembly Info Class "

Public Class AssemblyInfo
    Dim myType As Type


    Public Sub New()
        ' typeof method takes the name of any class contained in the 
        ' assembly you wish to get information about...

        myType = GetType(frmCapture)

    End Sub
    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName.Name.ToString
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName.FullName.ToString
        End Get
    End Property

    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)
            Dim attribinfo As System.Reflection.AssemblyCopyrightAttribute
            Dim arattr() As Object
            arattr = myType.Assembly.GetCustomAttributes(t, False)
            attribinfo = CType(arattr(0), System.Reflection.AssemblyCopyrightAttribute)
            Return attribinfo.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyCompanyAttribute)
            Dim attribinfo As System.Reflection.AssemblyCompanyAttribute
            Dim arattr() As Object
            arattr = myType.Assembly.GetCustomAttributes(t, False)
            attribinfo = CType(arattr(0), System.Reflection.AssemblyCompanyAttribute)
            Return attribinfo.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)
            Dim attribinfo As System.Reflection.AssemblyDescriptionAttribute
            Dim arattr() As Object
            arattr = myType.Assembly.GetCustomAttributes(t, False)
            attribinfo = CType(arattr(0), System.Reflection.AssemblyDescriptionAttribute)
            Return attribinfo.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyProductAttribute)
            Dim attribinfo As System.Reflection.AssemblyProductAttribute
            Dim arattr() As Object
            arattr = myType.Assembly.GetCustomAttributes(t, False)
            attribinfo = CType(arattr(0), System.Reflection.AssemblyProductAttribute)
            Return attribinfo.Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyTitleAttribute)
            Dim arattr() As Object
            Dim attribinfo As System.Reflection.AssemblyTitleAttribute
            arattr = myType.Assembly.GetCustomAttributes(t, False)
            attribinfo = CType(arattr(0), System.Reflection.AssemblyTitleAttribute)
            Return attribinfo.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property

End Class

#End Region
