// Stand-in for the maker's WinForms controls (VoluSoft.Controls): whether a unit box takes zero.
namespace VoluSoft.Controls
{
    public enum eTextBoxZero
    {
        eZeroImpossible
    }
}
