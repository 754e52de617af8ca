/*
 * Declares one compile-time integer constant holding the table version.
 */
namespace NORNERIO.MultiBaseCS.Tables
{
    class clsKonstanten
    {
        /// <summary>
        /// A const value is copied into callers when they are compiled.
        /// </summary>
        public  const int cTableVersion = 206;
    }
}
