// Stand-in for the component itself, the ActiveX control whose types RunServiceLib holds, which can't
// be had here. The stand-in AxHost (AxHost.cs) creates it for the control's clsid. It installs, starts
// and stops services through the stand-in service manager (ServiceManager.cs), runs the service loop in
// the program that the manager launched, and raises _IRunServiceAxEvents on every advised sink on the
// thread that created it, as a control does. Compiled into AxInterop.RunServiceLib only off Windows.
using System;
using System.Collections;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using RunServiceLib;

#pragma warning disable 618

namespace Stubs
{
	[Guid("A6B78A5C-2A64-4E8F-9174-863EB2547ADA")]
	internal sealed class RunServiceAxComponent : IRunServiceAx, UCOMIConnectionPointContainer, UCOMIConnectionPoint
	{
		private readonly Hashtable sinks = new Hashtable();
		private int lastCookie;
		// A window of the creating thread: events raised on a service thread reach that thread through it.
		private readonly Control window = new Control();
		private string serviceName = "";
		// Whether this component holds its service, as a service handle would: it named the service
		// while it was installed, or installed it, and hasn't deleted it since.
		private bool opened;

		public RunServiceAxComponent()
		{
			window.CreateControl();
		}

		/// <summary>
		/// Naming an installed service opens it and loads its settings.
		/// </summary>
		public string ServiceName
		{
			get { return serviceName; }
			set
			{
				serviceName = value;
				opened = ServiceManager.Exists(value);
				if (opened)
					Load();
			}
		}

		public string DisplayName { get; set; } = "";
		public string Description { get; set; } = "";
		public string LoadOrderGroup { get; set; } = "";
		public string Dependencies { get; set; } = "";
		public string ServiceStartName { get; set; } = "";
		public string Password { get; set; } = "";
		public int StartType { get; set; }
		public int AcceptedCommands { get; set; }
		public int ErrorControl { get; set; }
		public int ServiceCode { get; set; }
		public bool InteractWithDesktop { get; set; }

		public bool IsCreate
		{
			get { return opened && ServiceManager.Exists(serviceName); }
		}

		public int CurrentState
		{
			get { return ServiceManager.GetState(serviceName); }
		}

		private void Load()
		{
			DisplayName = ServiceManager.Read(serviceName, "DisplayName");
			Description = ServiceManager.Read(serviceName, "Description");
			LoadOrderGroup = ServiceManager.Read(serviceName, "LoadOrderGroup");
			Dependencies = ServiceManager.Read(serviceName, "Dependencies");
			ServiceStartName = ServiceManager.Read(serviceName, "ServiceStartName");
			InteractWithDesktop = ServiceManager.Read(serviceName, "InteractWithDesktop") == bool.TrueString;
			StartType = ServiceManager.ReadInt(serviceName, "StartType");
			ErrorControl = ServiceManager.ReadInt(serviceName, "ErrorControl");
		}

		public void AcceptControls(int Flags, bool Accept)
		{
			AcceptedCommands = Accept ? AcceptedCommands | Flags : AcceptedCommands & ~Flags;
		}

		/// <summary>
		/// Installs the service with these settings and the running program as its binary.
		/// </summary>
		public bool CreateService()
		{
			if (!ServiceManager.Create(serviceName))
				return false;
			opened = true;
			ServiceManager.Write(serviceName, "ErrorControl", ErrorControl);
			Assembly program = Assembly.GetEntryAssembly();
			return ChangeServiceConfig(DisplayName, Description, program == null ? "" : program.Location, LoadOrderGroup, Dependencies, ServiceStartName, Password, InteractWithDesktop, StartType);
		}

		public bool ChangeServiceConfig(string DisplayName, string Description, string BinaryPathName, string LoadOrderGroup, string Dependencies, string ServiceStartName, string Password, bool InteractWithDesktop, int StartType)
		{
			if (!IsCreate)
				return false;
			ServiceManager.Write(serviceName, "DisplayName", DisplayName);
			ServiceManager.Write(serviceName, "Description", Description);
			ServiceManager.Write(serviceName, "BinaryPathName", BinaryPathName);
			ServiceManager.Write(serviceName, "LoadOrderGroup", LoadOrderGroup);
			ServiceManager.Write(serviceName, "Dependencies", Dependencies);
			ServiceManager.Write(serviceName, "ServiceStartName", ServiceStartName);
			ServiceManager.Write(serviceName, "InteractWithDesktop", InteractWithDesktop);
			ServiceManager.Write(serviceName, "StartType", StartType);
			Load();
			return true;
		}

		public bool StartService()
		{
			return ServiceManager.Start(serviceName);
		}

		public bool StopService()
		{
			return ServiceManager.Request(serviceName, "Stop", ServiceManager.StopPending);
		}

		public bool PauseService()
		{
			return ServiceManager.Request(serviceName, "Pause", ServiceManager.PausePending);
		}

		public bool DeleteService()
		{
			if (!ServiceManager.Delete(serviceName))
				return false;
			opened = false;
			return true;
		}

		/// <summary>
		/// The service loop, on the calling thread: it runs until the service is asked to stop.
		/// </summary>
		public bool Service()
		{
			ServiceManager.Report(serviceName, ServiceManager.Running);
			Raise(delegate(_IRunServiceAxEvents sink) { sink.OnServiceStart(); });
			for (;;)
			{
				string request = ServiceManager.TakeRequest(serviceName);
				if (request == "Stop")
				{
					Raise(delegate(_IRunServiceAxEvents sink) { sink.OnServiceStop(); });
					ServiceManager.Report(serviceName, ServiceManager.Stopped);
					return true;
				}
				if (request == "Pause")
				{
					Raise(delegate(_IRunServiceAxEvents sink) { sink.OnServicePause(); });
					ServiceManager.Report(serviceName, ServiceManager.Paused);
				}
				Thread.Sleep(100);
			}
		}

		public void NewThreadService()
		{
			Thread thread = new Thread(delegate() { Service(); });
			thread.IsBackground = true;
			thread.Start();
		}

		private void Raise(Action<_IRunServiceAxEvents> callback)
		{
			if (window.InvokeRequired)
				window.BeginInvoke(new MethodInvoker(delegate { Raise(callback); }));
			else
				foreach (_IRunServiceAxEvents sink in new ArrayList(sinks.Values))
					callback(sink);
		}

		public void FindConnectionPoint(ref Guid riid, out UCOMIConnectionPoint ppCP)
		{
			ppCP = riid == typeof(_IRunServiceAxEvents).GUID ? this : null;
		}

		public void Advise(object pUnkSink, out int pdwCookie)
		{
			pdwCookie = ++lastCookie;
			sinks[pdwCookie] = (_IRunServiceAxEvents)pUnkSink;
		}

		public void Unadvise(int dwCookie)
		{
			sinks.Remove(dwCookie);
		}

		public void EnumConnectionPoints(out UCOMIEnumConnectionPoints ppEnum)
		{
			throw new NotImplementedException();
		}

		public void GetConnectionInterface(out Guid pIID)
		{
			throw new NotImplementedException();
		}

		public void GetConnectionPointContainer(out UCOMIConnectionPointContainer ppCPC)
		{
			throw new NotImplementedException();
		}

		public void EnumConnections(out UCOMIEnumConnections ppEnum)
		{
			throw new NotImplementedException();
		}
	}
}
