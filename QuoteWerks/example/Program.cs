using System;
using System.Reflection;
using System.Runtime.InteropServices;

namespace QuoteWerks.Example
{
    /// <summary>
    /// Does the runtime's part of AddHandler on the QuoteWerks application events: creates the
    /// provider that the ComEventInterface attribute of __Application_Event names, over the
    /// QuoteWerks application (its stand-in here), then subscribes and unsubscribes a handler
    /// while documents are opened.
    /// </summary>
    internal static class Program
    {
        private static void Main()
        {
            var quoteWerks = new QuoteWerksStandIn.Application();
            Type providerType = typeof(__Application_Event).GetCustomAttribute<ComEventInterfaceAttribute>().EventProvider;
            var events = (__Application_Event)Activator.CreateInstance(providerType,
                BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { quoteWerks }, null);
            __Application_AfterOpenDocumentEventHandler handler = () => Console.WriteLine("  AfterOpenDocument handler ran");

            events.add_AfterOpenDocument(handler);
            Console.WriteLine("Subscribed, opening document 1");
            quoteWerks.OpenDocument("1");

            events.remove_AfterOpenDocument(handler);
            Console.WriteLine("Unsubscribed, opening document 2");
            quoteWerks.OpenDocument("2");

            events.add_AfterOpenDocument(handler);
            Console.WriteLine("Subscribed again, opening document 3");
            quoteWerks.OpenDocument("3");

            events.remove_AfterOpenDocument(handler);
            ((IDisposable)events).Dispose();
            Console.WriteLine("Unsubscribed and disposed");
        }
    }
}
