	
	/*
	 * Integer codes that are compared with, or assigned to, properties of the service control:
	 * service states, start types and flags for accepted controls.
	 */
	namespace CSharpExample
	{
		public class RSAConst
		{
			public const int SP_NOPARITY = 0;
			//******************* Service state
			public const int RSA_SERVICE_STOPPED = 1;
			public const int RSA_SERVICE_START_PENDING = 2;
			public const int RSA_SERVICE_STOP_PENDING = 3;
			public const int RSA_SERVICE_RUNNING = 4;
			public const int RSA_SERVICE_CONTINUE_PENDING = 5;
			public const int RSA_SERVICE_PAUSE_PENDING = 6;
			public const int RSA_SERVICE_PAUSED = 7;
			//***** Start type constants
			public const int RSA_SERVICE_AUTO_START = 2;
			public const int RSA_SERVICE_DEMAND_START = 3;
			public const int RSA_SERVICE_DISABLED = 4;
			//********* Accepted constants *************
			public const int RSA_SERVICE_ACCEPT_STOP = 0x1;
			public const int RSA_SERVICE_ACCEPT_PAUSE_CONTINUE = 0x2;
			public const int RSA_SERVICE_ACCEPT_SHUTDOWN = 0x4;
			public const int RSA_SERVICE_ACCEPT_PARAMCHANGE = 0x8;
			public const int RSA_SERVICE_NO_CHANGE = -1;
		}
	}
