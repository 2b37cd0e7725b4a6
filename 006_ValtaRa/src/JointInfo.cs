/*
 * Records a joint time plus device-function, position-function, position, device and status codes,
 * each integer starting at the NOT_EXISTS database value until assigned.
 */
using System;

namespace ValtaRa
{
    [Serializable]
    public class JointInfo
    {
        public DateTime JointTime;
        public int DevFuncCode = Constants.DbValue.NOT_EXISTS;
        public int PosFuncCode = Constants.DbValue.NOT_EXISTS;
        public int PosCode = Constants.DbValue.NOT_EXISTS;
        public int DevCode = Constants.DbValue.NOT_EXISTS;
        public int JointStatus = Constants.DbValue.NOT_EXISTS;
    }
}
