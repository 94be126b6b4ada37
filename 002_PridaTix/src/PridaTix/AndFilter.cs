/*
 * A log4net filter that matches an event only if every child filter accepts it. Any other child
 * result returns Neutral, so the next filter in the chain decides, and a full match gives Accept
 * or Deny according to AcceptOnMatch.
 */
using System;
using System.Collections.Generic;
using log4net.Core;
using log4net.Filter;

namespace PridaTix
{
    public class AndFilter : FilterSkeleton
    {
        public override FilterDecision Decide(LoggingEvent loggingEvent)
        {
            if (loggingEvent == null)
            {
                throw new ArgumentNullException("loggingEvent");
            }
            foreach (IFilter filter in this.filters)
            {
                if (filter.Decide(loggingEvent) != FilterDecision.Accept)
                {
                    return FilterDecision.Neutral;
                }
            }
            // An empty filter list also reaches this point, so it counts as a match.
            if (this.acceptOnMatch)
            {
                return FilterDecision.Accept;
            }
            return FilterDecision.Deny;
        }
        private readonly IList<IFilter> filters = new List<IFilter>();
        public IFilter Filter
        {
            // Each assignment appends, so several configured filter elements build the list in
            // order.
            set
            {
                this.filters.Add(value);
            }
        }
        private bool acceptOnMatch;
        public bool AcceptOnMatch
        {
            get
            {
                return this.acceptOnMatch;
            }
            set
            {
                this.acceptOnMatch = value;
            }
        }
    }
}
