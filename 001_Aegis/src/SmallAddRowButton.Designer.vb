Partial Class SmallAddRowButton
End Class
