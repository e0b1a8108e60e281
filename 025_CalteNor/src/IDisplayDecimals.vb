Public Interface IDisplayDecimals
    ''' <summary>
    ''' This is how many decimals we display in the tables and data views
    ''' </summary>
    Property DisplayedDigits() As Integer

    Property DisplayTrailingZeros() As Boolean
End Interface
