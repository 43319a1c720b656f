// Stand-in for the host's plug-in contract (namespace Interfaces): the kind of plug-in.
namespace Interfaces
{
    public enum eTypePlugin
    {
        DirectPlanning
    }
}
