''' <summary>
''' Used generically to enforce the common save parameter method.
''' </summary>
''' <remarks></remarks>
Public Interface IBulkParameter

    ''' <summary>
    ''' Generally used to enforce a save method to save settings in a parameter class.
    ''' </summary>
    ''' <remarks></remarks>
    Sub SaveParameter()
End Interface
