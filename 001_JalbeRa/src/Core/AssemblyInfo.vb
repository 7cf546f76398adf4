Imports System.Reflection

Namespace Core
    Public Class AssemblyInfo
        ''' <summary>The Product attribute of an assembly, else its name.</summary>
        Public Shared Function Product(aAssembly As Assembly) As String
            Dim attr = aAssembly.GetCustomAttribute(Of AssemblyProductAttribute)()
            Return If(attr Is Nothing OrElse attr.Product = "", aAssembly.GetName().Name, attr.Product)
        End Function
    End Class
End Namespace
