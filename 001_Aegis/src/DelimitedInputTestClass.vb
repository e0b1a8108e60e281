''' <summary>
''' Class to test DelimitedInputValueEditor.
''' </summary>
Public Class DelimitedInputTestClass

    ''' <summary>
    ''' Does nothing, so all four lists stay Nothing until a caller assigns them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Holds the name of the property below as a string; each PI_BASE_VALUES constant pairs with
    ''' its property the same way.
    ''' </summary>
    Public Const PI_BASE_VALUES_1 As String = "BaseValues1"
    Private _baseValues1 As List(Of Double)
    Public Property BaseValues1 As List(Of Double)
        Get
            Return _baseValues1
        End Get
        Set
            ' Is compares references, so assigning the list already held is skipped, while a
            ' different list with equal contents still replaces it; no notification is raised in
            ' either case.
            If Not Value Is _baseValues1 Then
                _baseValues1 = Value
            End If
        End Set
    End Property

    Public Const PI_BASE_VALUES_2 As String = "BaseValues2"
    Private _baseValues2 As List(Of Double)
    Public Property BaseValues2 As List(Of Double)
        Get
            Return _baseValues2
        End Get
        Set
            If Not Value Is _baseValues2 Then
                _baseValues2 = Value
            End If
        End Set
    End Property

    Public Const PI_BASE_VALUES_3 As String = "BaseValues3"
    Private _baseValues3 As List(Of Double)
    Public Property BaseValues3 As List(Of Double)
        Get
            Return _baseValues3
        End Get
        Set
            If Not Value Is _baseValues3 Then
                _baseValues3 = Value
            End If
        End Set
    End Property


    Public Const PI_BASE_VALUES_4 As String = "BaseValues4"
    Private _baseValues4 As List(Of Double)
    Public Property BaseValues4 As List(Of Double)
        Get
            Return _baseValues4
        End Get
        Set
            If Not Value Is _baseValues4 Then
                ' The same reference test as the others applies, so setting Nothing while a list
                ' is held clears it.
                _baseValues4 = Value
            End If
        End Set
    End Property

End Class
