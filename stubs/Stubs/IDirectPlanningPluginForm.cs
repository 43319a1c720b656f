// Stand-in for the host's plug-in contract (namespace Interfaces): the configuration form that a plug-in hands to the host.
using System.Windows.Forms;

namespace Interfaces
{
    public interface IDirectPlanningPluginForm
    {
        void Configurer(string Config);
        string Configuration { get; set; }
        DialogResult Afficher();
        void Supprimer();
    }
}
