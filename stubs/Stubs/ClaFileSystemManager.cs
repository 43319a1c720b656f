// Stand-in for the maker's kernel library (VoluSoft.Kernel): network paths. No Windows shares here, so an
// absolute path /server/share/rest reads as the UNC path //server/share/rest, which Linux opens as the same folder.
using System;

namespace VoluSoft.Kernel
{
    public class ClaFileSystemManager
    {
        public bool TryConvertToUNC(string p_Chemin, ref string p_UNC)
        {
            if (p_Chemin.StartsWith(@"\\") || p_Chemin.StartsWith("//"))
            {
                p_UNC = p_Chemin;
                return true;
            }
            if (p_Chemin.StartsWith("/") && p_Chemin.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries).Length >= 2)
            {
                p_UNC = "/" + p_Chemin;
                return true;
            }
            return false;
        }
    }
}
