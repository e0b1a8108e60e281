Partial Class slot_blast
    Inherits System.Windows.Forms.Form

End Class
