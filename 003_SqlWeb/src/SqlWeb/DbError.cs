namespace SqlWeb
{
    /// <summary>
    /// Error class used by SqlWeb
    /// </summary>
    public partial class DbError
    {
        /// <summary>
        /// Error number (not set for an internal SqlWeb error).
        /// </summary>
        internal int _nErrNum;
        /// <summary>
        /// Error text description.
        /// </summary>
        internal string _sText;
        /// <summary>
        /// SQLSTATE
        /// </summary>
        internal string _sState;
        /// <summary>
        /// Source of error (file or program or proc).
        /// </summary>
        internal string _sSource;
        /// <summary>
        /// Error number (not set for an internal SqlWeb error).
        /// </summary>
        public int ErrNum
        {
            // This is 0 when the error came from the text-only addError overload.
            get { return _nErrNum; }
        }
        /// <summary>
        /// Error text description.
        /// </summary>
        public string Text
        {
            // The text is stored as given, so it may be null if the caller passed null.
            get { return _sText; }
        }
        /// <summary>
        /// SQLSTATE
        /// </summary>
        public string State
        {
            // This is an empty string for errors added through the text-only addError overload.
            get { return _sState; }
        }
        /// <summary>
        /// Source of error (file or program or proc).
        /// </summary>
        public string Source
        {
            // This is empty for text-only errors, so a caller cannot tell the origin from it in
            // that case.
            get { return _sSource; }
        }
    }
}
