Namespace Common.Enumerations

    Public NotInheritable Class UnitEnumerations

        ''' <summary>
        ''' The units a view shows its values in: those of the project, metric, imperial, or those
        ''' each of its controls chooses. Where the files name one choice in several ways, the
        ''' other names stand for the same value.
        ''' </summary>
        Public Enum DisplayUnitType
            Project
            Metric
            Imperial
            ControlSpecific
            Base = Project
            Unknown = Project
            Standard = Project
            Metric_mm = Project
            v_imperial = Project
            None = Project
            Undefined = Project
            DUT_INVALID = Project
            Both = Project
            Bench = Metric
            SiUnits = Metric
            Metric_inches = Metric
            v_metric = Metric
            Meters = Metric
            American = Metric
            Mixed = ControlSpecific
            Custom = ControlSpecific
            Control = ControlSpecific
            Control_Specific = ControlSpecific
            ControlSpecificUnits = ControlSpecific
            Metric_mixture = ControlSpecific
            v_basic = ControlSpecific
            Feet = ControlSpecific
            Centimeters = ControlSpecific
        End Enum

    End Class

End Namespace
