// Stand-in for the maker's recognizer library Galtarix.Recognizer (not in this tree): its registry section and the
// contract of a page-recogniser profile control.
using Galtarix.Memphis.FR;
using Galtarix.Memphis.Forms;

namespace Galtarix.Recognizer
{
    /// <summary>
    /// The settings control of a page recognizer's profile (one per OCR engine, e.g. the
    /// FineReader page profile control).
    /// </summary>
    public interface IPageRecogProfileControl
    {
        event ModifiedEventHandler Modified;
        void Init(ref IMpsPageRecogProfile Profile, MpsRecogProfiles Profiles, string productName);
        void Deinit();
        void SaveChanges();
        int GetContextID();
    }

    public delegate void ModifiedEventHandler();
}
