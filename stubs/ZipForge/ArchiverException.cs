// Stand-in for the ZipForge zip library's ArchiverException (the library is not served):
// the error the archiver raises, with a numeric ErrorCode.
using System;

namespace ComponentAce.Compression.Archiver
{
    public class ArchiverException : Exception
    {
        public const int CannotOpenArchive = 1;
        public const int ArchiveNotOpen = 2;
        public const int CannotExtract = 3;

        public ArchiverException(string message, int errorCode, Exception inner = null)
            : base(message, inner)
        {
            ErrorCode = errorCode;
        }

        public int ErrorCode { get; }
    }
}
