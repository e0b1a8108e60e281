' Images the main window and its landing screen call for: blank placeholders, like the program's other images.
Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property project_new_tooltip() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("project_new_tooltip", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ' Messages the read-only switch logs under hidden names: nothing hidden is given back.

        Friend ReadOnly Property uu20157271428a77() As String
            Get
                Return ResourceManager.GetString("uu20157271428a77", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property uu20157281520c27() As String
            Get
                Return ResourceManager.GetString("uu20157281520c27", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
