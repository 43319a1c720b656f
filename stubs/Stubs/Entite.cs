// Stand-in for the host's plug-in contract (namespace Interfaces): an entity attached to a task, with its configurable zone.
namespace Interfaces
{
    public class Entite
    {
        public object Zone_Configurable_1 { get; set; }
    }
}
