Public Class AssemblyInfo
    Dim myType As Type
    Public Sub New()
        myType = GetType(AssemblyInfo)
    End Sub
    Public ReadOnly Property Product() As String
        Get
            Dim attributeType As Type = _
                GetType(System.Reflection.AssemblyProductAttribute)

            Dim attributes() As Object = _
                myType.Assembly.GetCustomAttributes(attributeType, False)

            Dim productAttribute As _
                System.Reflection.AssemblyProductAttribute = _
                CType(attributes(0), System.Reflection.AssemblyProductAttribute)

            Return productAttribute.Product
        End Get
    End Property
End Class
