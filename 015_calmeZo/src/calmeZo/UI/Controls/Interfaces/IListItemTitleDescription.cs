/*
 * Read-only contract for list items that show a title and a description.
 */
namespace calmeZo.UI.Controls.Interfaces
{
    public interface IListItemTitleDescription
    {
        string Title { get; }

        string Description { get; }
    }
}
