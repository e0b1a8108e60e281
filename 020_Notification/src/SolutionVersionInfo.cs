/// <summary>
/// Holds the company and product names as compile-time string constants.
/// </summary>
static class SolutionVersionInfo
{
    public const string CompanyName = "Milarex";
    public const string ProductName = "Milarex Workbench";
}
