namespace PICOCXLib
{
    internal sealed partial class _DPICOCXEvents_EventProvider
    {
        /// <summary>
        /// The cleanup that Dispose runs: every sink is unadvised by its cookie and the connection
        /// point is released. When Init never ran there is no connection point, and nothing is done.
        /// </summary>
        public void Finalize()
        {
            if (this.m_ConnectionPoint == null)
            {
                return;
            }
            foreach (_DPICOCXEvents_SinkHelper helper in this.m_aEventSinkHelpers)
            {
                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            }
            global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
        }
    }
}
