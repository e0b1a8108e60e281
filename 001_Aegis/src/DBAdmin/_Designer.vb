Namespace DBAdmin
Partial Class MainForm
    Inherits ChildFormSuperClass

End Class
End Namespace
