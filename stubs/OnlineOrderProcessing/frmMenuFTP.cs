// Stand-in for OnlineOrderProcessing.frmMenuFTP of the POS link library (another product's).
// EvdeRix only declares a field of this type and never creates or shows it.
using System.Windows.Forms;

namespace OnlineOrderProcessing
{
    public class frmMenuFTP : Form
    {
    }
}
