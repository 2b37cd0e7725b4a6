#region Using directives

using System.Collections.Generic;
using DordaLixInterface;
using ValtaRa;

#endregion

namespace TeldaBex
{
    /// <summary>
    /// ResultItem binding together ResultListItem and corresponding EventResult
    /// </summary>
    public class ResultItem
    {
        /// <summary>
        /// EventResult
        /// </summary>
        public EventResult EventResult { get; set; }

        /// <summary>
        /// List item
        /// </summary>
        public ResultListItem ResultListItem { get; set; }
    }
}
