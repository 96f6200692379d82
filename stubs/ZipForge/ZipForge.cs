// Stand-in for the ZipForge zip library (not served): a zip archiver over System.IO.Compression
// with only the members EvdeRix calls (FileName, OpenArchive, BaseDir, ExtractFiles, CloseArchive).
using System;
using System.IO;
using System.IO.Compression;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using ComponentAce.Compression.Archiver;

namespace ComponentAce.Compression.ZipForge
{
    public class ZipForge
    {
        private ZipArchive archive;

        /// <summary>Path of the zip file that OpenArchive opens.</summary>
        public string FileName { get; set; }

        /// <summary>Folder that ExtractFiles writes into.</summary>
        public string BaseDir { get; set; }

        public void OpenArchive(FileMode mode)
        {
            CloseArchive();
            var zipMode = mode == FileMode.Open ? ZipArchiveMode.Read : ZipArchiveMode.Update;
            try
            {
                archive = ZipFile.Open(FileName, zipMode);
            }
            catch (Exception ex) when (ex is IOException || ex is InvalidDataException
                                       || ex is UnauthorizedAccessException || ex is ArgumentException)
            {
                throw new ArchiverException("Cannot open archive " + FileName + ": " + ex.Message,
                    ArchiverException.CannotOpenArchive, ex);
            }
        }

        /// <summary>
        /// Extracts the entries whose name matches the mask (* and ?, case ignored) into BaseDir,
        /// keeping their folders and overwriting files already there; on Unix an entry's stored
        /// permission bits (e.g. executable) are kept too.
        /// </summary>
        public void ExtractFiles(string fileMask)
        {
            if (archive == null)
                throw new ArchiverException("Archive is not open", ArchiverException.ArchiveNotOpen);
            var pattern = new Regex("^" + Regex.Escape(fileMask).Replace(@"\*", ".*").Replace(@"\?", ".") + "$",
                RegexOptions.IgnoreCase);
            string baseDir = string.IsNullOrEmpty(BaseDir) ? Directory.GetCurrentDirectory() : BaseDir;
            try
            {
                foreach (var entry in archive.Entries)
                {
                    if (entry.Name.Length == 0) continue; // a folder entry
                    if (!pattern.IsMatch(entry.FullName) && !pattern.IsMatch(entry.Name)) continue;
                    string target = Path.Combine(baseDir, entry.FullName.Replace('/', Path.DirectorySeparatorChar));
                    Directory.CreateDirectory(Path.GetDirectoryName(target));
                    entry.ExtractToFile(target, true);
                    int mode = (entry.ExternalAttributes >> 16) & 0x1FF; // Unix permission bits, when the zip holds them
                    if (mode != 0 && Environment.OSVersion.Platform == PlatformID.Unix)
                        chmod(target.Replace('\\', '/'), mode); // the name as MONO_IOMAP maps it
                }
            }
            catch (Exception ex) when (ex is IOException || ex is InvalidDataException || ex is UnauthorizedAccessException)
            {
                throw new ArchiverException("Cannot extract " + fileMask + ": " + ex.Message,
                    ArchiverException.CannotExtract, ex);
            }
        }

        [DllImport("libc", SetLastError = true)]
        private static extern int chmod(string path, int mode);

        public void CloseArchive()
        {
            archive?.Dispose();
            archive = null;
        }
    }
}
