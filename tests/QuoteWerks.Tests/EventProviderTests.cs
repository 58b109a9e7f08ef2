/*
 * Drives the AfterOpenDocument event through the provider found from the ComEventInterface
 * attribute and counts how often two handlers run. xUnit builds a new instance for each test, so
 * every test gets its own temporary data file, application, provider and zeroed counters. The
 * tests fix which handlers run after each sequence of add_ and remove_ calls.
 */
using System;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using Xunit;

namespace QuoteWerks.Tests
{
    /// <summary>
    /// The application events as AddHandler reaches them: the provider that the ComEventInterface
    /// attribute names, created over QuoteWerks (its stand-in), which raises AfterOpenDocument.
    /// </summary>
    public class EventProviderTests : IDisposable
    {
        private readonly string data = Path.GetTempFileName();
        private readonly QuoteWerksStandIn.Application quoteWerks;
        private readonly __Application_Event events;
        private int firstRuns;
        private int secondRuns;

        public EventProviderTests()
        {
            // The file is written and the variable set before the Application is constructed, so
            // anything the construction reads through QUOTEWERKS_DATA finds the file complete.
            File.WriteAllText(data, "<QuoteWerks DocumentMaxOpenAllowed=\"99\"><ActiveDocument /></QuoteWerks>");
            Environment.SetEnvironmentVariable("QUOTEWERKS_DATA", data);
            quoteWerks = new QuoteWerksStandIn.Application();
            Type provider = typeof(__Application_Event).GetCustomAttribute<ComEventInterfaceAttribute>().EventProvider;
            // NonPublic lets CreateInstance use a non-public constructor; the single argument
            // passes the application to it.
            events = (__Application_Event)Activator.CreateInstance(provider,
                BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { quoteWerks }, null);
        }

        public void Dispose()
        {
            // Releases the connection point before the stand-in goes.
            events.remove_AfterOpenDocument(First);
            // Removing handlers a test never added is expected to do nothing, so this one Dispose
            // serves every test, whatever it subscribed.
            events.remove_AfterOpenDocument(Second);
            events.remove_AfterSaveDocument(Second);
            File.Delete(data);
        }

        /// <summary>
        /// Each use of First or Second as a delegate makes a new instance, but delegates compare by
        /// target and method, so a later remove with First matches the earlier add.
        /// </summary>
        private void First() => firstRuns++;

        private void Second() => secondRuns++;

        [Fact]
        public void SubscribedHandlerRunsWhenQuoteWerksRaisesTheEvent()
        {
            events.add_AfterOpenDocument(First);
            events.add_AfterSaveDocument(Second);

            quoteWerks.OpenDocument("1");

            Assert.Equal(1, firstRuns);
            Assert.Equal(0, secondRuns);
        }

        [Fact]
        public void RemovingOneOfTwoHandlersLeavesTheOther()
        {
            events.add_AfterOpenDocument(First);
            events.add_AfterOpenDocument(Second);

            events.remove_AfterOpenDocument(new __Application_AfterOpenDocumentEventHandler(First));
            quoteWerks.OpenDocument("1");

            Assert.Equal(0, firstRuns);
            Assert.Equal(1, secondRuns);
        }

        [Fact]
        public void RemovingTheLastHandlerReleasesTheConnectionPointAndALaterAddFindsItAgain()
        {
            // Add then remove leaves no handler, so opening document 1 runs nothing; the second
            // add must still work, and opening document 2 takes firstRuns from 0 to 1.
            events.add_AfterOpenDocument(First);
            events.remove_AfterOpenDocument(First);
            quoteWerks.OpenDocument("1");
            Assert.Equal(0, firstRuns);

            events.add_AfterOpenDocument(First);
            quoteWerks.OpenDocument("2");

            Assert.Equal(1, firstRuns);
        }

        [Fact]
        public void RemovingAHandlerNeverAddedDoesNothing()
        {
            // Only the add takes effect: First is not yet added, Second never is, and First was
            // never added to AfterSaveDocument, so opening one document runs First exactly once.
            events.remove_AfterOpenDocument(First);
            events.add_AfterOpenDocument(First);
            events.remove_AfterOpenDocument(Second);
            events.remove_AfterSaveDocument(new __Application_AfterSaveDocumentEventHandler(First));

            quoteWerks.OpenDocument("1");

            Assert.Equal(1, firstRuns);
        }

        [Fact]
        public void DisposeLeavesAdvisedHandlersInPlace()
        {
            events.add_AfterOpenDocument(First);

            ((IDisposable)events).Dispose();
            quoteWerks.OpenDocument("1");

            Assert.Equal(1, firstRuns);
        }
    }
}
