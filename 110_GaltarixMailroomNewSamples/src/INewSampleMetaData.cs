 /*
  * Declares a read-write contract for a sample's metadata: two string values for the NT user and
  * station, three OL flags and a free-text OL comment, with no behaviour attached.
  */
 namespace Galtarix.Mailroom.NewSamples
{
    #region INewSampleMetaData
    public interface INewSampleMetaData
    {
        string NTUser
        { get; 
          set; }
        
        string NTStation
        { get; 
          set; }

        bool OLSpecific
        { get; 
          set; }

        bool OLExtraction
        { get; 
          set; }

        bool OLClassification
        { get; 
          set; }

        string OLComment
        { get; 
          set; }
    }
    #endregion
}
