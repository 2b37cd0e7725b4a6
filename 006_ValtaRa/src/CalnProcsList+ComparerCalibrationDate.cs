/*
 * Comparer that orders procedures by their most recent calibration time found in an
 * EventResultsList, newest first, with procedures that have no results placed after the rest.
 */
using System;

namespace ValtaRa
{
    public partial class CalnProcsList
    {
        class ComparerCalibrationDate : ComparerBase
        {
            private EventResultsList results;

            public ComparerCalibrationDate(EventResultsList erl)
            {
                results = erl;
            }

            /// <summary>
            /// Collects the results whose CalnProcedure equals the given procedure under
            /// CalnProcedure.Equals (position ID, device ID, channel), so copies loaded separately
            /// still match. Each comparison rescans the whole result list.
            /// </summary>
            EventResultsList GetProcedureResults(CalnProcedure procedure)
            {
                EventResultsList cpr = new EventResultsList();

                foreach (EventResult eventResult in results)
                {
                    if (eventResult.CalnProcedure != null && eventResult.CalnProcedure.Equals(procedure))
                    {
                        cpr.Add(eventResult);
                    }
                }
                return cpr;
            }
            public override int Compare(object x, object y)
            {
                int compabilityTest = _compare(x, y);
                if (compabilityTest < 2)
                {
                    return compabilityTest;
                }

                // With no results at all, every pair of procedures compares equal.
                if (results == null || results.Count < 1)
                {
                    return 0;
                }

                
                EventResultsList erl1 = GetProcedureResults(AsProcedure(x));
                EventResultsList erl2 = GetProcedureResults(AsProcedure(y));

                if (erl1.Count < 1 && erl2.Count < 1)
                {
                    return 0;
                }
                else if (erl1.Count < 1 && erl2.Count > 0)
                {
                    return 1;
                }
                else if (erl1.Count > 0 && erl2.Count < 1)
                {
                    return -1;
                }

                // Starting from DateTime.MinValue lets the newest CalnTime across every repeat of
                // every matching result win; a result with no repeats leaves the value unchanged.
                DateTime lastCalnDate1 = DateTime.MinValue;
                DateTime lastCalnDate2 = DateTime.MinValue;

                foreach (EventResult er in erl1)
                {
                    foreach (CalnRepeatResult calnRptRes in er.Repeats)
                    {
                        if (calnRptRes.CalnTime > lastCalnDate1)
                        {
                            lastCalnDate1 = calnRptRes.CalnTime;
                        }
                    }
                }
                foreach (EventResult er in erl2)
                {
                    foreach (CalnRepeatResult calnRptRes in er.Repeats)
                    {
                        if (calnRptRes.CalnTime > lastCalnDate2)
                        {
                            lastCalnDate2 = calnRptRes.CalnTime;
                        }
                    }
                }

                // The arguments are swapped to sort in descending order: if x's latest time is
                // later than y's, the result is negative and x comes first.
                return DateTime.Compare(lastCalnDate2, lastCalnDate1);
                
            }
        }
    }
}
