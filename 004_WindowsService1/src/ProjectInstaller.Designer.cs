using System.Configuration.Install;
using System.Runtime.CompilerServices;
using System.ServiceProcess;

namespace WindowsService1
{
    public partial class ProjectInstaller : Installer
    {
        private System.ComponentModel.IContainer components;
        private ServiceProcessInstaller _ServiceProcessInstaller1;
        private ServiceInstaller _ServiceInstaller1;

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

        internal virtual ServiceProcessInstaller ServiceProcessInstaller1
        {
            get
            {
                return _ServiceProcessInstaller1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_ServiceProcessInstaller1 != null)
                {
                }

                _ServiceProcessInstaller1 = value;
                if (_ServiceProcessInstaller1 != null)
                {
                }
            }
        }

        internal virtual ServiceInstaller ServiceInstaller1
        {
            get
            {
                return _ServiceInstaller1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_ServiceInstaller1 != null)
                {
                }

                _ServiceInstaller1 = value;
                if (_ServiceInstaller1 != null)
                {
                }
            }
        }

        private void InitializeComponent()
        {
            ServiceProcessInstaller1 = new ServiceProcessInstaller();
            ServiceInstaller1 = new ServiceInstaller();
            // 
            // ServiceProcessInstaller1
            // 
            ServiceProcessInstaller1.Account = ServiceAccount.LocalSystem;
            ServiceProcessInstaller1.Password = null;
            ServiceProcessInstaller1.Username = null;
            // 
            // ServiceInstaller1
            // 
            ServiceInstaller1.ServiceName = "Service1";
            // 
            // ProjectInstaller
            // 
            Installers.AddRange(new Installer[] { ServiceProcessInstaller1, ServiceInstaller1 });
        }
    }
}
