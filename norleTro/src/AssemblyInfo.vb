Imports System.Reflection

''' <summary>
''' The program's title and version, read from the assembly's attributes.
''' </summary>
Public Class AssemblyInfo
    Private ReadOnly myAssembly As [Assembly] = GetType(AssemblyInfo).Assembly

    Public ReadOnly Property Title() As String
        Get
            Dim attr As AssemblyTitleAttribute = CType(Attribute.GetCustomAttribute(myAssembly, GetType(AssemblyTitleAttribute)), AssemblyTitleAttribute)
            If attr Is Nothing OrElse attr.Title = "" Then Return myAssembly.GetName().Name
            Return attr.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myAssembly.GetName().Version.ToString()
        End Get
    End Property
End Class
