// Stand-in for the maker's kernel library (VoluSoft.Kernel): file helpers.
using System.IO;

namespace VoluSoft.Kernel
{
    public static class FileTools
    {
        // Crée puis supprime le fichier : vrai si les deux ont réussi
        public static bool CanWrite(string p_Fichier)
        {
            try
            {
                File.WriteAllText(p_Fichier, string.Empty);
                File.Delete(p_Fichier);
                return true;
            }
            catch
            {
                return false;
            }
        }
    }
}
