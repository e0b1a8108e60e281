/*
 * Holds one string key with its string value.
 */
namespace calmeZo.Licensing.Common.Models
{
    public class Setting
    {
        public string Key { get; set; }

        public string Value { get; set; }
    }
}
