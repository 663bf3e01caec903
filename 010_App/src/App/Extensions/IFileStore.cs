/*
 * File operations that build and list names from a name, folder and extension (".txt" by default)
 * and write text or serialized objects, optionally appending.
 */
namespace App.Extensions
{
    interface IFileStore
    {
        string BuildFileName(string fileName, string folder = "", string extension = ".txt");
        string[] ListFileNames(string fileName, string folder = "", string extension = ".txt");
        void WriteFile(string fileName, string content, bool append = false, string folder = "", string extension = ".txt");
        void SerializeToFile(object value, string fileName = "", bool append = false, string folder = "", string extension = ".txt");
    }
}
