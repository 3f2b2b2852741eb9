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
