using System;

namespace ValleRo.BxData
{
    /// <summary>
    /// Report-identifier - class to help passing report itemlists.
    /// </summary>
    [Serializable()]
    public class ReportItem
    {
        /// <summary>
        /// Report identity for layout calls; Code is the database key and VisibleName the display
        /// text.
        /// </summary>
        public readonly string Filename;
        public readonly int Code; 
        public readonly string Description;
        public readonly string VisibleName;


        /// <summary>
        /// ReportItem constructor
        /// </summary>
        /// <param name="sFilename">Filename</param>
        /// <param name="iCode">Code</param>
        /// <param name="sDesc">Description</param>
        /// <param name="sVisibleName">Name shown to users</param>
        public ReportItem(string sFilename, string sDesc, int iCode, string sVisibleName)
        {
            Filename = sFilename;
            Code = iCode;
            Description = sDesc;
            VisibleName = sVisibleName;
        }

        /// <summary>
        /// Lists and combo boxes show VisibleName.
        /// </summary>
        public override string ToString()
        {
            return VisibleName;
        }
    }
}
