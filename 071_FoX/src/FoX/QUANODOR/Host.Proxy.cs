namespace FoX.QUANODOR
{
    public partial class Host
    {
        /// <summary>
        /// Closes the cached proxy; the next GetProxy connects again.
        /// </summary>
        public void CloseProxy()
        {
            if (m_pCachedProxy != null)
            {
                m_pCachedProxy.CloseProxy();
                m_pCachedProxy = null;
            }
        }
    }
}
