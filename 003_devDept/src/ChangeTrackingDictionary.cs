/*
 * A string-to-string dictionary that raises change notifications and can be locked read-only,
 * saved as XML and snapshotted. Each public write first calls EnsureWritable, then updates the
 * base StringDictionary, then notifies in a chain. OnItemAdded or OnItemRemoved calls its own
 * subscribers and then OnItemChanged, which calls its subscribers and then OnListChanged for
 * binding handlers. Serialization stores the whole content as one XML string, and the private
 * constructor rebuilds it through LoadFromXmlString. PushState and PopState save and restore the
 * entries by calling base members directly, so no read-only check or callback runs.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.Serialization;
using System.Security;
using System.Security.Permissions;
using System.Text;
using System.Xml;

[Serializable()]
sealed class ChangeTrackingDictionary : StringDictionary, ISerializable, IDictionary, ICollection, IEnumerable, IBindingCollection
{
    /// <summary>
    /// Only IBindingCollection.SetReadOnly sets this, and nothing here clears it. It is not
    /// serialized, so a deserialized copy starts writable.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private bool isReadOnly;
    /// <summary>
    /// Created on the first PushState. Each element is a DictionaryEntry array holding a full copy
    /// of the entries.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private Stack stateStack;
    /// <summary>
    /// The callback fields are not serialized, so a deserialized instance starts with no listeners.
    /// </summary>
    [NonSerialized]
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private ChangeCallback itemAdded;
    [NonSerialized]
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private ChangeCallback itemRemoved;
    [NonSerialized]
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private ChangeCallback itemChanged;
    [NonSerialized]
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private ListChangedHandler listChanged;


    public ChangeTrackingDictionary()
    {
    }


    /// <summary>
    /// Reads the XML that GetObjectData stored under the same key and refills the entries through
    /// ReadXml and Add. No subscribers exist yet, so no events fire.
    /// </summary>
    private ChangeTrackingDictionary(SerializationInfo info, StreamingContext context)
    {
        LoadFromXmlString(info.GetString(StringLookup.Get(894818446)));
    }


    public void SubscribeItemAdded(ChangeCallback value)
    {
        // Locking on the instance serialises subscribe and unsubscribe calls. Raising the events
        // takes no lock.
        lock (this)
        {
            itemAdded += value;
        }
    }


    public void UnsubscribeItemAdded(ChangeCallback value)
    {
        lock (this)
        {
            itemAdded -= value;
        }
    }


    /// <summary>
    /// An event with no element stops the whole chain. Otherwise the added listeners fire first,
    /// then the changed and list listeners fire through OnItemChanged.
    /// </summary>
    private void OnItemAdded(ChangeEventArgs ccevent)
    {
        if (ccevent.GetElement() == null)
        {
            return;
        }
        if (itemAdded != null)
        {
            itemAdded(this, ccevent);
        }
        OnItemChanged(ccevent);
    }


    public void SubscribeItemRemoved(ChangeCallback value)
    {
        lock (this)
        {
            itemRemoved += value;
        }
    }


    public void UnsubscribeItemRemoved(ChangeCallback value)
    {
        lock (this)
        {
            itemRemoved -= value;
        }
    }


    /// <summary>
    /// Works like OnItemAdded, but for removal subscribers, and then continues into the changed
    /// chain.
    /// </summary>
    private void OnItemRemoved(ChangeEventArgs ccevent)
    {
        if (ccevent.GetElement() == null)
        {
            return;
        }
        if (itemRemoved != null)
        {
            itemRemoved(this, ccevent);
        }
        OnItemChanged(ccevent);
    }


    public void SubscribeItemChanged(ChangeCallback value)
    {
        lock (this)
        {
            itemChanged += value;
        }
    }


    public void UnsubscribeItemChanged(ChangeCallback value)
    {
        lock (this)
        {
            itemChanged -= value;
        }
    }


    private void OnItemChanged(ChangeEventArgs ccevent)
    {
        if (ccevent.GetElement() == null)
        {
            return;
        }
        if (itemChanged != null)
        {
            itemChanged(this, ccevent);
        }
        OnListChanged(ccevent);
    }


    void IBindingCollection.AddListChangedHandler(ListChangedHandler value)
    {
        lock (this)
        {
            listChanged += value;
        }
    }


    void IBindingCollection.RemoveListChangedHandler(ListChangedHandler value)
    {
        lock (this)
        {
            listChanged -= value;
        }
    }


    private void OnListChanged(ChangeEventArgs ccevent)
    {
        if (ccevent.GetElement() == null)
        {
            return;
        }
        if (listChanged != null)
        {
            // Binding handlers get the entry and the action wrapped together with this dictionary,
            // rather than the original event object.
            listChanged(this, new ListChangedArgs((string)null, (object)this, ccevent.GetElement(), ccevent.GetAction()));
        }
    }


    /// <summary>Gets or sets the string associated with the specified key.</summary>
    /// <param name="key">The key whose value to get or set.</param>
    /// <returns>The string associated with the specified key. If the specified key is not found, attempting to get it returns null, and attempting to set it creates a new element using the specified key.</returns>
    public override string this[string key]
    {
        get
        {
            return base[key];
        }
        set
        {
            // The read-only check comes before any write, so a locked dictionary stays unchanged.
            EnsureWritable();
            // Whether the key existed must be recorded before the write, because afterwards it
            // always exists.
            var flag = ContainsKey(key);
            base[key] = value;
            var e = new ChangeEventArgs(CollectionChangeAction.Add, new DictionaryEntry(key, value));
            // A new key is reported as an Add through OnItemAdded. An existing key switches the
            // action to Refresh and reaches only the changed and list listeners.
            if (!flag)
            {
                OnItemAdded(e);
                return;
            }
            e.SetAction(CollectionChangeAction.Refresh);
            OnItemChanged(e);
        }
    }

    /// <summary>
    /// Check if collection is readonly
    /// </summary>
    private void EnsureWritable()
    {
        if (isReadOnly)
        {
            throw new LockedCollectionException(StringLookup.Get(894814890));
        }
    }


    /// <summary>Adds an entry with the specified key and value into the <see cref="T:System.Collections.Specialized.StringDictionary"></see>.</summary>
    /// <param name="key">The key of the entry to add. </param>
    /// <param name="value">The value of the entry to add. This value can be null. </param>
    /// <exception cref="T:System.ArgumentException">An element with the same key already exists in the <see cref="T:System.Collections.Specialized.StringDictionary"></see>. </exception>
    /// <exception cref="T:System.ArgumentNullException">
    /// <paramref name="key"></paramref> is null. </exception>
    public override void Add(string key, string value)
    {
        EnsureWritable();
        base.Add(key, value);
        // The event is raised only when at least one listener is subscribed.
        if ((itemAdded != null) || (itemChanged != null) || (listChanged != null))
        {
            OnItemAdded(new ChangeEventArgs(CollectionChangeAction.Add, new DictionaryEntry(key, value)));
        }
    }


    /// <summary>Removes all entries from the <see cref="T:System.Collections.Specialized.StringDictionary"></see>.</summary>
    public override void Clear()
    {
        EnsureWritable();
        // Clearing an empty dictionary raises nothing, but a read-only one has already thrown.
        if (Count == 0)
        {
            return;
        }
        // The entries are copied before base.Clear, since nothing is left to enumerate afterwards.
        // Remove events fire only after everything is gone, so listeners see an empty dictionary.
        var arrayList = new ArrayList();
        foreach (DictionaryEntry item in this)
        {
            arrayList.Add(item);
        }
        base.Clear();
        if ((itemRemoved == null) && (itemChanged == null) && (listChanged == null))
        {
            return;
        }
        for (var i = 0; i < arrayList.Count; i++)
        {
            var e = new ChangeEventArgs(CollectionChangeAction.Remove, arrayList[i]);
            OnItemRemoved(e);
        }
    }


    /// <summary>Clears the internal <see cref="T:System.Collections.Specialized.StringDictionary"></see> without affecting the read-only flag.</summary>
    internal void ClearSilently()
    {
        // Skips both the read-only check and every event.
        base.Clear();
    }


    /// <summary>Removes the entry with the specified key from the <see cref="T:System.Collections.Specialized.StringDictionary"></see>.</summary>
    /// <param name="key">The key of the entry to remove. </param>
    public override void Remove(string key)
    {
        EnsureWritable();
        // The old value is read before removal so that the Remove event can carry it.
        var left = this[key];
        base.Remove(key);
        if ((itemRemoved != null) || (itemChanged != null) || (listChanged != null))
        {
            OnItemRemoved(new ChangeEventArgs(CollectionChangeAction.Remove, new DictionaryEntry(key, left)));
        }
    }


    public void RemoveByPrefix(string prefix)
    {
        ArgumentGuard.NotNull(prefix, StringLookup.Get(894818461));
        var arrayList = new ArrayList();
        // Keys are collected first, because removing while enumerating Keys would change the
        // collection under the enumerator. The match ignores case over the prefix length, so "ab"
        // matches "ABc", and an empty prefix matches every key.
        foreach (string key in Keys)
        {
            if ((key.Length >= prefix.Length) && (string.Compare(prefix, 0, key, 0, prefix.Length, true) == 0))
            {
                arrayList.Add(key);
            }
        }
        foreach (string item in arrayList)
        {
            // Each key goes through Remove, so the read-only check and one event per key still
            // apply.
            Remove(item);
        }
    }


    void IBindingCollection.SetReadOnly()
    {
        isReadOnly = true;
    }


    public void WriteXml(XmlWriter xmlTextWriter, string name)
    {
        ArgumentGuard.NotNull(xmlTextWriter, StringLookup.Get(894812553));
        // An empty dictionary writes nothing, not even the enclosing element.
        if (Count == 0)
        {
            return;
        }
        ArgumentGuard.NotNull(xmlTextWriter, StringLookup.Get(894812553));
        if (name == null)
        {
            // A null name falls back to the default root element name.
            name = StringLookup.Get(894818448);
        }
        xmlTextWriter.WriteStartElement(name);
        var left = new string[Keys.Count];
        Keys.CopyTo(left, 0);
        // Sorting the keys makes the output order the same every time, whatever the hash order.
        Array.Sort(left);
        foreach (var text in left)
        {
            xmlTextWriter.WriteStartElement(StringLookup.Get(894818531));
            xmlTextWriter.WriteAttributeString(StringLookup.Get(894812320), text);
            // The value is written as CDATA; ReadXml gets it back by reading the element text.
            xmlTextWriter.WriteCData(this[text]);
            xmlTextWriter.WriteEndElement();
        }
        xmlTextWriter.WriteEndElement();
    }


    public void ReadXml(XmlReader xmlTextReader)
    {
        ArgumentGuard.NotNull(xmlTextReader, StringLookup.Get(894812333));
        if (Count > 0)
        {
            // Existing entries are removed through Clear, so a read-only dictionary throws here
            // and subscribers get Remove events.
            Clear();
        }
        // The root element's name is kept so that the loop can stop at its matching end tag.
        xmlTextReader.MoveToContent();
        var name = xmlTextReader.Name;
        xmlTextReader.Read();
        while (!xmlTextReader.EOF)
        {
            if (xmlTextReader.IsStartElement())
            {
                // Each child element needs a non-empty key attribute. The value comes from a value
                // attribute if one exists, and otherwise from the element's text, as WriteXml
                // writes it.
                var attribute = xmlTextReader.GetAttribute(StringLookup.Get(894812320));
                var attribute2 = xmlTextReader.GetAttribute(StringLookup.Get(894818551));
                if ((attribute != null) && (attribute.Length > 0))
                {
                    if (attribute2 == null)
                    {
                        xmlTextReader.Read();
                        attribute2 = xmlTextReader.ReadString();
                        xmlTextReader.Read();
                        if ((attribute2 == null) || (attribute2.Length == 0))
                        {
                            continue;
                        }
                    }
                    // Entries go through Add, so a duplicate key in the XML makes the base
                    // dictionary throw.
                    Add(attribute, attribute2);
                }
                xmlTextReader.Skip();
            }
            else
            {
                // Reaching the root's end tag consumes it and ends the read; any other node is
                // stepped over.
                if (xmlTextReader.Name == name)
                {
                    xmlTextReader.Read();
                    break;
                }
                xmlTextReader.Read();
            }
        }
    }


    /// <summary>Writes the <see cref="T:System.Collections.Specialized.StringDictionary"></see> contents to an XML string.</summary>
    /// <returns>The contents of the <see cref="T:System.Collections.Specialized.StringDictionary"></see>.</returns>
    public string ToXmlString()
    {
        var output = new MemoryStream(512);
        using (output)
        {
            // UTF8Encoding(false) writes no byte-order mark, so the returned string does not begin
            // with one.
            var xmlTextWriter = new XmlTextWriter(output, new UTF8Encoding(false));
            xmlTextWriter.WriteStartDocument();
            xmlTextWriter.Indentation = 1;
            xmlTextWriter.IndentChar = '\t';
            xmlTextWriter.Formatting = Formatting.Indented;
            // WriteXml writes nothing for an empty dictionary, so an empty root element is written
            // here to keep the document well-formed.
            if (Count == 0)
            {
                xmlTextWriter.WriteStartElement(StringLookup.Get(894818448));
                xmlTextWriter.WriteEndElement();
            }
            WriteXml(xmlTextWriter, StringLookup.Get(894818448));
            xmlTextWriter.Close();
            output.Flush();
            return Encoding.UTF8.GetString(output.ToArray());
        }
    }


    public void LoadFromXmlString(string xmlString)
    {
        using (var textReader = new StringReader(xmlString))
        {
            var xmlTextReader = new XmlTextReader(textReader);
            // Clearing the resolver stops the reader from fetching external resources named in the
            // XML.
            xmlTextReader.XmlResolver = null;
            ReadXml(xmlTextReader);
            xmlTextReader.Close();
        }
    }


    /// <summary>Pushes the current list onto the stack. Use this in conjunction with the Pop method to save and restore lists.</summary>
    internal void PushState()
    {
        if (stateStack == null)
        {
            stateStack = new Stack();
        }
        // A snapshot copies the entries into an array; later edits to the dictionary do not change
        // it.
        var array = new DictionaryEntry[Count];
        CopyTo(array, 0);
        stateStack.Push(array);
    }


    /// <summary>Pops the next item off the stack and assigns it to the current list.</summary>
    /// <exception cref="T:System.InvalidOperationException">No list has been saved.</exception>
    internal void PopState()
    {
        if (stateStack == null)
        {
            throw new InvalidOperationException();
        }
        // Popping an empty stack also throws InvalidOperationException, from Stack itself.
        if (!(stateStack.Pop() is DictionaryEntry[] array))
        {
            throw new InvalidOperationException();
        }
        // Restoring uses base members only, so it bypasses the read-only flag and raises no
        // events.
        base.Clear();
        foreach (DictionaryEntry left in array)
        {
            base.Add(left.Key as string, left.Value as string);
        }
    }


    void IDictionary.Add(object key, object value)
    {
        // Non-string keys or values become null through the as-cast before they reach the typed
        // Add.
        Add(key as string, value as string);
    }


    void IDictionary.Clear()
    {
        Clear();
    }


    bool IDictionary.Contains(object key)
    {
        return ContainsKey(key as string);
    }


    IDictionaryEnumerator IDictionary.GetEnumerator()
    {
        return GetEnumerator() as IDictionaryEnumerator;
    }


    bool IDictionary.IsFixedSize
    {
        get
        {
            return false;
        }
    }


    bool IDictionary.IsReadOnly
    {
        get
        {
            return false;
        }
    }


    ICollection IDictionary.Keys
    {
        get
        {
            return Keys;
        }
    }


    void IDictionary.Remove(object key)
    {
        Remove(key as string);
    }


    ICollection IDictionary.Values
    {
        get
        {
            return Values;
        }
    }


    object IDictionary.this[object key]
    {
        get
        {
            return this[key as string];
        }
        set
        {
            this[key as string] = value as string;
        }
    }


    [EditorBrowsable(EditorBrowsableState.Never)]
    public void RejectRemoveKey(string key)
    {
        // Always throws, whatever the key.
        throw new NotSupportedException();
    }


    [SecurityCritical]
    [SecurityPermission(SecurityAction.LinkDemand, Flags = SecurityPermissionFlag.SerializationFormatter)]
    void ISerializable.GetObjectData(SerializationInfo info, StreamingContext context)
    {
        // Only the XML text is stored; the read-only flag, the saved states and the subscribers
        // are not.
        info.AddValue(StringLookup.Get(894818446), ToXmlString());
    }
}
