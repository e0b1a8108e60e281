// Stand-in for the JsonFlatFileDataStore library, which no registry serves: a JSON file holding
// named collections of documents, with the members its callers use (written from its callers).
// Newtonsoft.Json does the reading and writing.
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading.Tasks;
using Newtonsoft.Json.Linq;

namespace JsonFlatFileDataStore
{
    /// <summary>
    /// A store kept in one JSON file: an object whose properties are the collections. Every change
    /// is written to the file at once.
    /// </summary>
    public class DataStore : IDisposable
    {
        private readonly string _path;
        private readonly JObject _data;
        private readonly object _lock = new object();

        public DataStore(string path)
        {
            _path = path;
            var text = File.Exists(path) ? File.ReadAllText(path) : string.Empty;
            _data = string.IsNullOrWhiteSpace(text) ? new JObject() : JObject.Parse(text);
        }

        /// <summary>
        /// The collection of documents of type T, named after the type.
        /// </summary>
        public IDocumentCollection<T> GetCollection<T>()
        {
            return new DocumentCollection<T>(this, typeof(T).Name.ToLowerInvariant());
        }

        internal List<T> Read<T>(string name)
        {
            lock (_lock)
            {
                var items = _data[name] as JArray;
                return items == null ? new List<T>() : items.ToObject<List<T>>();
            }
        }

        internal void Write<T>(string name, List<T> items)
        {
            lock (_lock)
            {
                _data[name] = JArray.FromObject(items);
                File.WriteAllText(_path, _data.ToString());
            }
        }

        public void Dispose()
        {
        }
    }

    public interface IDocumentCollection<T>
    {
        IEnumerable<T> AsQueryable();

        Task<bool> InsertOneAsync(T item);

        Task<bool> UpdateOneAsync(Predicate<T> filter, T item);
    }

    internal class DocumentCollection<T> : IDocumentCollection<T>
    {
        private readonly DataStore _store;
        private readonly string _name;

        internal DocumentCollection(DataStore store, string name)
        {
            _store = store;
            _name = name;
        }

        public IEnumerable<T> AsQueryable()
        {
            return _store.Read<T>(_name);
        }

        public Task<bool> InsertOneAsync(T item)
        {
            var items = _store.Read<T>(_name);
            items.Add(item);
            _store.Write(_name, items);
            return Task.FromResult(true);
        }

        /// <summary>
        /// Replaces the first document that matches; false when none does.
        /// </summary>
        public Task<bool> UpdateOneAsync(Predicate<T> filter, T item)
        {
            var items = _store.Read<T>(_name);
            var index = items.FindIndex(filter);
            if (index < 0)
            {
                return Task.FromResult(false);
            }
            items[index] = item;
            _store.Write(_name, items);
            return Task.FromResult(true);
        }
    }
}
