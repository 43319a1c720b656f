// Stand-in for the host's plug-in contract (namespace Interfaces): when the host starts a plug-in.
namespace Interfaces
{
    public enum eDeclencheurPlugin
    {
        Post_lancement
    }
}
