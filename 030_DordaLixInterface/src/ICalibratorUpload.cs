/*
 * Contract for reading results back: list result entries, upload one as a Result, and remove it,
 * optionally together with its instrument. Overloads add a plant path separator character.
 */
namespace DordaLixInterface
{
    public interface ICalibratorUpload
    {
        ResultListItem[] GetResultsList();
        ResultListItem[] GetResultsList(char plantPathSeparator);
        Result UploadResult(ResultListItem rli);
        Result UploadResult(ResultListItem rli, char plantPathSeparator);
        void RemoveResult(ResultListItem rli, bool removeAlsoInstrument);
    }
}
