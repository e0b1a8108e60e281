using System;
using System.Collections.Generic;

namespace Milarex.Libraries.Notification
{
    /// <summary>
    /// A notification filter based on a scope name.
    /// </summary>
    public class MessageFilterScope : IMessageFilter
    {
        /// <summary>
        /// The scope broken down into named levels.
        /// </summary>
        public List<string> ScopeList { get; private set; }

        /// <summary>
        /// Matches any scope that includes the entire scope chain at the beginning.
        /// </summary>
        public string FullScopeName { get; private set; }

        /// <summary>
        /// Whether or not to match child scope blocks.
        /// </summary>
        /// <example>
        /// <para>
        /// If true, this represents teh "canvas.scene" scope and a context of "canvas.scene.display"
        /// comes in, it will return true. This is generally applicable when a context has a scope
        /// chain of the form domain.name, and the filter name has a scope chain of the form name.
        /// </para>
        /// <para>
        /// If false, this represents the "docs.save.started" scope and it must match exact or
        /// false is returned.
        /// </para>
        /// </example>
        public bool MatchChildScopeBlock { get; private set; }

        /// <summary>
        /// Creates a new instance of <see cref="MessageFilterScope"/>
        /// </summary>
        /// <param name="scopeName">The full scope name, each level separated by a '.'.</param>
        /// <param name="matchChildScopeBlock">
        /// <para>
        /// Whether or not to match child scope blocks.
        /// </para>
        /// <example>
        /// <para>
        /// If true, this represents teh "canvas.scene" scope and a context of "canvas.scene.display"
        /// comes in, it will return true. This is generally applicable when a context has a scope
        /// chain of the form domain.name, and the filter name has a scope chain of the form name.
        /// </para>
        /// <para>
        /// If false, this represents the "docs.save.started" scope and it must match exact or
        /// false is returned.
        /// </para>
        /// </example>
        /// </param>
        public MessageFilterScope(string scopeName, bool matchChildScopeBlock = true)
        {
            MatchChildScopeBlock = matchChildScopeBlock;
            ScopeList = new List<string>();
            SetScope(scopeName);
        }

        /// <summary>
        /// Levels are split the same way as MessageContextScope so that both sides compare level by
        /// level.
        /// </summary>
        private void SetScope(string scopeName)
        {
            FullScopeName = scopeName;
            ScopeList.Clear();

            char[] splitParameter = {'.'};
            // scopeName must not be null, since Split is called on it directly; unlike the
            // context, there is no empty check.
            var scopes = FullScopeName.Split(splitParameter, StringSplitOptions.RemoveEmptyEntries);

            foreach (string s in scopes) { ScopeList.Add(s); }
        }

        /// <inheritdoc />
        public bool MessageContextNotFiltered(IMessageContext messageContext)
        {
            if(!(messageContext is MessageContextScope scopeNameContext))
            {
                return false;
            }

            // Compares levels from the front. Filter "canvas.scene" with context
            // "canvas.scene.display" passes only when MatchChildScopeBlock is set. The same filter
            // with context "canvas" never passes.
            bool finished = false;
            bool filtered = true;
            var scopeListIter = ScopeList.GetEnumerator();
            var messageScopeListIter = scopeNameContext.ScopeList.GetEnumerator();
            while (!finished)
            {
                bool messageScopeListNext = messageScopeListIter.MoveNext();
                bool scopeListNext = scopeListIter.MoveNext();

                // The context ran out before the filter did, so it is broader than the filter and
                // is rejected.
                if (scopeListNext && !messageScopeListNext)
                {
                    finished = true;
                    filtered = false;
                }
                else if (!scopeListNext && messageScopeListNext)
                {
                    finished = true;
                    filtered = MatchChildScopeBlock;
                }
                else if (!scopeListNext && !messageScopeListNext)
                {
                    finished = true;
                    filtered = true;
                }
                else if (!String.Equals(scopeListIter.Current, messageScopeListIter.Current, StringComparison.Ordinal))
                {
                    finished = true;
                    filtered = false;
                }
            }
            return filtered;
        }
    }
}
