/*
 * A modal dialog for trying a regular expression and its output template on sample text. Four
 * labelled text boxes sit in a two-column table, and a text change in any of them recomputes the
 * result through RegexTemplateMessage.ProcessOutput. An ArgumentException from that call is shown
 * in the result box instead. Pattern, Template and Sample read and write the boxes directly, so
 * callers set them before ShowCenteredToForm and read them back after OK.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Predator.Strings;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>
    /// A dialog to try a regular expression and its output template on a sample line: the result shows what the
    /// template gives for the sample. OK keeps the edited pattern, template and sample.
    /// </summary>
    public class RegexTestForm : Form
    {
        private readonly TextBox m_Pattern = new TextBox { Dock = DockStyle.Fill };
        private readonly TextBox m_Template = new TextBox { Dock = DockStyle.Fill };
        /// <summary>
        /// Multiline boxes 60 pixels high for sample lines; the result box below is read-only.
        /// </summary>
        private readonly TextBox m_Sample = new TextBox { Dock = DockStyle.Fill, Multiline = true, Height = 60 };
        private readonly TextBox m_Result = new TextBox { Dock = DockStyle.Fill, ReadOnly = true, Multiline = true, Height = 60 };

        public RegexTestForm()
        {
            Text = "Regex test";
            ClientSize = new Size(500, 260);
            var table = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2 };
            // The labels column is 80 pixels wide; the editors column takes the rest.
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 80F));
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
            // With right-to-left flow the first control added, cancel, sits rightmost, with OK to
            // its left.
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Fill, FlowDirection = FlowDirection.RightToLeft };
            buttons.Controls.AddRange(new Control[] { cancel, ok });
            // With ColumnCount 2, each label and its box fill one table row, left cell then right
            // cell.
            foreach (var row in new[] { Tuple.Create("Pattern", m_Pattern), Tuple.Create("Template", m_Template), Tuple.Create("Sample", m_Sample), Tuple.Create("Result", m_Result) })
            {
                table.Controls.Add(new Label { Text = row.Item1, AutoSize = true });
                table.Controls.Add(row.Item2);
                // Any edit refreshes the result at once, so setting a property from code also
                // recomputes it.
                row.Item2.TextChanged += (s, e) => UpdateResult();
            }
            table.Controls.Add(buttons);
            // The button panel fills the last row across both columns.
            table.SetColumnSpan(buttons, 2);
            Controls.Add(table);
            // Enter presses OK and Esc presses Cancel; each button's DialogResult closes the modal
            // dialog with that value.
            AcceptButton = ok;
            CancelButton = cancel;
        }

        public string Pattern { get { return m_Pattern.Text; } set { m_Pattern.Text = value; } }
        public string Template { get { return m_Template.Text; } set { m_Template.Text = value; } }
        public string Sample { get { return m_Sample.Text; } set { m_Sample.Text = value; } }

        public DialogResult ShowCenteredToForm(Form parent)
        {
            // CenterParent centres the dialog on the owner given to ShowDialog.
            StartPosition = FormStartPosition.CenterParent;
            return ShowDialog(parent);
        }

        private void UpdateResult()
        {
            try
            {
                // Reads the current text of all three inputs, so the boxes can be filled in any
                // order.
                m_Result.Text = RegexTemplateMessage.ProcessOutput(Sample, Pattern, Template);
            }
            catch (ArgumentException ex)
            {
                // Regex throws ArgumentException for a bad pattern, so its message is shown in
                // place of a result; other exceptions leave the handler.
                m_Result.Text = ex.Message;
            }
        }
    }
}
