namespace Lansaren.Api.Services
{
    /// <summary>
    /// API Service base class
    /// </summary>
    public class BaseService { }
}
