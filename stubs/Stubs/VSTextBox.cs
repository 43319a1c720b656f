// Stand-in for the maker's WinForms controls (VoluSoft.Controls): a label, a text box and a button on each side of it.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace VoluSoft.Controls
{
    public class VSTextBox : UserControl
    {
        protected readonly Label _Label = new Label();
        protected readonly TextBox _Box = new TextBox();
        private readonly Button _LButton = new Button();
        private readonly Button _RButton = new Button();
        private int _BoxLeft;
        private int _BoxWidth = 100;
        private bool _LbtnVisible;
        private bool _RbtnVisible;

        public event EventHandler LeftButtonClick;
        public event EventHandler RightButtonClick;

        public VSTextBox()
        {
            _LButton.Visible = false;
            _RButton.Visible = false;
            _LButton.Click += (sender, e) => LeftButtonClick?.Invoke(this, e);
            _RButton.Click += (sender, e) => RightButtonClick?.Invoke(this, e);
            Controls.AddRange(new Control[] { _Label, _Box, _LButton, _RButton });
        }

        public bool Autoscaling { get; set; }
        public int MinValue { get; set; }
        public bool ShowTooltipOnText { get; set; }
        public string ToolTipLButton { get; set; }
        public string ToolTipRButton { get; set; }
        public string ToolTipRButton2 { get; set; }

        public string BoxText
        {
            get { return _Box.Text; }
            set { _Box.Text = value; }
        }
        public string LabelText
        {
            get { return _Label.Text; }
            set { _Label.Text = value; }
        }
        public Font LabelFont
        {
            get { return _Label.Font; }
            set { _Label.Font = value; }
        }
        public bool LabelUnderLine
        {
            get { return _Label.Font.Underline; }
            set { _Label.Font = new Font(_Label.Font, value ? FontStyle.Underline : FontStyle.Regular); }
        }
        public Image LbtnImage
        {
            get { return _LButton.Image; }
            set { _LButton.Image = value; }
        }
        public Image RbtnImage
        {
            get { return _RButton.Image; }
            set { _RButton.Image = value; }
        }
        public bool LbtnVisible
        {
            get { return _LbtnVisible; }
            set { _LbtnVisible = _LButton.Visible = value; PerformLayout(); }
        }
        public bool RbtnVisible
        {
            get { return _RbtnVisible; }
            set { _RbtnVisible = _RButton.Visible = value; PerformLayout(); }
        }
        public int BoxLeft
        {
            get { return _BoxLeft; }
            set { _BoxLeft = value; PerformLayout(); }
        }
        public int BoxWidth
        {
            get { return _BoxWidth; }
            set { _BoxWidth = value; PerformLayout(); }
        }

        // Libellé, bouton gauche, zone de saisie, bouton droit, de gauche à droite
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            int h = Height;
            int intBouton_Gauche = _LbtnVisible ? h : 0;
            int intBouton_Droit = _RbtnVisible ? h : 0;
            _Label.SetBounds(0, 0, Math.Max(0, _BoxLeft - intBouton_Gauche), h);
            _LButton.SetBounds(_BoxLeft - intBouton_Gauche, 0, h, h);
            _Box.SetBounds(_BoxLeft, 0, _BoxWidth - intBouton_Droit, h);
            _RButton.SetBounds(_BoxLeft + _BoxWidth - intBouton_Droit, 0, h, h);
        }
    }
}
