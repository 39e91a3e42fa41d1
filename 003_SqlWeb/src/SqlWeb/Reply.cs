using System.Collections.Generic;
using System.Data;
namespace SqlWeb
{
    /// <summary>
    /// Reply from Post to virtual server
    /// </summary>
    public class Reply
    {
        /// <summary>
        /// Internal error list to be filled in Post()
        /// </summary>
        private List<DbError> _errors = new List<DbError>();
        /// <summary>
        /// Internal for ReplyType
        /// </summary>
        internal ReplyTypeEnum _replyType;
        /// <summary>
        /// DataTable internal member.
        /// </summary>
        internal DataTable _dataTable;
        /// <summary>
        /// Internal field for the result.
        /// </summary>
        internal int _nResult;
        /// <summary>
        /// Internal field for the rows affected.
        /// </summary>
        internal int _nRowsAffected;
        /// <summary>
        /// Internal field for the more-rows flag.
        /// </summary>
        internal bool _bMoreRows;
        /// <summary>
        /// Response type
        /// </summary>
        public ReplyTypeEnum ReplyType
        {
            // Returns whatever the reply was filled with. A reply left unfilled reads as Invalid,
            // because that is the first member of the enum and so its zero default.
            get { return _replyType; }
        }
        /// <summary>
        /// Integer result.  Meaning depends on this reply's query
        /// </summary>
        public int Result
        {
            // No fixed meaning here. Read it together with ReplyType, since each kind of reply
            // sets it for its own query.
            get { return _nResult; }
        }
        /// <summary>
        /// DataTable (response to SQL queries)
        /// </summary>
        public System.Data.DataTable DataTable
        {
            // Returns the stored reference, not a copy. It stays null for replies that carry no
            // table.
            get { return _dataTable; }
        }
        /// <summary>
        /// <para>Read:  Rows affected. </para>
        /// <para>Write: Used by virtual server implementations.</para>
        /// </summary>
        public int RowsAffected
        {
            // A plain field with no check, so the value is whatever the server side last stored.
            get { return _nRowsAffected; }
            // Server implementations set this while building the reply. Callers should treat it as
            // read-only.
            set { _nRowsAffected = value; }
        }
        /// <summary>
        /// <para>Read:  More rows are available at the server.</para>
        /// <para>Write: Used by virtual server implementations.</para>
        /// </summary>
        public bool MoreRows
        {
            // Meant to be paired with a GetMoreRows request when it is true.
            get { return _bMoreRows; }
            // Set by server implementations while building the reply. Nothing here checks it
            // against the table's contents.
            set { _bMoreRows = value; }
        }
        /// <summary>
        /// List of Errors from the query.
        /// </summary>
        public List<DbError> Errors
        {
            // Returns the live list itself, so anything a caller adds to or removes from it
            // changes this reply.
            get { return _errors; }
        }
        /// <summary>
        /// Add an error to the Errors property.
        /// </summary>
        /// <param name="err">error to be added</param>
        internal void addError(DbError err)
        {
            // Errors keep the order they were added in, and duplicates are kept.
            _errors.Add(err);
            return;
        }
        /// <summary>
        /// Convenience method when there's not a full-blown Error object.
        /// </summary>
        /// <param name="sText">text of the error.</param>
        internal void addError(string sText)
        {
            // Uses error number 0 with empty state and source, the same shape ErrNum uses to mark
            // an internal error.
            _errors.Add(new DbError(0, sText, "", ""));
            return;
        }
        /// <summary>
        /// Add an error to the list, given all information
        /// </summary>
        /// <param name="nErrNum"></param>
        /// <param name="sText"></param>
        /// <param name="sState"></param>
        /// <param name="sSource"></param>
        internal void addError(int nErrNum, string sText, string sState, string sSource)
        {
            // Takes the caller's values unchanged, and no check is made on the state or source
            // strings.
            _errors.Add(new DbError(nErrNum, sText, sState, sSource));
            return;
        }
    }
}
