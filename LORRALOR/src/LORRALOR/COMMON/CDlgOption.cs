/*
 * Option dialog whose OK and Cancel buttons set its DialogResult, also bound to Enter and Esc.
 */
using System.Windows.Forms;

namespace LORRALOR.COMMON
{
    public partial class CDlgOption : Form
    {
        public CDlgOption()
        {
            // Creates the buttons and tooltip before anything uses them.
            InitializeComponent();
        }
    }
}
