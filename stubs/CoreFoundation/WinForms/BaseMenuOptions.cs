// Stand-in for the suite's menu option base (LORVAVEX.MINETRA.WinForms): a module maps its option
// keys (OptionKeys, with the command line's ParameterList) to screens or actions in PerformOption;
// screens open as MDI children of ParentForm when it is set.
using System.Collections.Generic;
using System.Windows.Forms;

namespace LORVAVEX.MINETRA.WinForms
{
    public class BaseMenuOptions
    {
        protected List<string> m_ParameterList = new List<string>();

        public BaseMenuOptions(string OptionKeys)
        {
            this.OptionKeys = OptionKeys;
        }

        public string OptionKeys { get; set; }

        public List<string> ParameterList
        {
            get { return m_ParameterList; }
            set { m_ParameterList = value; }
        }

        public Form ParentForm { get; set; }

        public virtual void PerformOption()
        {
        }
    }
}
