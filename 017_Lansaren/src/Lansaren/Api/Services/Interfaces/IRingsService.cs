using System.Collections.Generic;
using System.Threading.Tasks;
using Lansaren.Data.Entities;

namespace Lansaren.Api.Services.Interfaces
{
    /// <summary>
    /// The rings of the drilling-data service, their holes and images.
    /// </summary>
    public interface IRingsService
    {
        Task<Ring> GetRingAsync(int ringId);

        Task<Ring> PostRingAsync(Ring ring);

        Task<bool> PutRingAsync(Ring ring);

        Task<bool> UploadRingImageAsync(int siteId, string driveName, string ringName, string imagePath);

        Task<bool> RemoveRingImageAsync(int ringId);

        Task<bool> DeleteRingAsync(Ring ring);

        Task<ICollection<Hole>> GetRingHolesAsync(int ringId);
    }
}
