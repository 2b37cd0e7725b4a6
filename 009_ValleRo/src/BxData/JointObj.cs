using System;

namespace ValleRo.BxData
{
    /// <summary>
    /// The joint data-holder for pos/dev joints including functions.
    /// </summary>
    [Serializable()]
    public class JointObj
    {
        /// <summary>
        /// All four codes are set once in the constructor and never change.
        /// </summary>
        public readonly int PosCode;
        public readonly int PosFuncCode;
        public readonly int DevCode;
        public readonly int DevFuncCode;

        /// <summary>
        /// Creates new JointObj instance from pos/dev codes with functions as well.
        /// </summary>
        /// <param name="iPosCode">Code of position object</param>
        /// <param name="iPosFuncCode">Code of position function object</param>
        /// <param name="iDevCode">Code of device object</param>
        /// <param name="iDevFuncCode">Code of device function object</param>
        public JointObj( 
            int iPosCode, 
            int iPosFuncCode, 
            int iDevCode, 
            int iDevFuncCode )
        {
            PosCode = iPosCode;
            PosFuncCode = iPosFuncCode;
            DevCode = iDevCode;
            DevFuncCode = iDevFuncCode;
        }
    }
}
