// Stand-in for the maker's kernel library (VoluSoft.Kernel): writes a separated-values file, one line at a time.
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace VoluSoft.Kernel
{
    public class claCsvStreamWriter
    {
        private readonly StreamWriter _Writer;
        private readonly string _Separateur;
        private readonly List<string> _Valeurs = new List<string>();

        // Un séparateur présent dans une valeur est écrit comme un espace
        public bool ReplaceSeparatorInValues { get; set; }

        // Chaque ligne se termine par un séparateur de plus
        public bool ExtraLineEndSeparator { get; set; }

        public claCsvStreamWriter(string p_Fichier, string p_Separateur, Encoding p_Encoding, bool p_Ajouter)
        {
            _Writer = new StreamWriter(p_Fichier, p_Ajouter, p_Encoding);
            _Separateur = p_Separateur;
        }

        public void AddValue(string p_Valeur)
        {
            string strValeur = p_Valeur ?? string.Empty;
            if (ReplaceSeparatorInValues)
            {
                strValeur = strValeur.Replace(_Separateur, " ");
            }
            _Valeurs.Add(strValeur);
        }

        public void NewLine()
        {
            _Writer.WriteLine(string.Join(_Separateur, _Valeurs) + (ExtraLineEndSeparator ? _Separateur : string.Empty));
            _Valeurs.Clear();
        }

        public void Close()
        {
            _Writer.Close();
        }
    }
}
