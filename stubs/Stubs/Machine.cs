// Stand-in for the host's plug-in contract (namespace Interfaces): the machine a task is planned on.
namespace Interfaces
{
    public class Machine
    {
        public string Code { get; set; }
    }
}
