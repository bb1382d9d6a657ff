/*
 * Tests that a COM event source reaches .NET handlers in two ways. The control's event multicaster
 * turns each COM callback into the matching control event, with the control as sender. The
 * runtime-built event provider advises one sink per added handler on a recording connection point,
 * and unadvises sinks as handlers are removed or the provider is disposed.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using AxRunServiceLib;
using RunServiceLib;
using Xunit;

#pragma warning disable 618

namespace CSharpTests
{
    public class LibraryTests
    {
        /// <summary>
        /// A connection point that records the sinks advised on it, by cookie.
        /// </summary>
        private class RecordingConnectionPoint : UCOMIConnectionPointContainer, UCOMIConnectionPoint
        {
            /// <summary>
            /// Keyed by cookie in a sorted map, so Keys comes back in ascending order for the array
            /// assertions.
            /// </summary>
            public readonly SortedDictionary<int, _IRunServiceAxEvents> Sinks = new SortedDictionary<int, _IRunServiceAxEvents>();
            /// <summary>
            /// Cookies are pre-incremented from 100, so the first three advises get 101, 102 and
            /// 103.
            /// </summary>
            private int lastCookie = 100;

            /// <summary>
            /// The asserted IID must be the event interface's; the object then returns itself as
            /// the connection point.
            /// </summary>
            public void FindConnectionPoint(ref Guid riid, out UCOMIConnectionPoint ppCP)
            {
                Assert.Equal(typeof(_IRunServiceAxEvents).GUID, riid);
                ppCP = this;
            }

            public void Advise(object pUnkSink, out int pdwCookie)
            {
                pdwCookie = ++lastCookie;
                // Add throws on a repeated cookie, and the cast fails if the sink lacks the event
                // interface.
                Sinks.Add(pdwCookie, (_IRunServiceAxEvents)pUnkSink);
            }

            public void Unadvise(int dwCookie)
            {
                // Fails the test if the cookie was never advised or was already removed.
                Assert.True(Sinks.Remove(dwCookie));
            }

            public void EnumConnectionPoints(out UCOMIEnumConnectionPoints ppEnum) { throw new NotImplementedException(); }
            public void GetConnectionInterface(out Guid pIID) { throw new NotImplementedException(); }
            public void GetConnectionPointContainer(out UCOMIConnectionPointContainer ppCPC) { throw new NotImplementedException(); }
            public void EnumConnections(out UCOMIEnumConnections ppEnum) { throw new NotImplementedException(); }
        }

        [Fact]
        public void MulticasterRaisesEachCallbackAsTheControlsEvent()
        {
            AxRunServiceAx control = new AxRunServiceAx();
            List<string> raised = new List<string>();
            // Each handler records "?" unless the sender is the control, so the final assertion
            // checks both order and sender.
            control.OnServiceStart += (sender, e) => raised.Add(sender == control ? "start" : "?");
            control.OnServiceStop += (sender, e) => raised.Add(sender == control ? "stop" : "?");
            control.OnParamChange += (sender, e) => raised.Add(sender == control ? "param" : "?");
            control.OnServicePause += (sender, e) => raised.Add(sender == control ? "pause" : "?");
            control.OnUserEvent += (sender, e) => raised.Add(sender == control ? "user " + e.eventCode + " " + e.subCode : "?");

            AxRunServiceAxEventMulticaster multicaster = new AxRunServiceAxEventMulticaster(control);
            multicaster.OnServiceStart();
            multicaster.OnServiceStop();
            multicaster.OnParamChange();
            multicaster.OnUserEvent(130, 7);
            multicaster.OnServicePause();

            // Order follows the calls; 130 and 7 reach the handler as eventCode and subCode.
            Assert.Equal(new[] { "start", "stop", "param", "user 130 7", "pause" }, raised);
        }

        [Fact]
        public void EventProviderAdvisesASinkPerHandlerAndUnadvisesItsOwnCookie()
        {
            RecordingConnectionPoint component = new RecordingConnectionPoint();
            // The runtime creates the provider that the event interface names, for the component.
            Type providerType = typeof(_IRunServiceAxEvents_Event).GetCustomAttribute<ComEventInterfaceAttribute>().EventProvider;
            // The provider is constructed with the component as its only argument.
            _IRunServiceAxEvents_Event events = (_IRunServiceAxEvents_Event)Activator.CreateInstance(providerType, component);

            // Removing a handler that was never added does nothing.
            events.OnServicePause -= () => { };

            int starts = 0;
            string user = null;
            _IRunServiceAxEvents_OnServiceStartEventHandler onStart = () => starts++;
            events.OnServiceStart += onStart;
            events.OnUserEvent += (eventCode, subCode) => user = eventCode + " " + subCode;
            events.OnServiceStop += () => { };
            // One advise per added handler, in the order the handlers were added.
            Assert.Equal(new[] { 101, 102, 103 }, component.Sinks.Keys);

            // Each sink calls only its own handler, so five of six calls find no handler and
            // starts rises just once.
            foreach (_IRunServiceAxEvents sink in component.Sinks.Values)
            {
                sink.OnServiceStart();
                sink.OnUserEvent(130, 7);
            }
            Assert.Equal(1, starts);
            Assert.Equal("130 7", user);

            // Only onStart's cookie, 101, is unadvised.
            events.OnServiceStart -= onStart;
            Assert.Equal(new[] { 102, 103 }, component.Sinks.Keys);

            ((IDisposable)events).Dispose();
            // Disposing the provider unadvised the remaining cookies, 102 and 103.
            Assert.Empty(component.Sinks);
        }
    }
}
