using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Milarex.Libraries.Notification
{
    /// <summary>
    /// A message context intended used to specify the scope of a message.
    /// </summary>
    /// <example>submit.endCompleted</example>
    [DataContract]
    public class MessageContextScope : IMessageContext
    {
        /// <summary>
        /// The scope broken down into named levels.
        /// </summary>
        [DataMember]
        public List<string> ScopeList { get; private set; }

        /// <summary>
        /// The full scope name.
        /// </summary>
        [DataMember]
        public string FullScopeName { get; private set; }

        /// <summary>
        /// Creates a new instance of <see cref="MessageContextScope"/>.
        /// </summary>
        /// <param name="scopeName">The full scope name, each level separated by a '.'.</param>
        public MessageContextScope(string scopeName)
        {
            ScopeList = new List<string>();
            // Null or empty names leave ScopeList empty instead of throwing, so such a context
            // only passes an empty-scope filter.
            SetScope(scopeName);
        }

        private void SetScope(string scopeName)
        {
            FullScopeName = scopeName;
            ScopeList.Clear();

            if (!String.IsNullOrEmpty(scopeName))
            {
                char[] splitParameter = { '.' };
                // Empty entries are dropped, so "a..b" and ".a.b." both give the levels a, b.
                var scopes = FullScopeName.Split(splitParameter, StringSplitOptions.RemoveEmptyEntries);

                foreach (string s in scopes)
                {
                    ScopeList.Add(s);
                }
            }
        }
    }
}
