/*
 * Runs as a Windows service that records a start entry and a stop entry in the custom event log
 * "NewLog1" under the source "VBSource1". The constructor builds the EventLog through
 * InitializeComponent and then registers the source with that log if it is not already there. Main
 * hands the instance to the service control manager, which calls OnStart and OnStop.
 */
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.ServiceProcess;

namespace WindowsService1
{
    public partial class Service1 : ServiceBase
    {
        private System.ComponentModel.IContainer components;
        private EventLog _EventLog1;

        public Service1()
        {
            InitializeComponent();

            // A source must be registered to a log before WriteEntry can use it, so creating it
            // once ties "VBSource1" to "NewLog1" on this machine.
            if (!EventLog.SourceExists("VBSource1"))
                EventLog.CreateEventSource("VBSource1", "NewLog1");
            EventLog1.Source = "VBSource1";
        }
        
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        
        public static void Main()
        {
            ServiceBase[] ServicesToRun = new ServiceBase[] 
                { new Service1() };

            // ServiceBase.Run blocks until the service stops and dispatches control requests to
            // the instance meanwhile.
            ServiceBase.Run(ServicesToRun);


        }

        internal virtual EventLog EventLog1
        {
            get
            {
                return _EventLog1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_EventLog1 != null)
                {
                }

                _EventLog1 = value;
                if (_EventLog1 != null)
                {
                }
            }
        }

        private void InitializeComponent()
        {
            EventLog1 = new EventLog();
            ((System.ComponentModel.ISupportInitialize)EventLog1).BeginInit();
            EventLog1.Log = "NewLog1";
            EventLog1.Source = "VBSource1";
            ServiceName = "Service1";
            ((System.ComponentModel.ISupportInitialize)EventLog1).EndInit();
        }

        protected override void OnStart(string[] args)
        {
            EventLog1.WriteEntry("Starting WindowsService1.");
        }

        protected override void OnStop()
        {
            EventLog1.WriteEntry("Stopping WindowsService1.");
        }

    }
}
