/*
 * Pairs a JointInfo with an event code that starts at the NOT_EXISTS database value until
 * assigned.
 */
using System;

namespace ValtaRa
{
    [Serializable]
    public class EventInfo
    {
        public readonly JointInfo JointInfo;
        public int EventCode = Constants.DbValue.NOT_EXISTS;

        public EventInfo(JointInfo jointInfo)
        {
            JointInfo = jointInfo;
        }
    }
}
