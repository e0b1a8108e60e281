/*
 * Pairs a designer flag set with an analyzer flag set and renders them as text: ToString appends
 * the description of each module flag that is set, in designer-then-analyzer order.
 */
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Utilities.Extensions;

namespace calmeZo.Licensing.Common.Models
{
    public class LicenseModules
    {

        public DesignerModule DesignerModule { get; set; }

        public AnalyzerModule AnalyzerModule { get; set; }

        public override string ToString()
        {
            string result = string.Empty;

            if (DesignerModule.HasFlag(DesignerModule.DesignerModule))
            {
                result += DesignerModule.DesignerModule.GetDescription();
            }

            if (AnalyzerModule.HasFlag(AnalyzerModule.AnalyzerModule))
            {
                // The pipe goes in only when a designer description came before it.
                if (!string.IsNullOrEmpty(result))
                {
                    result += "|";
                }

                result += AnalyzerModule.AnalyzerModule.GetDescription();
            }

            // The text ends in a pipe whenever anything was written: descriptions D and A give
            // "D|A|". With neither flag set, the result stays empty.
            if (!string.IsNullOrEmpty(result))
            {
                result += "|";
            }

            return result;
        }
    }
}
