using System.Configuration.Install;
using System.ServiceProcess;

namespace WindowsService1
{
    public partial class ProjectInstaller : Installer
    {
        public ProjectInstaller()
        {
            InitializeComponent();
        }

    }
}
