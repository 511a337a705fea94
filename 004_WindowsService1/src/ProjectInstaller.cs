/*
 * Lets install tools such as InstallUtil register the service, because RunInstaller(true) marks
 * this class for them to run.
 */
using System.Configuration.Install;
using System.ServiceProcess;

namespace WindowsService1
{
    [System.ComponentModel.RunInstaller(true)]
    public partial class ProjectInstaller : Installer
    {
        public ProjectInstaller()
        {
            InitializeComponent();
        }

    }
}
