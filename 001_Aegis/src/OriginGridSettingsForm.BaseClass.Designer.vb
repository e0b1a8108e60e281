Partial Class OriginGridSettingsForm
    Inherits ChildFormSuperClass

End Class
