Imports System

''' <summary>
''' This interface allows for passing of Attenuation Controls across classes.
''' </summary>
Public Interface IRequestAttenuationData

#Region "Public Events"

    ''' <summary>
    ''' The request carries only the sender; the answer comes back through UpdateValues as a slope
    ''' and intercept.
    ''' </summary>
    Event RequestAttenuationValues(ByVal sender As Object)

    ''' <summary>
    ''' This interface throws an Event, by calling this sub attached to the Object
    ''' implementing this method, when its in the RequestAttenuationDataAvailable list
    ''' in the Library.vb class.
    ''' </summary>
    Sub UpdateValues(ByVal slope As Double, ByVal intercept As Double)

#End Region

End Interface
