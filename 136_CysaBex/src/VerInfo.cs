/*
 * Wraps a ListView reference supplied at construction in a public field.
 */
using System.Windows.Forms;



class VerInfo
{
    public System.Windows.Forms.ListView refList;
    public VerInfo(ListView @ref)
    {
        this.refList = @ref;
    }
}
