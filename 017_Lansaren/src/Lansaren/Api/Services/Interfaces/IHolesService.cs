using System.Threading.Tasks;
using Lansaren.Data.Entities;

namespace Lansaren.Api.Services.Interfaces
{
    /// <summary>
    /// The holes of the drilling-data service.
    /// </summary>
    public interface IHolesService
    {
        Task<Hole> GetHoleAsync(int holeId);
    }
}
