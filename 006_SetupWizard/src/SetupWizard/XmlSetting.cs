/*
 * Holds one setting's description: its name, default, type, filter, ini section and key, a
 * registry-only flag, a description and a list of options looked up by name. IniDefault and
 * IniValue track the setting's ini value: setting IniDefault sets both, and IniValueChanged
 * reports whether IniValue has since moved away from it.
 */
using System;
using System.Collections.Generic;

namespace SetupWizard
{
    public class XmlSetting 
    {
        private string _name;
        private string _default;
        private string _type;
        private string _filter;
        private string _inisection;
        private string _ininame;
        private string _inivalue;
        private string _inidefault;
        private bool _regonly;
        private string _description;

        /// <summary>
        /// A public list, so options can also be added or removed directly, besides AddOption and
        /// ClearOptions.
        /// </summary>
        public List<XmlOption> OptionArray = new List<XmlOption>();

        /// <summary>
        /// IniValue and IniDefault are not set here and start as null, so IniValueChanged is false
        /// until one of them is assigned.
        /// </summary>
        public XmlSetting(string Name, string Default, string Type, string Filter, string IniSection, string IniName, string RegOnly, string Description)
        {
            _name = Name;
            _default = Default;
            _type = Type;
            _filter = Filter;
            _inisection = IniSection;
            _ininame = IniName;            
            _regonly = StringToBool(RegOnly);
            _description = Description;
        }

        /// <summary>
        /// Null and any text but "true" give false; case is ignored, so "TRUE" gives true while
        /// "yes" or "1" give false.
        /// </summary>
        private Boolean StringToBool(string s)
        {
            if (s == null)
            {
                return false;
            }
            if (s.ToLower() == "true")
            {
                return true;
            }
            return false;
        }


        public void AddOption(XmlOption option)
        {
            OptionArray.Add(option);

        }
        public void ClearOptions()
        {
            OptionArray.Clear();
        }
        /// <summary>
        /// Returns the first option whose name matches exactly, with case, or null when none does;
        /// with duplicate names the one added first wins.
        /// </summary>
        public XmlOption GetOption(string name)
        {
            foreach (XmlOption option in OptionArray)
            {
                if (option.Name == name)
                {
                    return option;
                }
            }
            return null;
        }

        /// <summary>
        /// Compares by ordinal string equality, so "True" against "true" counts as changed, and
        /// null against null does not.
        /// </summary>
        public bool IniValueChanged()
        {
            bool changed = false;

            if (_inivalue != _inidefault)
            {
                changed = true;
            }

            return changed;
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
        public string Default
        {
            get
            {
                return _default;
            }
            set
            {
                _default = value;
            }
        }
        public string Type
        {
            get
            {
                return _type;
            }
            set
            {
                _type = value;
            }
        }
        public string Filter
        {
            get
            {
                return _filter;
            }
            set
            {
                _filter = value;
            }
        }
        public string IniSection
        {
            get
            {
                return _inisection;
            }
            set
            {
                _inisection = value;
            }
        }
        public string IniName
        {
            get
            {
                return _ininame;
            }
            set
            {
                _ininame = value;
            }
        }
        public string IniValue
        {
            get
            {
                return _inivalue;
            }
            set
            {
                _inivalue = value;
            }
        }
        /// <summary>
        /// Setting the default also resets the current value to it, so after this IniValueChanged
        /// is false until IniValue is set to something else.
        /// </summary>
        public string IniDefault
        {
            get
            {
                return _inidefault;
            }
            set
            {
                _inidefault = value;
                _inivalue = value;
            }
        }
        public bool RegOnly
        {
            get
            {
                return _regonly;
            }
            set
            {
                _regonly = value;
            }
        }

        public string Description
        {
            get
            {
                return _description;
            }
            set
            {
                _description = value;
            }
        }
    }
}
