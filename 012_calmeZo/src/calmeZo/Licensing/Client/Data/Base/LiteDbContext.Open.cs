using System;
using System.Collections.Generic;
using System.ComponentModel;
using calmeZo.Licensing.Models.Schema;
using LiteDB;
using Serilog;

namespace calmeZo.Licensing.Client.Data.Base;

/// <summary>
/// The piece of LiteDbContext that opens the store, and the members its other pieces call under
/// these names (they were not among the sources).
/// </summary>
public partial class LiteDbContext
{
    public LiteDbContext(string databaseFilePath, ILogger logger)
    {
        LicenseManager.Validate(typeof(LiteDbContext), this);
        this.logger = logger;
        database = new LiteDatabase(string.Format(Common.Properties.Resources.LiteDBConnectionStringTemplate, databaseFilePath));
        EnsureCollections();
    }

    private T Find<TKey, T>(TKey key) => key is string name
        ? new LabeledContext<T> { Context = this, Label = name }.Load()
        : new EntityLoader<T> { Context = this, Id = Convert.ToInt32(key) }.LoadEntity();

    private ICollection<T> Find<T>() => LoadAll<T>();

    private void Delete<T>() => DeleteAll<T>();

    private sealed partial class RegionSaver
    {
        public LiteDbContext Context;

        public Region Region;
    }
}

internal static class CertificateIdExtensions
{
    /// <summary>
    /// The text form under which a certificate id is looked up.
    /// </summary>
    internal static string ToCertificateString(this Guid certificateId) => certificateId.ToString();
}
