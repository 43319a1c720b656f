// Stand-in for the maker's WinForms controls (VoluSoft.Controls): what a unit box holds.
namespace VoluSoft.Controls
{
    public enum eUniteBoxDataType
    {
        eNumerique
    }
}
