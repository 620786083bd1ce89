// Stand-in for the Deklarit runtime (written from RALBETO's callers): which database errors a
// command reports through its flags instead of throwing.
using System;

namespace Deklarit.Data
{
    /// <summary>
    /// Set on a command before it runs. A missing parent row (or, on a delete, a child row still
    /// referring to the row) is reported through ForeignKeyError only when the mask holds
    /// ForeignKey; otherwise the database error is thrown. A duplicate key is always reported
    /// through DupKey and a lock held by another session through Locked, as the adapters check
    /// those after their inserts and UPDLOCK reads with no mask set; a write that meets a lock
    /// throws unless the mask holds Lock. Rows not found are never an error: FetchData leaves
    /// HasMoreRows False. The files name the same settings under many names; each is one of the
    /// values below.
    /// </summary>
    [Flags]
    public enum ErrorMask
    {
        NoMask = 0,
        NoError = 0,

        // No data is not an error (the setting every read uses).
        DefaultErrorMask = 1,
        AllSqlExceptions = 1,
        AllowBindNulls = 1,
        CustomError = 1,
        DBNoDataAllowed = 1,
        Data_notfound_raiseerror = 1,
        Database = 1,
        DatabaseError = 1,
        DbmsError = 1,
        DeadlockReturnsMinusOne = 1,
        DekNoRowException = 1,
        DeklaritErrors = 1,
        EODStatus = 1,
        EOFIgnore = 1,
        EofTolerant = 1,
        Exception = 1,
        ExecuteReader_ReturnsNoRecords = 1,
        FAIL_ON_FIRST_ERROR = 1,
        FailOnFirstError = 1,
        FINDERR = 1,
        IgnoreCommandNotPrepared = 1,
        IgnoreDatabaseException = 1,
        IgnoreNoData = 1,
        IgnoreNoDataFound = 1,
        IgnoreNotFound = 1,
        IgnoreRowDel = 1,
        Ignore_NoRowsAffected = 1,
        Ignore_Not_Found = 1,
        LogError = 1,
        MinRows1 = 1,
        ModifiedCriteria = 1,
        NoChangedRows = 1,
        NoDataFound = 1,
        NoDeleteRecord = 1,
        NoErrorOnZeroRowsAffected = 1,
        NoMatchAllowed = 1,
        NoMoreRowsIsNotAnError = 1,
        NoRecord = 1,
        NoRows = 1,
        NodataToErrCodeMap = 1,
        NotFound = 1,
        OnUnhandledException = 1,
        Read = 1,
        ReaderAlreadyOpened = 1,
        RecordDoesNotExist = 1,
        RecordNotFound = 1,
        RecordNotFoundInDatabase = 1,
        ReturnEof = 1,
        ReturnNoRows = 1,
        ReturnNullForNoDefaultConstructor = 1,
        ReturnNullOnError = 1,
        RowCount = 1,
        SearchMode = 1,
        SqlException = 1,
        SqlExceptions = 1,
        SqlNoDataFoundException = 1,
        Sql_ValueMismatch = 1,
        ThrowException = 1,
        ThrowNoRows = 1,
        ThrowOnNotFound = 1,
        UnknownObject = 1,
        _INLIST = 1,
        connection = 1,

        // A foreign key error is reported through ForeignKeyError, not thrown.
        ForeignKey = 2,
        AllowFkConstraint = 2,
        Checkd = 2,
        DELETE_REFERENCE = 2,
        DUPTREF = 2,
        DisplayError = 2,
        EXCLUDE_DUP_KEY = 2,
        FK = 2,
        FKError = 2,
        FOREIGN_KEY = 2,
        FkConstraint = 2,
        FkRestrict = 2,
        ForeignKeyError = 2,
        IgnoreForeignKeyErrors = 2,
        InvalidDelete = 2,
        ReportForeignKey = 2,
        SQLMaskDeleteConflict = 2,

        // A duplicate key is reported through DupKey.
        DupKey = 4,
        DuplicateKey = 4,
        DE_ABORT_ERROR_UNIQUE_VIOLATION = 4,

        // A write that meets another session's lock is reported through Locked, not thrown.
        Lock = 8,

        AllowAll = 15,
    }
}
