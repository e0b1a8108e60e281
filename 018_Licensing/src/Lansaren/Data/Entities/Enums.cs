/*
 * Three integer-backed enumerations; each numbers its members consecutively from zero, except
 * AlarmState.
 */
namespace Lansaren.Data.Entities
{
    public enum AlarmState
    {
        AlarmState1 = 0,
        AlarmState2 = 1,
        AlarmState3 = 2,
        /// <summary>
        /// AlarmState4 is pinned at 100, leaving a gap after 2.
        /// </summary>
        AlarmState4=100
    }
    public enum SensorType
    {
        SensorType1 = 0,
        SensorType2 = 1,
        SensorType3 = 2,
        SensorType4 = 3,
        SensorType5 = 4,
        SensorType6 = 5,
    }

    public enum DrillStatus
    {
        Status1 = 0,
        Status2 = 1,
        Status3 = 2,

    }

}
