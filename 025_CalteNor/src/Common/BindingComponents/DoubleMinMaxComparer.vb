Imports System.ComponentModel
Namespace Common.BindingComponents
''' <summary>
''' MinimumValue should not exceed MaximumValue. If it does, the minimum check runs first and wins.
''' </summary>
<Global.System.ComponentModel.LicenseProvider(GetType(Global.CalteNor.My.Licensing.CustomLicenseProvider))> _
<TypeConverter(GetType(DoubleMinMaxComparerConverter))> _
Public Class DoubleMinMaxComparer

    Shared Sub New()
        LicenseManager.Validate(GetType(DoubleMinMaxComparer))
    End Sub

    ''' <summary>
    ''' the minimum value to allow
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(True)> _
    <Description("The minimum value allowed.")> _
    <DisplayName("Minimum Value")> _
    Property MinimumValue As Double
    ''' <summary>
    ''' the maximum value to allow
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(True)> _
    <Description("The maximum value allowed.")> _
    <DisplayName("Maximum Value")> _
    Property MaximumValue As Double
    ''' <summary>
    ''' compares the input value to the min and max values, and returns the value to be used:
    ''' if input value lower than min, and min used
    ''' if input value higher than max, max used
    ''' if input value between min and max, input value used.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Compare(ByVal value As Double) As System.Double
        ' Values are clamped, not rejected. With limits 0 and 100, -5 gives 0, 150 gives 100 and
        ' 42 stays 42. NaN fails both comparisons and is returned unchanged.
        If value < MinimumValue Then
            Return Me.MinimumValue
        End If

        If value > MaximumValue Then
            Return Me.MaximumValue
        End If

        Return value

    End Function
End Class
End Namespace
