using System;
using log4net.Core;
using log4net.Filter;
using NUnit.Framework;
using PridaTix;

namespace PridaTix.Tests
{
    [TestFixture]
    public class AndFilterTests
    {
        private static LoggingEvent Event(Level level, string message)
        {
            return new LoggingEvent(typeof(AndFilterTests), null, "test", level, message, null);
        }

        [Test]
        public void AcceptsOnlyWhenEveryFilterAccepts()
        {
            AndFilter filter = new AndFilter { AcceptOnMatch = true };
            filter.Filter = new LevelMatchFilter { LevelToMatch = Level.Error, AcceptOnMatch = true };
            filter.Filter = new StringMatchFilter { StringToMatch = "Auftrag", AcceptOnMatch = true };

            Assert.AreEqual(FilterDecision.Accept, filter.Decide(Event(Level.Error, "Auftrag 7 gesendet")));
            Assert.AreEqual(FilterDecision.Neutral, filter.Decide(Event(Level.Info, "Auftrag 7 gesendet")));
            Assert.AreEqual(FilterDecision.Neutral, filter.Decide(Event(Level.Error, "Download")));

            filter.AcceptOnMatch = false;
            Assert.AreEqual(FilterDecision.Deny, filter.Decide(Event(Level.Error, "Auftrag 7 gesendet")));
        }
    }
}
