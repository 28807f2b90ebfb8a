/*
 * Represents one page of a mailroom batch that also mirrors its rejection state into the owning
 * document's extended values. Reject and Unreject first change the page through the base class,
 * then set or delete two values whose keys end in the page index. Dispose drops the references to
 * the batch and the document before handing off to the base class.
 */
using System;

using Galtarix.Cascade.Image;
using Galtarix.Cascade.Image.Constants;
using Galtarix.Cascade.PDFDocument;
using Galtarix.Cascade.XDoc;

using Galtarix.Capture.BatchData;
using Galtarix.Capture.Common.Logger;
using DBLiteOpt;

using Galtarix.Capture.Mailroom.Common.Logger;

namespace Galtarix.Capture.Mailroom.BatchData
{
   public partial class MailroomPage : ACPage
   {
      #region Constructors

      /// <summary>
      /// Constructor.
      /// </summary>
      public MailroomPage(ACDataElement oPage, int PageIndex, MailroomBatch oValBatch, MailroomDocument oMailDoc)
         :
      base(oPage, PageIndex, oValBatch)
      {       
         _disposed = false;
         m_bCSSLoaded = false;
         m_oValBatch = oValBatch;      
         // The owning document may be null; Reject and Unreject then touch only the base page.
         m_oMailDoc = oMailDoc;
      }

      #endregion



      #region Public Properties




      #endregion

      #region Public Methods

      public void Dispose()
      {
         Dispose(true);
         GC.SuppressFinalize(this);
      }

      /// <summary>
      /// The disposing flag is not read; the guard only keeps the clearing of references to the
      /// first call.
      /// </summary>
      private void Dispose(bool disposing)
      {
         if(!_disposed)
         {
            m_oValBatch = null;
            m_oMailDoc = null;
            _disposed = true;
         }

         // Runs outside the guard, so the base cleanup happens on every call.
         base.Dispose();
      }

      /// <summary>
      /// Reject the page and its containing document.
      /// </summary>
      /// <param name="sNote">Optional message to append to the batch event log.  
      /// The message is also associated with the event that is generated in the database.</param>
      public void  Reject(System.String sNote = "")
      {
         base.Reject(sNote);
         if (m_oMailDoc != null && m_oMailDoc.XDocInfo != null)
         {
            // Keys are suffixed with the page index, so page 3 writes "AC_REJECTED_PAGE3" and
            // "AC_REJECTED_PAGE_NOTE3". An empty note is still stored.
            m_oMailDoc.XDocInfo.XValues.Set("AC_REJECTED_PAGE" + PageIndex, "1");
            CscXValue oValRejPageBool = m_oMailDoc.XDocInfo.XValues.get_ItemByName("AC_REJECTED_PAGE" + PageIndex);
            m_oMailDoc.XDocInfo.XValues.Set("AC_REJECTED_PAGE_NOTE" + PageIndex, sNote);
            CscXValue oValRejNote = m_oMailDoc.XDocInfo.XValues.get_ItemByName("AC_REJECTED_PAGE_NOTE" + PageIndex);
         }
      }

      /// <summary>
      /// Unrejects the page.
      /// </summary>
      public void Unreject()
      {
         base.Unreject();
         if (m_oMailDoc != null && m_oMailDoc.XDocInfo != null)
         {
            // Each key is checked before it is deleted, so unrejecting a page that was never
            // rejected leaves the values unchanged.
            if (m_oMailDoc.XDocInfo.XValues.get_ItemExists("AC_REJECTED_PAGE" + PageIndex))
            {
               m_oMailDoc.XDocInfo.XValues.Delete("AC_REJECTED_PAGE" + PageIndex);
            }
            if (m_oMailDoc.XDocInfo.XValues.get_ItemExists("AC_REJECTED_PAGE_NOTE" + PageIndex))
            {
               m_oMailDoc.XDocInfo.XValues.Delete("AC_REJECTED_PAGE_NOTE" + PageIndex);
            }
         }
      }
      #endregion


      #region Private Members

      /// <summary>
      /// Overridden as a no-op, so loading does nothing for this page type.
      /// </summary>
      override public void LoadCSS()
      {
      }
      #endregion
   }    
}
