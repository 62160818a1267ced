// Stand-in for the Microsoft Scripting Runtime (scrrun.dll) interop: FileSystemObject and the types the program names, on the real file system.
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace Scripting
{
    public interface IFileSystem
    {
        string GetDriveName(string Path);
    }

    public interface IFileSystem3 : IFileSystem
    {
    }

    [ComVisible(true)]
    [Guid("0D43FE01-F093-11CF-8940-00A0C9054228")]
    [ProgId("Scripting.FileSystemObject")]
    [ClassInterface(ClassInterfaceType.None)]
    public class FileSystemObject : IFileSystem3
    {
        /// <summary>The drive part of a path: "C:" for "C:\x", "\\server\share" for a UNC path, "" when there is none.</summary>
        public string GetDriveName(string Path)
        {
            if (string.IsNullOrEmpty(Path)) return "";
            if (Path.Length >= 2 && Path[1] == ':' && char.IsLetter(Path[0])) return Path.Substring(0, 2);
            if (Path.StartsWith(@"\\") || Path.StartsWith("//"))
            {
                char sep = Path[0];
                int server = Path.IndexOf(sep, 2);
                if (server < 0) return "";
                int share = Path.IndexOf(sep, server + 1);
                return share < 0 ? Path : Path.Substring(0, share);
            }
            return "";
        }
    }

    /// <summary>A text file opened for reading or writing.</summary>
    public class TextStream : IDisposable
    {
        private readonly StreamReader _reader;
        private readonly StreamWriter _writer;

        public TextStream(string path, bool forWriting, bool append)
        {
            if (forWriting) _writer = new StreamWriter(path, append);
            else _reader = new StreamReader(path);
        }

        public bool AtEndOfStream { get { return _reader == null || _reader.EndOfStream; } }

        public string ReadLine() { return _reader.ReadLine(); }

        public string ReadAll() { return _reader.ReadToEnd(); }

        public void Write(string Text) { _writer.Write(Text); }

        public void WriteLine(string Text = "") { _writer.WriteLine(Text); }

        public void Close() { Dispose(); }

        public void Dispose()
        {
            _reader?.Dispose();
            _writer?.Dispose();
        }
    }

    /// <summary>A file on disk.</summary>
    public class File
    {
        private readonly FileInfo _info;

        public File(string path) { _info = new FileInfo(path); }

        public string Name { get { return _info.Name; } }

        public string Path { get { return _info.FullName; } }

        public long Size { get { return _info.Length; } }

        public DateTime DateLastModified { get { return _info.LastWriteTime; } }
    }
}
