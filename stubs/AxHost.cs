// Stand-in for System.Windows.Forms.AxHost. Mono's Windows Forms can't host an ActiveX control off
// Windows, and there is no COM to create one. This file is compiled into AxInterop.RunServiceLib only
// off Windows, where it takes the framework's AxHost's place for AxRunServiceAx (the compiler's warning
// CS0436 says so). It holds only the members that AxRunServiceAx uses: it creates the class of this
// assembly whose Guid is the wrapper's clsid (the component's stand-in), hands it over through GetOcx
// and AttachInterfaces and connects the wrapper's sink at once, so that the component is there before
// EndInit, and disconnects the sink when the control is disposed.
using System.ComponentModel;
using System.Runtime.InteropServices;

#pragma warning disable 618

namespace System.Windows.Forms
{
	public abstract class AxHost : Control, ISupportInitialize
	{
		private readonly object ocx;

		protected AxHost(string clsid)
		{
			Guid guid = new Guid(clsid);
			foreach (Type type in typeof(AxHost).Assembly.GetTypes())
				if (type.IsClass && !type.IsImport && type.GUID == guid)
					ocx = Activator.CreateInstance(type);
			AttachInterfaces();
			CreateSink();
		}

		public object GetOcx()
		{
			return ocx;
		}

		protected virtual void AttachInterfaces()
		{
		}

		protected virtual void CreateSink()
		{
		}

		protected virtual void DetachSink()
		{
		}

		public void BeginInit()
		{
		}

		public void EndInit()
		{
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				DetachSink();
			base.Dispose(disposing);
		}

		/// <summary>
		/// Advises a sink on the source's connection point for the event interface, until Disconnect.
		/// </summary>
		public class ConnectionPointCookie
		{
			private readonly UCOMIConnectionPoint connectionPoint;
			private readonly int cookie;

			public ConnectionPointCookie(object source, object sink, Type eventInterface)
			{
				Guid iid = eventInterface.GUID;
				((UCOMIConnectionPointContainer)source).FindConnectionPoint(ref iid, out connectionPoint);
				connectionPoint.Advise(sink, out cookie);
			}

			public void Disconnect()
			{
				connectionPoint.Unadvise(cookie);
			}
		}
	}
}
