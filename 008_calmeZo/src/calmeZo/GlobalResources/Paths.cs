using System;

namespace calmeZo.GlobalResources
{
    /// <summary>
    /// Without explicit values, the members are numbered from 0 in the order listed, so inserting a
    /// member shifts every value after it.
    /// </summary>
    public enum Paths
    {
        Drills,
        Mines,
        Explosives,
        Rocks,
        Wireframes,
        Converters
    }

    /// <summary>
    /// contains the supported extensions, they are returned as a single integer but can be
    /// combined as per the input arg to a mask via the individal supported extension.
    /// e.g. int mask = SupportedExtensions.Datamine | SupportedExtensions.DXF; 
    /// int w = (int)SupportedExtensions.Datamine | (int)SupportedExtensions.DXF 
    /// returns int 3. 
    /// Codes will check if a 3 was returned to know both datamine/dxf are supported
    /// Note if function's arg is an enum, 
    /// SupportedExtensions exten = SupportedExtensions.Datamine | SupportedExtensions.DXF; still works
    /// Note All indicates All datatypes are supported and will return 0.
    /// </summary>
    [Flags]
    public enum SupportedExtensions
    {
        /// <summary>
        /// All is 0, which has no set bits, so testing it with HasFlag or &amp; always succeeds.
        /// Compare it with == instead.
        /// </summary>
        All =0,
        Datamine = 1,
        DXF = 2,
        /// <summary>
        /// Surpac is 4, and 1|2|4|8|16 gives 31 when every format is combined.
        /// </summary>
        Surpac = 4,
        OBJFile = 8,
        STLFile = 16
    }

    [Flags]
    public enum SupportedWireframeExtensions
    {
        All = 0,
        Datamine = 1,
        DXF = 2,
        /// <summary>
        /// 8 matches OBJFile in SupportedExtensions. The value 4 is left unused here.
        /// </summary>
        OBJFile = 8,
        STLFile = 16
    }
}
