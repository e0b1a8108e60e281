/// <summary>
/// Plain holder of three Halfspace references and two int indices.
/// </summary>
internal sealed class EdgeRecord
{
    public Halfspace FirstVertex;

    public Halfspace SecondVertex;

    public Halfspace ThirdVertex;

    public int FirstIndex;

    public int SecondIndex;

    public EdgeRecord()
    {
    }
}
