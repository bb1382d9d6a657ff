// Stand-in for the system's service manager, which these machines don't have. Each installed service
// is a folder in one folder: the one that the environment variable RUNSERVICE_SERVICES names, or else
// RunServiceServices in the temporary folder. A service's folder holds a file for each of its settings,
// its state, the process that runs it and the control request that waits for that process, so that the
// program that installs and starts a service and the program started as that service see the same
// state. A service whose process has ended reads as stopped. Passwords are not kept, and a service
// runs as the user who starts it. Compiled into AxInterop.RunServiceLib only off Windows.
using System;
using System.Diagnostics;
using System.IO;

namespace Stubs
{
	internal static class ServiceManager
	{
		// Service states, numbered as the examples' RSAConst numbers them.
		public const int Stopped = 1, StartPending = 2, StopPending = 3, Running = 4, PausePending = 6, Paused = 7;

		private static string Folder(string name)
		{
			string services = Environment.GetEnvironmentVariable("RUNSERVICE_SERVICES");
			if (string.IsNullOrEmpty(services))
				services = Path.Combine(Path.GetTempPath(), "RunServiceServices");
			return Path.Combine(services, name);
		}

		public static bool Exists(string name)
		{
			return name != "" && Directory.Exists(Folder(name));
		}

		public static bool Create(string name)
		{
			if (name == "" || Exists(name))
				return false;
			Directory.CreateDirectory(Folder(name));
			Write(name, "State", Stopped);
			return true;
		}

		public static bool Delete(string name)
		{
			if (GetState(name) != Stopped)
				return false;
			Directory.Delete(Folder(name), true);
			return true;
		}

		public static string Read(string name, string setting)
		{
			string file = Path.Combine(Folder(name), setting);
			return File.Exists(file) ? File.ReadAllText(file) : "";
		}

		public static int ReadInt(string name, string setting)
		{
			int value;
			int.TryParse(Read(name, setting), out value);
			return value;
		}

		/// <summary>
		/// Writes a new file and moves it into place, so that another process never reads half of it.
		/// </summary>
		public static void Write(string name, string setting, object value)
		{
			string file = Path.Combine(Folder(name), setting);
			File.WriteAllText(file + ".new", value.ToString());
			if (File.Exists(file))
				File.Replace(file + ".new", file, null);
			else
				File.Move(file + ".new", file);
		}

		/// <summary>
		/// 0 for a service that isn't installed.
		/// </summary>
		public static int GetState(string name)
		{
			if (!Exists(name))
				return 0;
			int state = ReadInt(name, "State");
			int process = ReadInt(name, "ProcessId");
			return state != Stopped && process != 0 && !Alive(process) ? Stopped : state;
		}

		private static bool Alive(int process)
		{
			try
			{
				return !Process.GetProcessById(process).HasExited;
			}
			catch (ArgumentException)
			{
				return false;
			}
		}

		/// <summary>
		/// Marks a stopped service start-pending and launches its binary, which reports running itself.
		/// </summary>
		public static bool Start(string name)
		{
			if (GetState(name) != Stopped)
				return false;
			Write(name, "Request", "");
			Write(name, "ProcessId", 0);
			Write(name, "State", StartPending);
			string binary = Read(name, "BinaryPathName");
			if (binary != "")
				Write(name, "ProcessId", Process.Start(binary).Id);
			return true;
		}

		/// <summary>
		/// Leaves a request ("Stop" or "Pause") for a running or paused service's process.
		/// </summary>
		public static bool Request(string name, string request, int pendingState)
		{
			int state = GetState(name);
			if (state != Running && state != Paused)
				return false;
			Write(name, "Request", request);
			Write(name, "State", pendingState);
			return true;
		}

		public static string TakeRequest(string name)
		{
			string request = Read(name, "Request");
			if (request != "")
				Write(name, "Request", "");
			return request;
		}

		/// <summary>
		/// Called by the service's own process.
		/// </summary>
		public static void Report(string name, int state)
		{
			Write(name, "ProcessId", Process.GetCurrentProcess().Id);
			Write(name, "State", state);
		}
	}
}
