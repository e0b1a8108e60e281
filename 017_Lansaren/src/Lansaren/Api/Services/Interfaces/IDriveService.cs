using System.Collections.Generic;
using System.Threading.Tasks;
using Lansaren.Data.Entities;

namespace Lansaren.Api.Services.Interfaces
{
    /// <summary>
    /// The drives of the drilling-data service.
    /// </summary>
    public interface IDriveService
    {
        Task<ICollection<Drive>> GetDrivesAsync(int siteId);

        Task<Drive> GetDriveAsync(int driveId);

        Task<ICollection<Ring>> GetDriveRingsAsync(int driveId);

        Task<ICollection<Ring>> GetAvailableDriveRingsAsync(int driveId);

        Task<Drive> GetDriveExpandedAsync(int driveId);

        Task<Drive> PostDriveAsync(Drive drive);

        Task<bool> PutDriveAsync(Drive drive);

        Task<CreateOrUpdateDriveResponse> PutCreateOrUpdateDriveAsync(Drive drive);

        Task<bool> DeleteDriveAsync(int driveId);

        Task<bool> SetDriveArchiveAsync(int driveId, bool archive);

        Task<string> ExportDriveAsCsvAsync(int driveId);
    }
}
