/*
 * File access by name: list names, read or write a file as bytes, and remove one.
 */
namespace DordaLixInterface
{
    public interface IFiles
    {
        string[] GetFileList();
        byte[] GetFileData(string fileName);
        void SetFileData(string fileName, byte[] data);
        void RemoveFile(string fileName);
    }
}
