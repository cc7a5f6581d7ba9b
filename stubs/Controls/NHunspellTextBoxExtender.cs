// Stand-in for NHunspellExtender.NHunspellTextBoxExtender (spell-check extender for text boxes, which needs
// NHunspell and native Hunspell): a plain component that keeps its settings and the enabled controls, and checks no spelling.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace NHunspellExtender
{
    public class NHunspellTextBoxExtender : Component, ISupportInitialize
    {
        public enum SuggestionNumbers { One = 1, Two, Three, Four, Five, Six, Seven, Eight, Nine, Ten }

        private readonly HashSet<Control> enabled = new HashSet<Control>();

        public bool MaintainUserChoice { get; set; }
        public bool SpellAsYouType { get; set; }
        public Shortcut ShortcutKey { get; set; }
        public SuggestionNumbers NumberofSuggestions { get; set; } = SuggestionNumbers.Five;

        public void SetSpellCheckEnabled(Control control, bool value)
        {
            if (value) enabled.Add(control); else enabled.Remove(control);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
