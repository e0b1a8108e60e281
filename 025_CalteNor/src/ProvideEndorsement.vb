Partial Public Interface IProvideEndorsement
    Property Endorse As EndorsementDelegate
End Interface

Partial Public Interface IProvidePreventativeEndorsement
    Property PreventativeEndorse As EndorsementDelegate
End Interface
