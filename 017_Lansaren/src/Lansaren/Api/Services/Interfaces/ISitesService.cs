using System.Collections.Generic;
using System.Threading.Tasks;
using Lansaren.Data.Entities;

namespace Lansaren.Api.Services.Interfaces
{
    /// <summary>
    /// The sites of the drilling-data service.
    /// </summary>
    public interface ISitesService
    {
        Task<Site> GetSiteAsync(int siteId);

        Task<ICollection<Site>> GetSitesAsync();
    }
}
