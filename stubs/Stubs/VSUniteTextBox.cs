// Stand-in for the maker's WinForms controls (VoluSoft.Controls): a label, a number box and its unit.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace VoluSoft.Controls
{
    public class VSUniteTextBox : VSTextBox
    {
        private readonly Label _Unite = new Label();
        private StringAlignment _LabelAlignment;

        public VSUniteTextBox()
        {
            _Unite.TextAlign = ContentAlignment.MiddleLeft;
            Controls.Add(_Unite);
        }

        public eUniteBoxDataType BoxDataType { get; set; }
        public eTextBoxZero ZeroValue { get; set; }
        public int MaxValue { get; set; } = int.MaxValue;

        public string LabelUnite
        {
            get { return _Unite.Text; }
            set { _Unite.Text = value; }
        }
        public HorizontalAlignment TextAlign
        {
            get { return _Box.TextAlign; }
            set { _Box.TextAlign = value; }
        }
        public StringAlignment LabelAlignment
        {
            get { return _LabelAlignment; }
            set
            {
                _LabelAlignment = value;
                _Label.TextAlign = value == StringAlignment.Far ? ContentAlignment.MiddleRight : value == StringAlignment.Center ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft;
            }
        }
        public long Valeur
        {
            get { return GetIntegerValue(); }
            set { SetValue(value); }
        }

        public void SetValue(long p_Valeur)
        {
            BoxText = p_Valeur.ToString();
        }

        // Valeur saisie, ramenée entre MinValue et MaxValue ; 0 si la saisie n'est pas un nombre
        public int GetIntegerValue()
        {
            int intValeur;
            int.TryParse(BoxText, out intValeur);
            return Math.Max(MinValue, Math.Min(MaxValue, intValeur));
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            _Unite.SetBounds(BoxLeft + BoxWidth + 4, 0, Math.Max(0, Width - BoxLeft - BoxWidth - 4), Height);
        }
    }
}
