' Images the views and charts call for: blank placeholders, like the program's other images.
Namespace My.Resources

    Partial Friend Module Resources


        Friend ReadOnly Property NONE() As String
            Get
                Return ResourceManager.GetString("NONE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dist_can_not_be_lt_zero() As String
            Get
                Return ResourceManager.GetString("dist_can_not_be_lt_zero", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
