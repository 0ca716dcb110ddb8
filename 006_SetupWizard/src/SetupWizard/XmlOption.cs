using System.Collections.Generic;

namespace SetupWizard
{
    /// <summary>
    /// One choice of a setting: the text shown (Name), the value stored (IniName), a link or download
    /// URL, the page a question jumps to, and the defaults it applies to the page's comboboxes.
    /// </summary>
    public class XmlOption
    {
        public string Name { get; set; }
        public string IniName { get; set; }
        public string Url { get; set; }
        public string Jump { get; set; }
        public string Description { get; set; }
        public XmlSetting Setting { get; set; }
        public List<XmlDefault> DefaultArray = new List<XmlDefault>();

        public XmlOption(string Name, string IniName, string Url, string Jump, string Description)
        {
            this.Name = Name;
            this.IniName = IniName;
            this.Url = Url;
            this.Jump = Jump;
            this.Description = Description;
        }
    }
}
