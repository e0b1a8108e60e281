/*
 * Keeps string settings as key/value Setting records in a JSON flat-file store opened from the
 * given path. SetValue updates the record whose Key matches or inserts a new one, logging either
 * outcome; GetValue reads the first match back or returns null, and Dispose releases the store.
 */
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Common.Services.Interfaces;
using JsonFlatFileDataStore;
using Serilog;
using System;
using System.Linq;
using System.Runtime.CompilerServices;

namespace calmeZo.Licensing.Common.Services
{
    public class SettingsStorageService : ISettingsStorageService, IDisposable
    {
        private readonly ILogger _logger;
        private readonly DataStore _dataStore;
        private readonly IDocumentCollection<Setting> _settings;

        public SettingsStorageService(string databaseFilePath)
        {
            _logger = calmeZo.Utilities.Logging.LogManager.GetLogger<SettingsStorageService>();
            _dataStore = new DataStore(databaseFilePath);
            _settings = _dataStore.GetCollection<Setting>();
        }

        /// <summary>
        /// Being async void, callers cannot await the write, so a GetValue issued right after may
        /// run before it completes.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public async void SetValue(string key, string value)
        {
            var newModel = new Setting { Key = key, Value = value };
            // This lookup only picks update versus insert, and it runs outside the try, so its
            // exceptions are not logged here.
            var existingModels = _settings.AsQueryable().Where(m => m.Key == key).ToList();

            try
            {
                if (existingModels.Any())
                {
                    await _settings.UpdateOneAsync(m => m.Key == key, newModel);
                }
                else
                {
                    await _settings.InsertOneAsync(newModel);
                }
            }
            catch (Exception ex)
            {
                _logger.Error($"Error while saving setting {key} -> {value} in configuration file.", ex);
                // Returning here keeps the success message from being logged after a failure.
                return;
            }

            _logger.Information($"Saved setting {key} -> {value}");
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public string GetValue(string key)
        {
            var settings = _settings.AsQueryable().Where(m => m.Key == key).ToList();

            // If several records share a key, the first is both logged and returned.
            _logger.Information(settings.Any() ? $"Retrieved setting: {key} -> {settings.First().Value}." : $"Configuration key {key} was not found in storage");

            var setting = settings.FirstOrDefault();

            if (setting is null)
            {
                // Null signals a missing key to callers.
                return null;
            }

            return setting.Value;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void Dispose()
        {
            _dataStore?.Dispose();
        }
    }
}
