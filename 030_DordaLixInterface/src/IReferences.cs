/*
 * Contract for reference Calibrator records: fetch them all as a sequence, add, update or remove
 * one, or update them together from a sequence.
 */
using System.Collections.Generic;

namespace DordaLixInterface
{
    public interface IReferences
    {
        IEnumerable<Calibrator> GetReferenceList();
        void AddReference(Calibrator reference);
        void UpdateReference(Calibrator reference);
        void UpdateReferenceList(IEnumerable<Calibrator> references);
        void RemoveReference(Calibrator reference);
    }
}
