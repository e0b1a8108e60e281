Partial Public Interface IProvideEndorsement
    ''' <summary>
    ''' Callback that maps a Double value to a Message.
    ''' </summary>
    Delegate Function EndorsementDelegate(ByVal value As Double) As UUBase.Common.String.Message
    Property Endorse As EndorsementDelegate
End Interface

Partial Public Interface IProvidePreventativeEndorsement
    ''' <summary>
    ''' Has the same signature as IProvideEndorsement's delegate but is a distinct type, so the two
    ''' do not convert directly.
    ''' </summary>
    Delegate Function EndorsementDelegate(ByVal value As Double) As UUBase.Common.String.Message
    Property PreventativeEndorse As EndorsementDelegate
End Interface
