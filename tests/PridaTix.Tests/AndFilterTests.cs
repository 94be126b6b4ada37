/*
 * Checks that an AndFilter whose two sub-filters both accept the event returns Deny when its own
 * AcceptOnMatch is false.
 */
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
        public void DeniesWhenEveryFilterMatchesAndAcceptOnMatchIsOff()
        {
            AndFilter filter = new AndFilter { AcceptOnMatch = false };
            // Both sub-filters accept the event below, because its level is Error and its message
            // holds the matched word.
            filter.Filter = new LevelMatchFilter { LevelToMatch = Level.Error, AcceptOnMatch = true };
            filter.Filter = new StringMatchFilter { StringToMatch = "Auftrag", AcceptOnMatch = true };

            Assert.AreEqual(FilterDecision.Deny, filter.Decide(Event(Level.Error, "Auftrag 7 gesendet")));
        }
    }
}
