/*
 * Holds a name and its value as a pair; both are given at construction and can be changed later
 * through the properties.
 */
namespace SetupWizard
{
    public class XmlDefault
    {
        private string _name;
        private string _value;
        public XmlDefault(string Name, string Value)
        {
            _name = Name;
            _value = Value;
        }
        public string Name
        {
            get
            {
                return _name;
            }
            set
            {
                _name = value;
            }
        }
        public string Value
        {
            get
            {
                return _value;
            }
            set
            {
                _value = value;
            }
        }
    }
}
