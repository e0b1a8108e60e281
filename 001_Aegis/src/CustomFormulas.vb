''' <summary>
''' The names a ring table's custom formula (NCalc) is written with: its parameters, set from the
''' ring before each evaluation (PerRingTableHeader.AddCustomFormulaParameters), and its own
''' functions (PerRingTableHeader.EvaluateFunction).
''' </summary>
Public NotInheritable Class CustomFormulas

    ''' <summary>
    ''' The constructor is private and the class NotInheritable, so the class is never created or
    ''' extended; its members are constants read through the class name.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' These strings are the exact names a formula's text has to use, so changing a value changes
    ''' what formula text must say; the constants are kept in alphabetical order of their own names.
    ''' </summary>
    Public Const FunctionNameConcatenation As String = "Concat"
    Public Const FunctionNameEvaluationResultOf As String = "EvaluationResultOf"
    ''' <summary>
    ''' Parameter names mix two spellings: camel case such as ChargeCount and underscored such as
    ''' Hole_Length. Each value repeats its constant's suffix exactly, underscores included.
    ''' </summary>
    Public Const ParameterNameAzimuth As String = "Azimuth"
    Public Const ParameterNameBreakThroughCount As String = "BreakThroughCount"
    Public Const ParameterNameChargeCount As String = "ChargeCount"
    Public Const ParameterNameDensity As String = "Density"
    Public Const ParameterNameDetonatorCount As String = "DetonatorCount"
    Public Const ParameterNameDistanceToNextRing As String = "DistanceToNextRing"
    Public Const ParameterNameDistanceToPreviousRing As String = "DistanceToPreviousRing"
    Public Const ParameterNameDistance_To_End_Reference_Line As String = "Distance_To_End_Reference_Line"
    Public Const ParameterNameDistance_To_Start_Reference_Line As String = "Distance_To_Start_Reference_Line"
    Public Const ParameterNameDump As String = "Dump"
    Public Const ParameterNameDumpRadians As String = "DumpRadians"
    Public Const ParameterNameExplosive As String = "Explosive"
    Public Const ParameterNameHoleCount As String = "HoleCount"
    Public Const ParameterNameHole_Length As String = "Hole_Length"
    Public Const ParameterNameLength_Remaining As String = "Length_Remaining"
    Public Const ParameterNameLength_Remaining_No_Slot As String = "Length_Remaining_No_Slot"
    Public Const ParameterNamePivotCount As String = "PivotCount"
    Public Const ParameterNamePrimerCount As String = "PrimerCount"
    Public Const ParameterNameReferenceX As String = "ReferenceX"
    Public Const ParameterNameReferenceY As String = "ReferenceY"
    Public Const ParameterNameReferenceZ As String = "ReferenceZ"
    Public Const ParameterNameSlot_Length As String = "Slot_Length"
    Public Const ParameterNameTonnage As String = "Tonnage"
    Public Const ParameterNameTons_Remaining As String = "Tons_Remaining"
    Public Const ParameterNameTotalChargeLength As String = "TotalChargeLength"
    Public Const ParameterNameTotalChargeWeight As String = "TotalChargeWeight"
    Public Const ParameterNameTotalLengthDrilled As String = "TotalLengthDrilled"
    Public Const ParameterNameVolume As String = "Volume"
    ''' <summary>
    ''' Sorting by constant name puts this entry after the parameter group, since it has neither the
    ''' FunctionName nor the ParameterName prefix.
    ''' </summary>
    Public Const TotalRingSetEvaluationResultOf As String = "TotalRingSetEvaluationResultOf"

End Class
