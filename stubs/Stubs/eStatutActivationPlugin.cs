// Stand-in for the host's plug-in contract (namespace Interfaces): a plug-in's state.
namespace Interfaces
{
    public enum eStatutActivationPlugin
    {
        statutNonInitialise,
        statutInitialise,
        statutArreteErreur
    }
}
