// Stand-in for the host's plug-in contract (namespace Interfaces): the members that the host calls on a plug-in.
using System.Collections.Generic;
using System.Windows.Forms;

namespace Interfaces
{
    public interface IDirectPlanningPlugin
    {
        string get_Description();
        string get_GUID();
        string get_Libelle();
        sbyte get_TypePlugin();
        sbyte get_Declencheur();
        string get_Message();
        string get_Version();
        int get_Delai_Execution_Maximum();
        IDirectPlanningPluginForm Creer_Formulaire_ConfigForm(ref Form Formulaire_Parent);
        void Initialiser(string p_config);
        void Demarrer_Traitement(List<Tache> ListeTaches);
        void Arreter_Traitement(bool Immediat);
    }
}
