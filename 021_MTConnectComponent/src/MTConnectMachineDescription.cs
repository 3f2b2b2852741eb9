/*
 * Plain data holder for a machine's name, address and path strings, with no logic.
 */
using System.Collections.Generic;

namespace MTConnectComponent
{
    public class MTConnectMachineDescription
    {
        public string Name;
        public string Address;
        public List<string> Paths;
    }
}
