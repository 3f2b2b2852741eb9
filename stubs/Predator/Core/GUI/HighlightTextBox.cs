// Stand-in for the monitoring host's GUI library (the host is not part of this repository).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Predator.GUI
{
    /// <summary>
    /// A text box for message templates: its text shows in AutoHighlightColor while it holds one of
    /// HighlightTexts or a match of HighlightRegexs. Every text change raises PropertyChanged.
    /// </summary>
    public class HighlightTextBox : TextBox, INotifyPropertyChanged
    {
        public HighlightTextBox()
        {
            HighlightTexts = new List<string>();
            HighlightRegexs = new List<string>();
            AutoHighlightColor = Color.Blue;
        }

        public Color AutoHighlightColor { get; set; }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public List<string> HighlightTexts { get; private set; }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public List<string> HighlightRegexs { get; private set; }

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>Kept for designers that size the host's box (a UserControl there); a text box ignores it.</summary>
        public AutoSizeMode AutoSizeMode { get; set; }

        private UserControl m_AsUserControl;

        /// <summary>
        /// The host's box is a UserControl and 020 reaches its TextChanged through that type: the UserControl
        /// returned here takes the box's text on every change, so its TextChanged follows the box's.
        /// </summary>
        public static explicit operator UserControl(HighlightTextBox box)
        {
            if (box.m_AsUserControl == null)
            {
                box.m_AsUserControl = new UserControl();
                box.TextChanged += (sender, e) => box.m_AsUserControl.Text = box.Text;
            }
            return box.m_AsUserControl;
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            string text = Text ?? string.Empty;
            bool highlighted = HighlightTexts.Any(t => !string.IsNullOrEmpty(t) && text.Contains(t))
                || HighlightRegexs.Any(r => !string.IsNullOrEmpty(r) && Regex.IsMatch(text, r));
            ForeColor = highlighted ? AutoHighlightColor : SystemColors.WindowText;
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs("Text"));
        }
    }
}
