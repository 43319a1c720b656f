// Stand-in for the maker's kernel library (VoluSoft.Kernel): an object to and from its XML, through XmlSerializer.
using System.IO;
using System.Xml.Serialization;

namespace VoluSoft.Kernel
{
    public class claXmlStream
    {
        public string Serialiser(object p_Objet)
        {
            using (StringWriter oWriter = new StringWriter())
            {
                new XmlSerializer(p_Objet.GetType()).Serialize(oWriter, p_Objet);
                return oWriter.ToString();
            }
        }

        // Remplace l'objet par celui lu dans le XML, du même type
        public void Deserialiser(string p_Xml, ref object p_Objet)
        {
            using (StringReader oReader = new StringReader(p_Xml))
            {
                p_Objet = new XmlSerializer(p_Objet.GetType()).Deserialize(oReader);
            }
        }
    }
}
