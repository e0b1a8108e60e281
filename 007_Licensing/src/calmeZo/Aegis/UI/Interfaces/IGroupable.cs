/*
 * Lets a type expose a group name that can be both read and set.
 */
namespace calmeZo.Aegis.UI.Interfaces
{
    public interface IGroupable
    {
        string GroupName { get; set; }
    }
}
