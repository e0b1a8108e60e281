' Exposes a Scenario's counts and calculated totals as read-only properties suitable for data
' binding. Every getter forwards to the wrapped scenario on each read, so no values are stored
' here. The class raises PropertyChanged only when OnPropertyChanged is called, so code that
' changes the scenario must call it with the matching PI_ constant before bound views show the new
' value.
Imports Aegis
Imports System.ComponentModel

Namespace Global.Zaldazo
    Public Class ScenarioProperties
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Public so outside code can signal scenario changes. Each PI_ constant equals its
        ''' property's name, so OnPropertyChanged(PI_HOLE_COUNT) makes bindings re-read HoleCount.
        ''' Passing Nothing or an empty string is commonly taken by binding clients to mean all
        ''' properties changed.
        ''' </summary>
        Public Sub OnPropertyChanged(str As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
        End Sub

        ''' <summary>
        ''' Assigned only in the constructor and never replaced. It is not checked for Nothing, so a
        ''' Nothing scenario makes every getter throw a NullReferenceException on first read.
        ''' </summary>
        Private m_Scenario As Scenario

#Region "Constructor "
        Public Sub New(scenario As Scenario)
            Me.m_Scenario = scenario
        End Sub
#End Region


#Region "Properties (Calculated)"
        ''' <summary>
        ''' Count of primers in the scenario
        ''' </summary>
        Public Const PI_PRIMER_COUNT = "PrimerCount"
        Public ReadOnly Property PrimerCount() As Integer
            Get
                Return Me.m_Scenario.GetPrimerCount
            End Get
        End Property

        Public Const PI_BREAKTHROUGH_COUNT = "BreakthroughCount"
        Public ReadOnly Property BreakthroughCount() As Integer
            Get
                Return Me.m_Scenario.GetBreakthroughCount
            End Get
        End Property


        Public Const PI_CHARGE_COUNT = "ChargeCount"
        Public ReadOnly Property ChargeCount() As Integer
            Get
                Return Me.m_Scenario.GetChargeCount
            End Get
        End Property

        Public Const PI_PIVOT_COUNT = "PivotCount"
        Public ReadOnly Property PivotCount() As Integer
            Get
                Return Me.m_Scenario.GetPivotCount
            End Get
        End Property


        Public Const PI_DETONATOR_COUNT = "DetonatorCount"
        Public ReadOnly Property DetonatorCount() As Double
            Get
                Return Me.m_Scenario.GetDetonatorCount
            End Get
        End Property

        Public Const PI_RING_SET_COUNT = "RingSetCount"
        Public ReadOnly Property RingSetCount() As Integer
            Get
                Return Me.m_Scenario.GetRingSetCount
            End Get
        End Property

        Public Const PI_RING_COUNT = "RingCount"
        Public ReadOnly Property RingCount() As Integer
            Get
                Return Me.m_Scenario.GetRingCount
            End Get
        End Property

        Public Const PI_BLAST_COUNT = "BlastCount"
        Public ReadOnly Property BlastCount() As Integer
            Get
                Return Me.m_Scenario.GetBlastCount
            End Get
        End Property

        Public Const PI_HOLE_COUNT = "HoleCount"
        Public ReadOnly Property HoleCount() As Integer
            Get
                Return Me.m_Scenario.GetHoleCount
            End Get
        End Property

        Public Const PI_SURVEYEDHOLE_COUNT = "SurveyedHoleCount"
        Public ReadOnly Property SurveyedHoleCount() As Integer
            Get
                Return Me.m_Scenario.GetSurveyedHoleCount
            End Get
        End Property

        Public Const PI_LENGTH_DRILLED = "LengthDrilled"
        ''' <summary>
        ''' From here on the getters call the scenario's Calculate methods rather than its Get
        ''' methods. The result is recomputed on each read, so every binding refresh reruns the
        ''' calculation.
        ''' </summary>
        Public ReadOnly Property LengthDrilled() As Double
            Get
                Return Me.m_Scenario.CalculateLengthDrilled()
            End Get
        End Property

        Public Const PI_TOTAL_CHARGE_LENGTH = "TotalChargeLength"
        Public ReadOnly Property TotalChargeLength() As Double
            Get
                Return Me.m_Scenario.CalculateTotalChargeLength()
            End Get
        End Property

        Public Const PI_MASS_OF_EXPLOSIVES = "MassOfExplosives"
        Public ReadOnly Property MassOfExplosives() As Double
            Get
                Return Me.m_Scenario.CalculateMassOfExplosives()
            End Get
        End Property

        Public Const PI_STEMMING_VOLUME = "StemmingVolume"
        Public ReadOnly Property StemmingVolume() As Double
            Get
                Return Me.m_Scenario.CalculateStemmingVolume()
            End Get
        End Property

#End Region
    End Class
End Namespace
